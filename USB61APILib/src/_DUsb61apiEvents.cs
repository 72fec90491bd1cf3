/*
 * Declares the dispatch-only outgoing interface whose single member, DispId 1, the COM object
 * calls to raise an event carrying two ints.
 */
namespace USB61APILib {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    [Guid("8fa3c6ea-0ee8-4d18-b036-8cc5275aa51d")]
    [TypeLibType(4096)]
    [ComImport]
    [InterfaceType(2)]
    public interface _DUsb61apiEvents {
        // Methods
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        void OnEventMsg(int wParam, int lParam);
    }
}
