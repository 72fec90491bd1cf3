/*
 * Connects .NET handlers to a COM object's event connection point. Each added OnEventMsg handler
 * gets its own sink helper, which is advised on the connection point and kept in a list with its
 * cookie. The connection point is looked up on the first add. It is released, and the list
 * cleared, when the last handler is removed or the provider is disposed, so a later add looks it
 * up again. Add, remove and Dispose each lock on the instance, so they never run interleaved.
 */
namespace USB61APILib
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Threading;

    internal sealed partial class _DUsb61apiEvents_EventProvider : _DUsb61apiEvents_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor; Init asks it for the connection point again after every
        /// release.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one sink helper per added handler, in add order; null before the first add and
        /// after the last removal or Dispose.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;

        // Methods
        private void Init()
        {
            IConnectionPoint pCP = null;
            // Identifies the event interface whose connection point is requested from the
            // container; the bytes are used as given.
            Guid riid = new Guid(new byte[] { 
                0xea, 0xc6, 0xa3, 0x8f, 0xe8, 0x0e, 0x18, 0x4d, 0xb0, 0x36, 0x8c, 0xc5, 0x27, 0x5a, 0xa5, 0x1d
             });
            // Nothing is looked up until this first add, so the constructor alone never contacts
            // the connection point.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out pCP);
            this.m_ConnectionPoint = (IConnectionPoint)pCP;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        public void add_OnEventMsg(_DUsb61apiEvents_OnEventMsgEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                // Each add advises a separate sink, so adding the same handler twice gives two
                // sinks with two cookies.
                _DUsb61apiEvents_SinkHelper helper = new _DUsb61apiEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                // The cookie is kept so that remove and Dispose can unadvise exactly this sink.
                helper.m_dwCookie = pdwCookie;
                helper.m_OnEventMsgDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_OnEventMsg(_DUsb61apiEvents_OnEventMsgEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                // Removing before any add, or after everything was released, does nothing.
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int num2 = 0;
                    if (0 < count)
                    {
                        while (true)
                        {
                            _DUsb61apiEvents_SinkHelper helper = (_DUsb61apiEvents_SinkHelper)this.m_aEventSinkHelpers[num2];
                            // Only the first helper whose delegate equals the handler is removed,
                            // so a handler added twice needs two removes; an unknown handler is
                            // ignored.
                            if ((helper.m_OnEventMsgDelegate != null) && helper.m_OnEventMsgDelegate.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(num2);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // count is the size before removal. With two helpers, removing one
                                // keeps the connection point; with one, the list is now empty, so
                                // the connection point is released and both fields are nulled for
                                // the next add.
                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            num2++;
                            if (num2 >= count)
                            {
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public _DUsb61apiEvents_EventProvider(object RCWinterface)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer)RCWinterface;
        }

        public void Dispose()
        {
            // Unadvises every sink still attached and releases the connection point, as removing
            // the last handler does.
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint != null)
                {
                    foreach (_DUsb61apiEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    {
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            GC.SuppressFinalize(this);
        }
    }
}
