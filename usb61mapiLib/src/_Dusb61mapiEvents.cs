/*
 * Declares the outgoing COM event interface; its single OnEventMsg callback, DispId 1, delivers
 * two int values to managed sinks through IDispatch.
 */
namespace usb61mapiLib {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("66AC6C44-4A6C-4A05-9572-7395F5411464"), TypeLibType((short) 0x1000), InterfaceType((short) 2)]
    public interface _Dusb61mapiEvents {
        [DispId(1), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void OnEventMsg(int wParam, int lParam);
    }
}
