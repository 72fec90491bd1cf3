/*
 * Implements the event interface for COM and hands the two ints from each OnEventMsg call to the
 * delegate stored in m_OnEventMsgDelegate. Only code in this library can construct it.
 */
namespace USB61APILib {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    [TypeLibType(16)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _DUsb61apiEvents_SinkHelper : _DUsb61apiEvents {
        // Fields
        public int m_dwCookie;
        public _DUsb61apiEvents_OnEventMsgEventHandler m_OnEventMsgDelegate;
        // Methods
        internal _DUsb61apiEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnEventMsgDelegate = null;
        }
        public void OnEventMsg(int a, int b) {
            // When no delegate is set, the event is dropped without any error.
            if (this.m_OnEventMsgDelegate == null) {
            } else {
                this.m_OnEventMsgDelegate(a, b);
            }
        }
    }
}
