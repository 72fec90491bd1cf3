/*
 * Hosts an ActiveX control in a Windows Forms AxHost and exposes its methods and its one event to
 * .NET code, with warning 1591 for missing XML docs turned off for the whole file. The host keeps
 * the control's COM interface in a field that AttachInterfaces fills. Until it is filled, every
 * wrapper method throws InvalidActiveXStateException instead of calling through. Each wrapper
 * forwards its arguments unchanged, writes ref arguments back to the caller and returns the
 * control's integer result as is. For events, CreateSink registers a multicaster with the
 * control's connection point, and the multicaster turns each OnEventMsg call into this host's
 * OnEventMsg event.
 */
#pragma warning disable 1591

namespace AxUSB61APILib {
    using System;
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// DefaultEvent makes OnEventMsg the event the Forms designer wires up by default. The braced
    /// CLSID here names the same control as the unbraced string passed to the base constructor, so
    /// changing one means changing both.
    /// </summary>
    [System.ComponentModel.DefaultEvent("OnEventMsg")]
    [System.ComponentModel.DesignTimeVisible(true)]
    [System.Windows.Forms.AxHost.ClsidAttribute("{8888e1b0-0455-48b5-97bd-b9f52dce7309}")]
    public class AxUsb61api : System.Windows.Forms.AxHost {
        /// <summary>
        /// Null until AttachInterfaces casts the running control to this interface. If the cast
        /// throws, the exception is swallowed and the field stays null, so every wrapper below
        /// throws InvalidActiveXStateException.
        /// </summary>
        private USB61APILib._DUsb61api ocx;
        
        /// <summary>
        /// Created in CreateSink and passed to the connection point as the object that receives the
        /// control's event calls.
        /// </summary>
        private AxUsb61apiEventMulticaster eventMulticaster;
        
        /// <summary>
        /// Holds the connection set up in CreateSink so that DetachSink can disconnect it. If
        /// CreateSink failed, this is null, and the NullReferenceException from Disconnect is
        /// swallowed there.
        /// </summary>
        private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;
        /// <summary>
        /// AxHost uses this CLSID string to create the control. None of the wrapper methods can be
        /// used until the control has been created and AttachInterfaces has run.
        /// </summary>
        public AxUsb61api() : 
                base("8888e1b0-0455-48b5-97bd-b9f52dce7309") {
        }

        
        /// <summary>
        /// Raised only through RaiseOnOnEventMsg, so it fires only while the sink set up in
        /// CreateSink is connected.
        /// </summary>
        public event _DUsb61apiEvents_OnEventMsgEventHandler OnEventMsg;

        /// <summary>
        /// pStatus is passed by ref, so any value the control writes into it reaches the caller's
        /// variable. The int result is returned exactly as the control gives it.
        /// </summary>
        public virtual int Usb61Open(ref int pStatus) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61Open", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Every wrapper below follows this same pattern: check the interface field, call the
            // same-named method on it, and return its result.
            int retVal = this.ocx.Usb61Open(ref pStatus);
            return retVal;
        }
        
