/*
 * Declares a delegate type matching the two int arguments of OnEventMsg, hidden from COM.
 */
namespace USB61APILib {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;

    [ComVisible(false)]
    public delegate void _DUsb61apiEvents_OnEventMsgEventHandler(int wParam, int lParam);
}
