/*
 * Receives OnEventMsg calls by implementing _Dusb61mapiEvents and passes both int values on to
 * m_OnEventMsgDelegate. When that delegate is null, the call returns with no effect. The
 * constructor starts with no delegate and with m_dwCookie at 0.
 */
namespace usb61mapiLib {
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _Dusb61mapiEvents_SinkHelper : _Dusb61mapiEvents {
        public _Dusb61mapiEvents_OnEventMsgEventHandler m_OnEventMsgDelegate;
        public int m_dwCookie;

        public void OnEventMsg(int a, int b) {
            if (this.m_OnEventMsgDelegate != null) {
                this.m_OnEventMsgDelegate(a, b);
                return;
            }
        }

        internal _Dusb61mapiEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnEventMsgDelegate = null;
        }
    }
}