        public virtual int Usb61Close(int hUsb61Device) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61Close", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61Close(hUsb61Device);
            return retVal;
        }
        
        public virtual int Usb61PowerControl(int hUsb61Device, int fPowerState) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61PowerControl", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61PowerControl(hUsb61Device, fPowerState);
            return retVal;
        }
        
        public virtual int Usb61ModeChange(int hUsb61Device, int fDeviceMode, short i2cSlaveAddr) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61ModeChange", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61ModeChange(hUsb61Device, fDeviceMode, i2cSlaveAddr);
            return retVal;
        }
        
        public virtual int Usb61GpoWrite(int hUsb61Device, int fPortVal) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61GpoWrite", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61GpoWrite(hUsb61Device, fPortVal);
            return retVal;
        }
        
        /// <summary>
        /// Both version bytes are ref parameters, so the caller reads them from its own variables
        /// after the call.
        /// </summary>
        public virtual int Usb61GetFwVersion(int hUsb61Device, ref byte pFWMajorVer, ref byte pFWMinorVer) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61GetFwVersion", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61GetFwVersion(hUsb61Device, ref pFWMajorVer, ref pFWMinorVer);
            return retVal;
        }
        
        public virtual int Usb61GetDllVersion(int hUsb61Device, ref byte pDllMajorVer, ref byte pDllMinorVer) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61GetDllVersion", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61GetDllVersion(hUsb61Device, ref pDllMajorVer, ref pDllMinorVer);
            return retVal;
        }
        
        /// <summary>
        /// pHardwareInfo is an object passed by ref, so the control can replace it. Its runtime
        /// type is whatever the control puts there.
        /// </summary>
        public virtual int Usb61GetHwInfo(int hUsb61Device, ref object pHardwareInfo) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61GetHwInfo", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61GetHwInfo(hUsb61Device, ref pHardwareInfo);
            return retVal;
        }
        
        public virtual int Usb61I2cPullup(int hUsb61Device, short fI2cPullup) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61I2cPullup", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61I2cPullup(hUsb61Device, fI2cPullup);
            return retVal;
        }
        
        public virtual int Usb61I2cBusReset(int hUsb61Device) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61I2cBusReset", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61I2cBusReset(hUsb61Device);
            return retVal;
        }
        
        public virtual int Usb61I2cSetFreq(int hUsb61Device, short fI2cFreq) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61I2cSetFreq", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61I2cSetFreq(hUsb61Device, fI2cFreq);
            return retVal;
        }
        
        /// <summary>
        /// pReadBuf is replaced by the control through ref. readBytes is a short, which limits the
        /// requested count to 32767.
        /// </summary>
        public virtual int Usb61I2cReadMaster(int hUsb61Device, short slaveAddress, int fI2cOption, short readBytes, ref object pReadBuf) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61I2cReadMaster", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61I2cReadMaster(hUsb61Device, slaveAddress, fI2cOption, readBytes, ref pReadBuf);
            return retVal;
        }
        
        /// <summary>
        /// pWriteBuf is passed by value as an object, so the control only reads it. writeBytes is
        /// passed separately from the buffer and is not checked against the buffer's length here.
        /// </summary>
        public virtual int Usb61I2cWriteMaster(int hUsb61Device, short slaveAddress, int fI2cOption, short writeBytes, object pWriteBuf) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61I2cWriteMaster", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61I2cWriteMaster(hUsb61Device, slaveAddress, fI2cOption, writeBytes, pWriteBuf);
            return retVal;
        }
        
        public virtual int Usb61I2cReadSlave(int hUsb61Device, short nType) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61I2cReadSlave", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61I2cReadSlave(hUsb61Device, nType);
            return retVal;
        }
        
        /// <summary>
        /// Like the write call, the buffer goes in by value and its byte count is a separate short.
        /// </summary>
        public virtual int Usb61I2cSetResponseData(int hUsb61Device, short responseBytes, object pResponseBuf) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61I2cSetResponseData", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61I2cSetResponseData(hUsb61Device, responseBytes, pResponseBuf);
            return retVal;
        }
        
        /// <summary>
        /// pActualFrequency receives the frequency the control reports back. That value can be
        /// compared with the requested frequency argument.
        /// </summary>
        public virtual int Usb61SpiSetFreq(int hUsb61Device, int fDataMode, int frequency, ref int pActualFrequency) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61SpiSetFreq", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61SpiSetFreq(hUsb61Device, fDataMode, frequency, ref pActualFrequency);
            return retVal;
        }
        
        /// <summary>
        /// pSendBuf goes in by value and pRecvBuf comes back by ref, both with the single
        /// transmitSize count.
        /// </summary>
        public virtual int Usb61SpiTransmitMaster(int hUsb61Device, short fSlaveSelect, short transmitSize, object pSendBuf, ref object pRecvBuf) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61SpiTransmitMaster", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61SpiTransmitMaster(hUsb61Device, fSlaveSelect, transmitSize, pSendBuf, ref pRecvBuf);
            return retVal;
        }
        
        /// <summary>
        /// Unlike the other calls, this takes no device handle. Its first two parameters have the
        /// same names and types as the two fields carried by the OnEventMsg event arguments.
        /// </summary>
        public virtual int Usb61GetData(int wParam, int lParam, ref object pBuf) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61GetData", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61GetData(wParam, lParam, ref pBuf);
            return retVal;
        }
        
        /// <summary>
        /// Same parameters and forwarding as Usb61SpiTransmitMaster; only the control method called
        /// differs.
        /// </summary>
        public virtual int Usb61SpiTransmitMasterHoldSS(int hUsb61Device, short fSlaveSelect, short transmitSize, object pSendBuf, ref object pRecvBuf) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61SpiTransmitMasterHoldSS", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61SpiTransmitMasterHoldSS(hUsb61Device, fSlaveSelect, transmitSize, pSendBuf, ref pRecvBuf);
            return retVal;
        }
        
        public virtual int Usb61SetInterval(int hUsb61Device, int intervalCnt) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61SetInterval", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61SetInterval(hUsb61Device, intervalCnt);
            return retVal;
        }
        
        public virtual int Usb61I2cSetFreqEx(int hUsb61Device, int frequency, ref int pActualFrequency) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61I2cSetFreqEx", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61I2cSetFreqEx(hUsb61Device, frequency, ref pActualFrequency);
            return retVal;
        }
        
        /// <summary>
        /// Same as Usb61I2cReadMaster plus a ushort subAddress, which allows 0 to 65535.
        /// </summary>
        public virtual int Usb61I2cReadMasterEx(int hUsb61Device, short slaveAddress, ushort subAddress, int fI2cOption, short readBytes, ref object pReadBuf) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Usb61I2cReadMasterEx", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int retVal = this.ocx.Usb61I2cReadMasterEx(hUsb61Device, slaveAddress, subAddress, fI2cOption, readBytes, ref pReadBuf);
            return retVal;
        }
        
        /// <summary>
        /// Any exception is swallowed, so a failed connection leaves the control without a sink and
        /// OnEventMsg is never raised. It connects this.ocx, so it relies on AttachInterfaces
        /// having set that field first.
        /// </summary>
        protected override void CreateSink() {
            try {
                this.eventMulticaster = new AxUsb61apiEventMulticaster(this);
                this.cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(USB61APILib._DUsb61apiEvents));
            }
            catch (System.Exception) {
            }
        }
        
        /// <summary>
        /// Exceptions from Disconnect are swallowed, including the NullReferenceException thrown
        /// when no cookie was ever created.
        /// </summary>
        protected override void DetachSink() {
            try {
                this.cookie.Disconnect();
            }
            catch (System.Exception) {
            }
        }
        
        /// <summary>
        /// GetOcx returns the running control, and the cast to the dispatch interface is what every
        /// wrapper method depends on. A failed cast is swallowed and leaves ocx null.
        /// </summary>
        protected override void AttachInterfaces() {
            try {
                this.ocx = ((USB61APILib._DUsb61api)(this.GetOcx()));
            }
            catch (System.Exception) {
            }
        }
        
        /// <summary>
        /// The null check avoids a NullReferenceException when no handler is subscribed, in which
        /// case events from the control are dropped. Being internal, it is meant to be called by
        /// the multicaster.
        /// </summary>
        internal void RaiseOnOnEventMsg(object sender, _DUsb61apiEvents_OnEventMsgEvent e) {
            if ((OnEventMsg != null)) {
                OnEventMsg(sender, e);
            }
        }
    }
    
    /// <summary>
    /// Carries the two integers of one control event. The fields are public and mutable, so a
    /// handler can change them before later handlers in the multicast chain see them.
    /// </summary>
    public class _DUsb61apiEvents_OnEventMsgEvent {
        public int wParam;
        
        public int lParam;

        public _DUsb61apiEvents_OnEventMsgEvent(int wParam, int lParam) {
            this.wParam = wParam;
            this.lParam = lParam;
        }
    }
    
    /// <summary>
    /// ClassInterfaceType.None means COM sees this class only through the event interface it
    /// implements, which the connection point calls into.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxUsb61apiEventMulticaster : USB61APILib._DUsb61apiEvents {
        
        /// <summary>
        /// The host whose event this object raises; it is set once in the constructor.
        /// </summary>
        private AxUsb61api parent;
        
        public AxUsb61apiEventMulticaster(AxUsb61api parent) {
            this.parent = parent;
        }
        
        /// <summary>
        /// Called by the control through the connection point for each event. It passes the host
        /// rather than this multicaster as the sender, so handlers see the AxHost control as the
        /// source.
        /// </summary>
        public virtual void OnEventMsg(int wParam, int lParam) {
            _DUsb61apiEvents_OnEventMsgEvent e = 
                new _DUsb61apiEvents_OnEventMsgEvent(wParam, lParam);
            parent.RaiseOnOnEventMsg(parent, e);
        }
    }
    
    /// <summary>
    /// Handler type for OnEventMsg; the sender is the host control, and e holds the event's wParam
    /// and lParam.
    /// </summary>
    public delegate void _DUsb61apiEvents_OnEventMsgEventHandler(object sender, _DUsb61apiEvents_OnEventMsgEvent e);
}
