namespace Axusb61mapiLib
{
	using System.Windows.Forms;
	using System.Runtime.InteropServices;
	/// <summary>
	///This class dispatches events from an ActiveX control to multiple sinks
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	public class Axusb61mapiEventMulticaster : usb61mapiLib._Dusb61mapiEvents{
		
		private Axusb61mapi parent;
		
		public Axusb61mapiEventMulticaster(Axusb61mapi parent){
			this.parent = parent;
		}
		
		
		public virtual void OnEventMsg(int wParam, int lParam){
			_Dusb61mapiEvents_OnEventMsgEvent e = new _Dusb61mapiEvents_OnEventMsgEvent(wParam, lParam);
			// Passes the parent wrapper as sender, so form handlers see the hosted control rather
			// than this sink.
			this.parent.RaiseOnOnEventMsg(this.parent, e);
		}
		
	}
	
}
