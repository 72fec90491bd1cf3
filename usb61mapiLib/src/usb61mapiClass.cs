/*
 * Binds managed code to the creatable COM class identified by its Guid. Creating a usb61mapiClass
 * creates the native object, and the runtime forwards each extern method to that object under the
 * DispId given on it. The class implements _Dusb61mapi with the same signatures and DispIds, so a
 * call made through the class or through the interface reaches the same dispatch member.
 * ComSourceInterfaces declares _Dusb61mapiEvents as the outgoing interface, which is where
 * OnEventMsg calls come from. Because of PreserveSig, every method returns its int status
 * unchanged.
 */
namespace usb61mapiLib {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// TypeLibType 34 combines the can-create and control flags, and ClassInterface 0 means no
    /// class interface is generated. The ComSourceInterfaces string is a double-null-terminated
    /// list that names one event interface.
    /// </summary>
    [ComImport, Guid("C4469388-AA89-45CC-B11C-4B28D3353538"), TypeLibType((short) 34), ClassInterface((short) 0), ComSourceInterfaces("usb61mapiLib._Dusb61mapiEvents\0\0")]
    public class usb61mapiClass : _Dusb61mapi, usb61mapi, _Dusb61mapiEvents_Event {
        // Methods
        [DispId(1), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Usb61mGetSerialNumber(byte UnitID, ref byte pSerialNum, ref int pLPT);
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Usb61mI2cBusReset(byte UnitID);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(12)]
        public virtual extern int Usb61mI2cReadMaster(byte UnitID, short SlaveAddress, int fI2cOption, short ReadBytes, [MarshalAs(UnmanagedType.Struct)] ref object pReadBuf);
        /// <summary>
        /// DispId 0x16 is 22, the same id _Dusb61mapi gives Usb61mI2cReadMasterEx. Dispatch matches
        /// on this number, so changing it on only one side would send the call to a different
        /// member.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x16)]
        public virtual extern int Usb61mI2cReadMasterEx(byte UnitID, short SlaveAddress, ushort SubAddress, int fI2cOption, short ReadBytes, [MarshalAs(UnmanagedType.Struct)] ref object pReadBuf);
        [DispId(14), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Usb61mI2cReadSlave(byte UnitID, short nType);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern int Usb61mI2cPullup(byte UnitID, short fI2cPullup);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(11)]
        public virtual extern int Usb61mI2cSetFreq(byte UnitID, short fI2cFreq);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x15)]
        public virtual extern int Usb61mI2cSetFreqEx(byte UnitID, int Frequency, ref int pActualFrequency);
        [DispId(15), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Usb61mI2cSetResponseData(byte UnitID, short ResponseBytes, [MarshalAs(UnmanagedType.Struct)] object pResponseBuf);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(13)]
        public virtual extern int Usb61mI2cWriteMaster(byte UnitID, short SlaveAddress, int fI2cOption, short WriteBytes, [MarshalAs(UnmanagedType.Struct)] object pWriteBuf);
        /// <summary>
        /// pStatus is a ref int, so the callee writes a value into it in addition to the int it
        /// returns.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Usb61mInit(ref int pStatus);
        [DispId(5), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Usb61mGpoWrite(byte UnitID, int fPortVal);
        /// <summary>
        /// DispId 0x12 equals 18, as in the interface. pBuf is a VARIANT passed by reference, and
        /// the callee may replace it.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x12)]
        public virtual extern int Usb61mGetData(int wParam, int lParam, [MarshalAs(UnmanagedType.Struct)] ref object pBuf);
        [DispId(7), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Usb61mGetDllVersion(byte UnitID, ref byte pDllMajorVer, ref byte pDllMinorVer);
        [DispId(6), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Usb61mGetFwVersion(byte UnitID, ref byte pFWMajorVer, ref byte pFWMinorVer);
        /// <summary>
        /// pHardwareInfo is marshalled as a VARIANT by reference, so the result arrives as whatever
        /// object the callee stores in it.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Usb61mGetHwInfo(byte UnitID, [MarshalAs(UnmanagedType.Struct)] ref object pHardwareInfo);
        [DispId(4), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Usb61mModeChange(byte UnitID, int fDeviceMode, short i2cSlaveAddr);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern int Usb61mPowerControl(byte UnitID, int fPowerState);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(20)]
        public virtual extern int Usb61mSetInterval(byte UnitID, int IntervalCnt);
        /// <summary>
        /// DispId 0x11 is 17. This method and Usb61mSpiTransmitMasterHoldSS below take identical
        /// parameters and differ only in DispId, 17 against 19.
        /// </summary>
        [DispId(0x11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Usb61mSpiTransmitMaster(byte UnitID, short fSlaveSelect, short TransmitSize, [MarshalAs(UnmanagedType.Struct)] object pSendBuf, [MarshalAs(UnmanagedType.Struct)] ref object pRecvBuf);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x13)]
        public virtual extern int Usb61mSpiTransmitMasterHoldSS(byte UnitID, short fSlaveSelect, short TransmitSize, [MarshalAs(UnmanagedType.Struct)] object pSendBuf, [MarshalAs(UnmanagedType.Struct)] ref object pRecvBuf);
        /// <summary>
        /// DispId 0x10 is 16. The callee writes pActualFrequency in addition to returning the int
        /// status.
        /// </summary>
        [DispId(0x10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int Usb61mSpiSetFreq(byte UnitID, int fDataMode, int Frequency, ref int pActualFrequency);
    }
}
