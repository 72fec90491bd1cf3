/*
 * Exposes the COM object as a creatable .NET class whose methods are all extern, so the runtime
 * passes each call to the COM side by its DispId instead of running managed code. It implements
 * _DUsb61api and names _DUsb61apiEvents as its event source. Every method returns an int. Buffers
 * travel as VARIANTs: by ref when the COM side fills them, and by value when it only reads them.
 */
namespace USB61APILib {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    /// <summary>
    /// ClassInterfaceType.None means no class interface is generated, so callers reach the object
    /// only through the interfaces it implements.
    /// </summary>
    [TypeLibType(34)]
    [ComImport]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("8888e1b0-0455-48b5-97bd-b9f52dce7309")]
    [ComSourceInterfaces(typeof(_DUsb61apiEvents))]
    public class Usb61apiClass : _DUsb61api, Usb61api, _DUsb61apiEvents_Event {
        // Methods
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern int Usb61Close(int hUsb61Device);
        /// <summary>
        /// Calls are routed by DispId, not by declaration order, so an id such as 18 here must
        /// match the interface. Its wParam and lParam share their names with the two arguments of
        /// OnEventMsg.
        /// </summary>
        [DispId(18)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Usb61GetData(int wParam, int lParam, [MarshalAs(UnmanagedType.Struct)] ref object pBuf);
        /// <summary>
        /// Apart from Usb61GetData, this is the only member without an hUsb61Device argument.
        /// pStatus is passed by ref so the COM side can write into the caller's variable.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern int Usb61Open(ref int pStatus);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern int Usb61PowerControl(int hUsb61Device, int fPowerState);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern int Usb61ModeChange(int hUsb61Device, int fDeviceMode, short i2cSlaveAddr);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern int Usb61GpoWrite(int hUsb61Device, int fPortVal);
        /// <summary>
        /// Both version bytes come back through ref parameters, separately from the int return.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern int Usb61GetFwVersion(int hUsb61Device, ref byte pFWMajorVer, ref byte pFWMinorVer);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern int Usb61GetDllVersion(int hUsb61Device, ref byte pDllMajorVer, ref byte pDllMinorVer);
        /// <summary>
        /// Because the VARIANT is passed by ref, the COM side can replace it, so pHardwareInfo
        /// holds the returned data after the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern int Usb61GetHwInfo(int hUsb61Device, [MarshalAs(UnmanagedType.Struct)] ref object pHardwareInfo);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(9)]
        public virtual extern int Usb61I2cPullup(int hUsb61Device, short fI2cPullup);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(10)]
        public virtual extern int Usb61I2cBusReset(int hUsb61Device);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(11)]
        public virtual extern int Usb61I2cSetFreq(int hUsb61Device, short fI2cFreq);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(12)]
        public virtual extern int Usb61I2cReadMaster(int hUsb61Device, short SlaveAddress, int fI2cOption, short ReadBytes, [MarshalAs(UnmanagedType.Struct)] ref object pReadBuf);
        /// <summary>
        /// pWriteBuf goes by value, so the COM side reads it but nothing it changes is copied back.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(13)]
        public virtual extern int Usb61I2cWriteMaster(int hUsb61Device, short SlaveAddress, int fI2cOption, short WriteBytes, [MarshalAs(UnmanagedType.Struct)] object pWriteBuf);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(14)]
        public virtual extern int Usb61I2cReadSlave(int hUsb61Device, short nType);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(15)]
        public virtual extern int Usb61I2cSetResponseData(int hUsb61Device, short ResponseBytes, [MarshalAs(UnmanagedType.Struct)] object pResponseBuf);
        /// <summary>
        /// The COM side writes a value back into pActualFrequency, while Frequency is only sent.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(16)]
        public virtual extern int Usb61SpiSetFreq(int hUsb61Device, int fDataMode, int Frequency, ref int pActualFrequency);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(17)]
        public virtual extern int Usb61SpiTransmitMaster(int hUsb61Device, short fSlaveSelect, short TransmitSize, [MarshalAs(UnmanagedType.Struct)] object pSendBuf, [MarshalAs(UnmanagedType.Struct)] ref object pRecvBuf);
        /// <summary>
        /// This has the same parameters as Usb61SpiTransmitMaster but DispId 19, so it reaches a
        /// different COM member.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(19)]
        public virtual extern int Usb61SpiTransmitMasterHoldSS(int hUsb61Device, short fSlaveSelect, short TransmitSize, [MarshalAs(UnmanagedType.Struct)] object pSendBuf, [MarshalAs(UnmanagedType.Struct)] ref object pRecvBuf);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(20)]
        public virtual extern int Usb61SetInterval(int hUsb61Device, int IntervalCnt);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(21)]
        public virtual extern int Usb61I2cSetFreqEx(int hUsb61Device, int Frequency, ref int pActualFrequency);
        /// <summary>
        /// This differs from Usb61I2cReadMaster by the ushort SubAddress placed before fI2cOption.
        /// Arguments are passed by position, so their order must match the COM member.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(22)]
        public virtual extern int Usb61I2cReadMasterEx(int hUsb61Device, short SlaveAddress, ushort SubAddress, int fI2cOption, short ReadBytes, [MarshalAs(UnmanagedType.Struct)] ref object pReadBuf);
    }
}
