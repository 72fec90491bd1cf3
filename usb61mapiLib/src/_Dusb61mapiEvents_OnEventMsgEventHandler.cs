/*
 * Delegate matching OnEventMsg; the sink helper stores one to receive its two ints.
 */
namespace usb61mapiLib {
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _Dusb61mapiEvents_OnEventMsgEventHandler(int wParam, int lParam);
}
