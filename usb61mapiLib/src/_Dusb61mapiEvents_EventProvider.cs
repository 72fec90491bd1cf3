/*
 * Exposes a COM source's events as the .NET OnEventMsg event. Each added handler gets its own sink
 * helper, advised on the host's connection point, with the returned cookie kept for unadvising.
 * The connection point is found lazily on the first add and released when the last handler is
 * removed or on Dispose; a later add finds it again.
 */
using usb61mapiLib;
using System.Runtime.InteropServices;
using System.Collections;
using System.Runtime.InteropServices.ComTypes;

namespace usb61mapiLib
{
	// Event provider class for _Dusb61mapiEvents
	internal sealed partial class _Dusb61mapiEvents_EventProvider : _Dusb61mapiEvents_Event, System.IDisposable
	{
		void Init() 
		{
			// Fixed id handed to FindConnectionPoint to select which of the host's connection
			// points to use.
			System.Guid g = new System.Guid (0x66ac6c44, 0x4a6c, 0x4a05, 0x95, 0x72, 0x73, 0x95, 0xf5, 0x41, 0x14, 0x64);
			IConnectionPoint cp = null;
			m_ConnectionPointContainer.FindConnectionPoint (ref g, out cp);
			m_ConnectionPoint = (IConnectionPoint) cp;
			m_aEventSinkHelpers = new ArrayList();
		}
		public event _Dusb61mapiEvents_OnEventMsgEventHandler OnEventMsg
		{
			add
			{
				lock(this) 
				{
					if (m_ConnectionPoint == null)
						Init();
					
					_Dusb61mapiEvents_SinkHelper helper = new _Dusb61mapiEvents_SinkHelper();
					int cookie;
					// Advise returns a cookie identifying this one subscription, which remove and
					// Dispose pass to Unadvise.
					m_ConnectionPoint.Advise(helper, out cookie);
					helper.m_dwCookie = cookie;
					helper.m_OnEventMsgDelegate = value;
					m_aEventSinkHelpers.Add(helper);
				}
			}
			remove
			{
				lock(this) 
				{
					if (m_aEventSinkHelpers != null)
					{
						int cnt = m_aEventSinkHelpers.Count;
						for (int index = 0; index < cnt; index++)
						{
							_Dusb61mapiEvents_SinkHelper helper = (_Dusb61mapiEvents_SinkHelper) m_aEventSinkHelpers[index];
							// Only the first helper holding an equal delegate is removed, so a
							// handler added twice needs two removes.
							if (helper.m_OnEventMsgDelegate != null && helper.m_OnEventMsgDelegate.Equals(value))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(helper.m_dwCookie);
								// cnt was read before RemoveAt, so 1 means the list is now empty.
								if (cnt == 1) 
								{
									Marshal.ReleaseComObject (m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
								}
								break;
							}
						}
					}
				}
			}
		}

		private IConnectionPointContainer m_ConnectionPointContainer;
		private System.Collections.ArrayList m_aEventSinkHelpers;
		private IConnectionPoint m_ConnectionPoint;

		// constructor
		public _Dusb61mapiEvents_EventProvider(object host)
		{
			// A host not implementing IConnectionPointContainer makes this cast throw.
			m_ConnectionPointContainer = (IConnectionPointContainer) host;
		}

		public void Dispose() 
		{
			// Unadvises every listener still attached and releases the connection point, as
			// removing the last one does.
			lock(this) 
			{
				if (m_ConnectionPoint != null)
				{
					foreach (_Dusb61mapiEvents_SinkHelper helper in m_aEventSinkHelpers)
						m_ConnectionPoint.Unadvise(helper.m_dwCookie);
					Marshal.ReleaseComObject (m_ConnectionPoint);
					m_ConnectionPoint = null;
					m_aEventSinkHelpers = null;
				}
			}
			System.GC.SuppressFinalize(this);
		}
	}
}
