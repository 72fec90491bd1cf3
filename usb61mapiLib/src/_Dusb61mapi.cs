/*
 * Declares the dispatch-only COM interface through which managed code calls the native USB61M
 * control. Each method is invoked through IDispatch by its DispId rather than by vtable slot, so
 * the DispId, not the order of declaration, identifies a call. Every method returns its int status
 * unchanged, because PreserveSig stops the runtime from turning failures into exceptions, so
 * callers must check that value themselves. Results come back through ref parameters: ref byte and
 * ref int carry single values, and ref object carries buffers marshalled as VARIANT.
 * usb61mapiClass repeats these members with the same DispIds.
 */
namespace usb61mapiLib {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// InterfaceType 2 makes this a pure IDispatch interface, and TypeLibType 0x1000 marks it
    /// dispatchable. The Guid must match the interface the COM object exposes, or the cast from
    /// that object to this interface fails.
    /// </summary>
    [ComImport, Guid("09EC9F27-DD55-450B-84C6-076E1AA4099F"), TypeLibType((short) 0x1000), InterfaceType((short) 2)]
    public interface _Dusb61mapi {
        // Methods
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        int Usb61mGetSerialNumber(byte UnitID, ref byte pSerialNum, ref int pLPT);
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61mI2cBusReset(byte UnitID);
        /// <summary>
        /// pReadBuf is a VARIANT passed by reference, and the callee may replace the object passed
        /// in. Read the buffer from pReadBuf after the call returns.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61mI2cReadMaster(byte UnitID, short SlaveAddress, int fI2cOption, short ReadBytes, [MarshalAs(UnmanagedType.Struct)] ref object pReadBuf);
        [DispId(22), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61mI2cReadMasterEx(byte UnitID, short SlaveAddress, ushort SubAddress, int fI2cOption, short ReadBytes, [MarshalAs(UnmanagedType.Struct)] ref object pReadBuf);
        [DispId(14), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61mI2cReadSlave(byte UnitID, short nType);
        [DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61mI2cPullup(byte UnitID, short fI2cPullup);
        [DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61mI2cSetFreq(byte UnitID, short fI2cFreq);
        /// <summary>
        /// Unlike Usb61mI2cSetFreq, which takes a short, this takes an int Frequency and hands a
        /// value back through pActualFrequency.
        /// </summary>
        [DispId(21), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61mI2cSetFreqEx(byte UnitID, int Frequency, ref int pActualFrequency);
        [DispId(15), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61mI2cSetResponseData(byte UnitID, short ResponseBytes, [MarshalAs(UnmanagedType.Struct)] object pResponseBuf);
        /// <summary>
        /// pWriteBuf is passed by value as a VARIANT, so nothing the callee changes in it flows
        /// back to the caller.
        /// </summary>
        [DispId(13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61mI2cWriteMaster(byte UnitID, short SlaveAddress, int fI2cOption, short WriteBytes, [MarshalAs(UnmanagedType.Struct)] object pWriteBuf);
        [DispId(2), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61mInit(ref int pStatus);
        [DispId(5), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61mGpoWrite(byte UnitID, int fPortVal);
        /// <summary>
        /// wParam and lParam have the same int types as the two values OnEventMsg delivers on
        /// _Dusb61mapiEvents.
        /// </summary>
        [DispId(18), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61mGetData(int wParam, int lParam, [MarshalAs(UnmanagedType.Struct)] ref object pBuf);
        [DispId(7), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61mGetDllVersion(byte UnitID, ref byte pDllMajorVer, ref byte pDllMinorVer);
        [DispId(6), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61mGetFwVersion(byte UnitID, ref byte pFWMajorVer, ref byte pFWMinorVer);
        [DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61mGetHwInfo(byte UnitID, [MarshalAs(UnmanagedType.Struct)] ref object pHardwareInfo);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
        int Usb61mModeChange(byte UnitID, int fDeviceMode, short i2cSlaveAddr);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        int Usb61mPowerControl(byte UnitID, int fPowerState);
        [DispId(20), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61mSetInterval(byte UnitID, int IntervalCnt);
        /// <summary>
        /// pSendBuf goes in by value, while pRecvBuf is passed by reference so that received data
        /// can come back in it. Usb61mSpiTransmitMasterHoldSS below has an identical signature
        /// under DispId 19.
        /// </summary>
        [DispId(17), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61mSpiTransmitMaster(byte UnitID, short fSlaveSelect, short TransmitSize, [MarshalAs(UnmanagedType.Struct)] object pSendBuf, [MarshalAs(UnmanagedType.Struct)] ref object pRecvBuf);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x13)]
        int Usb61mSpiTransmitMasterHoldSS(byte UnitID, short fSlaveSelect, short TransmitSize, [MarshalAs(UnmanagedType.Struct)] object pSendBuf, [MarshalAs(UnmanagedType.Struct)] ref object pRecvBuf);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x10)]
        int Usb61mSpiSetFreq(byte UnitID, int fDataMode, int Frequency, ref int pActualFrequency);
    }
}
