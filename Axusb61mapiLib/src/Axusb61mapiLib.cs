/*
 * Wraps an ActiveX control in a Windows Forms AxHost so .NET code can call its functions and
 * receive its OnEventMsg notifications. AttachInterfaces stores the control's COM interface in
 * ocx. Each public method checks ocx, forwards its arguments unchanged and returns the control's
 * int result. CreateSink and DetachSink connect and disconnect an event sink. That sink calls
 * RaiseOnOnEventMsg, which passes a _Dusb61mapiEvents_OnEventMsgEvent holding two ints to every
 * handler subscribed through OnEventMsg.
 */
using Microsoft.Win32;
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Axusb61mapiLib
{
	/// <summary>
	/// Dusb61mapi Event interface.
	/// </summary>
	public delegate void _Dusb61mapiEvents_OnEventMsgEventHandler(object sender, _Dusb61mapiEvents_OnEventMsgEvent e);

	/// <summary>
	/// The CLSID in this attribute and the one given to the base constructor must match, since both
	/// name the same COM class that AxHost creates.
	/// </summary>
	[System.ComponentModel.DefaultEvent("OnEventMsg")]
	[System.ComponentModel.DesignTimeVisible(true)]
	[System.Windows.Forms.AxHost.ClsidAttribute("{c4469388-aa89-45cc-b11c-4b28d3353538}")]
	public class Axusb61mapi : System.Windows.Forms.AxHost
	{
		/// <summary>
		/// Stays null until AttachInterfaces succeeds, and every wrapper method checks it first.
		/// </summary>
		private usb61mapiLib._Dusb61mapi ocx = null;

		/// <summary>
		/// Kept as a field so the sink object stays referenced for as long as the connection made
		/// in CreateSink is in use.
		/// </summary>
		private Axusb61mapiEventMulticaster eventMulticaster = null;

		/// <summary>
		/// Null until CreateSink succeeds; DetachSink uses it to break the connection.
		/// </summary>
		private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;
		/// <summary>
		/// Passes the control's CLSID string to AxHost, which creates the COM object from it when
		/// the control is created.
		/// </summary>
		public Axusb61mapi() : 
				base("c4469388-aa89-45cc-b11c-4b28d3353538")
		{
		}


		/// <summary>
		/// Dusb61mapi Event interface.
		/// </summary>
		private _Dusb61mapiEvents_OnEventMsgEventHandler _Dusb61mapiEvents_OnEventMsgEvent;

		/// <summary>
		/// Accessors are written out by hand so that the backing delegate field can be read
		/// directly by RaiseOnOnEventMsg.
		/// </summary>
		public event _Dusb61mapiEvents_OnEventMsgEventHandler OnEventMsg
		{
			// Synchronized on an instance method locks the instance itself, so concurrent add and
			// remove calls cannot lose a subscription.
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				// Combine with a null field returns just the new handler, so the first
				// subscription needs no special case.
				_Dusb61mapiEvents_OnEventMsgEvent = (_Dusb61mapiEvents_OnEventMsgEventHandler)System.Delegate.Combine(_Dusb61mapiEvents_OnEventMsgEvent, value);
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				// Removing the last handler leaves the field null, which is why RaiseOnOnEventMsg
				// checks for null before invoking.
				_Dusb61mapiEvents_OnEventMsgEvent = (_Dusb61mapiEvents_OnEventMsgEventHandler)System.Delegate.Remove(_Dusb61mapiEvents_OnEventMsgEvent, value);
			}
		}

		/// <summary>
		/// Like every wrapper below, this throws InvalidActiveXStateException while ocx is null,
		/// for example before the control handle exists or after the interface cast failed. Results
		/// come back through the ref arguments and the int return value.
		/// </summary>
		public virtual int Usb61mGetSerialNumber(byte unitID, ref byte pSerialNum, ref int pLPT)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mGetSerialNumber", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mGetSerialNumber(unitID, ref pSerialNum, ref pLPT);
			return ret;
		}

		/// <summary>
		/// The status is written into pStatus by the control. The return value is passed through
		/// unchanged and is not interpreted here.
		/// </summary>
		public virtual int Usb61mInit(ref int pStatus)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mInit", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mInit(ref pStatus);
			return ret;
		}

		public virtual int Usb61mPowerControl(byte unitID, int fPowerState)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mPowerControl", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mPowerControl(unitID, fPowerState);
			return ret;
		}

		public virtual int Usb61mModeChange(byte unitID, int fDeviceMode, short i2cSlaveAddr)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mModeChange", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mModeChange(unitID, fDeviceMode, i2cSlaveAddr);
			return ret;
		}

		public virtual int Usb61mGpoWrite(byte unitID, int fPortVal)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mGpoWrite", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mGpoWrite(unitID, fPortVal);
			return ret;
		}

		public virtual int Usb61mGetFwVersion(byte unitID, ref byte pFWMajorVer, ref byte pFWMinorVer)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mGetFwVersion", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mGetFwVersion(unitID, ref pFWMajorVer, ref pFWMinorVer);
			return ret;
		}

		public virtual int Usb61mGetDllVersion(byte unitID, ref byte pDllMajorVer, ref byte pDllMinorVer)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mGetDllVersion", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mGetDllVersion(unitID, ref pDllMajorVer, ref pDllMinorVer);
			return ret;
		}

		/// <summary>
		/// The hardware information arrives as a COM variant in pHardwareInfo, so the caller must
		/// cast it to the type the control fills in.
		/// </summary>
		public virtual int Usb61mGetHwInfo(byte unitID, ref object pHardwareInfo)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mGetHwInfo", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mGetHwInfo(unitID, ref pHardwareInfo);
			return ret;
		}

		public virtual int Usb61mI2cPullup(byte unitID, short fI2cPullup)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mI2cPullup", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mI2cPullup(unitID, fI2cPullup);
			return ret;
		}

		public virtual int Usb61mI2cBusReset(byte unitID)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mI2cBusReset", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mI2cBusReset(unitID);
			return ret;
		}

		public virtual int Usb61mI2cSetFreq(byte unitID, short fI2cFreq)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mI2cSetFreq", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mI2cSetFreq(unitID, fI2cFreq);
			return ret;
		}

		/// <summary>
		/// pReadBuf is replaced by whatever object the control returns. readBytes is forwarded
		/// without any check against the buffer's size.
		/// </summary>
		public virtual int Usb61mI2cReadMaster(byte unitID, short slaveAddress, int fI2cOption, short readBytes, ref object pReadBuf)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mI2cReadMaster", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mI2cReadMaster(unitID, slaveAddress, fI2cOption, readBytes, ref pReadBuf);
			return ret;
		}

		/// <summary>
		/// pWriteBuf is passed by value, so the control only reads it; writeBytes is forwarded as
		/// given.
		/// </summary>
		public virtual int Usb61mI2cWriteMaster(byte unitID, short slaveAddress, int fI2cOption, short writeBytes, object pWriteBuf)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mI2cWriteMaster", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mI2cWriteMaster(unitID, slaveAddress, fI2cOption, writeBytes, pWriteBuf);
			return ret;
		}

		public virtual int Usb61mI2cReadSlave(byte unitID, short nType)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mI2cReadSlave", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mI2cReadSlave(unitID, nType);
			return ret;
		}

		public virtual int Usb61mI2cSetResponseData(byte unitID, short responseBytes, object pResponseBuf)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mI2cSetResponseData", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mI2cSetResponseData(unitID, responseBytes, pResponseBuf);
			return ret;
		}

		/// <summary>
		/// The requested frequency goes in and the frequency the control reports comes back in
		/// pActualFrequency, so callers should read that value rather than assume the request was
		/// met.
		/// </summary>
		public virtual int Usb61mSpiSetFreq(byte unitID, int fDataMode, int frequency, ref int pActualFrequency)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mSpiSetFreq", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mSpiSetFreq(unitID, fDataMode, frequency, ref pActualFrequency);
			return ret;
		}

		public virtual int Usb61mSpiTransmitMaster(byte unitID, short fSlaveSelect, short transmitSize, object pSendBuf, ref object pRecvBuf)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mSpiTransmitMaster", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mSpiTransmitMaster(unitID, fSlaveSelect, transmitSize, pSendBuf, ref pRecvBuf);
			return ret;
		}

		/// <summary>
		/// Unlike the other wrappers, this takes no unit ID. It takes two ints that have the same
		/// types as the two values carried by the event argument class.
		/// </summary>
		public virtual int Usb61mGetData(int wParam, int lParam, ref object pBuf)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mGetData", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mGetData(wParam, lParam, ref pBuf);
			return ret;
		}

		public virtual int Usb61mSpiTransmitMasterHoldSS(byte unitID, short fSlaveSelect, short transmitSize, object pSendBuf, ref object pRecvBuf)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mSpiTransmitMasterHoldSS", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mSpiTransmitMasterHoldSS(unitID, fSlaveSelect, transmitSize, pSendBuf, ref pRecvBuf);
			return ret;
		}

		public virtual int Usb61mSetInterval(byte unitID, int intervalCnt)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mSetInterval", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mSetInterval(unitID, intervalCnt);
			return ret;
		}

		public virtual int Usb61mI2cSetFreqEx(byte unitID, int frequency, ref int pActualFrequency)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mI2cSetFreqEx", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mI2cSetFreqEx(unitID, frequency, ref pActualFrequency);
			return ret;
		}

		public virtual int Usb61mI2cReadMasterEx(byte unitID, short slaveAddress, ushort subAddress, int fI2cOption, short readBytes, ref object pReadBuf)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61mI2cReadMasterEx", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			int ret = ocx.Usb61mI2cReadMasterEx(unitID, slaveAddress, subAddress, fI2cOption, readBytes, ref pReadBuf);
			return ret;
		}

		/// <summary>
		/// AxHost calls this when it connects events. It relies on ocx having been set by
		/// AttachInterfaces, because the cookie is built against that object.
		/// </summary>
		protected override void CreateSink()
		{
			// Create a new Event Multicaster object (also known as an "event sink") 
			// that handles routing events to the ActiveX Control's user (AX)
			// Event users.
			try
			{
				// The sink is given this host so that it can call back into RaiseOnOnEventMsg.
				eventMulticaster = new Axusb61mapiEventMulticaster(this);

				// Create a ConnectionPointCookie object to connect the ocx's
				// CPC sink to the AX event sink. The CPC manages connecting
				// and disconnecting the ocx and AX Control event sinks,
				// taking into account multiple connections to the ocx 
				// publisher, connections by third-party automation clients, etc.
				cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(usb61mapiLib._Dusb61mapiEvents));
			}
			catch (Exception)
			{
			}
		}

		/// <summary>
		/// AxHost calls this when it disconnects events. Exceptions from Disconnect are discarded,
		/// including the case where CreateSink never set cookie.
		/// </summary>
		protected override void DetachSink()
		{
			// Disconnect the CPC connection and ocx and AX Control event sinks.
			try
			{
				cookie.Disconnect();
			}
			catch (Exception)
			{
			}
		}


		/// <summary>
		/// AxHost calls this once the underlying COM object exists, and every wrapper method
		/// depends on the interface stored here.
		/// </summary>
		protected override void AttachInterfaces()
		{
			// Get a usb61mapiLib.Dusb61mapi from the Ocx
			try
			{
				// If GetOcx returns an object that does not implement the interface, the cast
				// throws, the exception is discarded and ocx stays null. Every method then throws
				// InvalidActiveXStateException.
				ocx = (usb61mapiLib._Dusb61mapi)this.GetOcx();
			}
			catch (Exception)
			{
			}
		}

		/// <summary>
		/// Internal, so it is reachable from the event sink in this assembly but not from users of
		/// the control.
		/// </summary>
		internal void RaiseOnOnEventMsg(object sender, _Dusb61mapiEvents_OnEventMsgEvent e)
		{
			// With no subscribers the event is dropped silently. Otherwise handlers run on
			// whatever thread the sink calls this from.
			if (_Dusb61mapiEvents_OnEventMsgEvent != null) _Dusb61mapiEvents_OnEventMsgEvent(sender, e);
		}
	}

	/// <summary>
	/// Event argument type for OnEventMsg; it carries the two ints received with each event.
	/// </summary>
	public class _Dusb61mapiEvents_OnEventMsgEvent
	{
		public int wParam;
		public int lParam;
		/// <summary>
		/// Stores both values exactly as received, with no validation or conversion.
		/// </summary>
		public _Dusb61mapiEvents_OnEventMsgEvent(int wParam, int lParam)
		{
			this.wParam = wParam;
			this.lParam = lParam;
		}
	}


}
