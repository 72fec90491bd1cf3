/*
 * Declares the dispatch-only interface to the COM object. InterfaceType 2 is
 * ComInterfaceType.InterfaceIsIDispatch, so every call goes through IDispatch by DispId and the
 * order of members here does not matter. Usb61apiClass implements it with the same ids. Each
 * member keeps PreserveSig, so its int result is returned as it is rather than raised as an
 * exception.
 */
namespace USB61APILib {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    /// <summary>
    /// TypeLibType 4096 is the FDispatchable flag, which matches the IDispatch-only interface type
    /// below.
    /// </summary>
    [TypeLibType(4096)]
    [Guid("8bd3a608-b325-4be0-a9fc-c511add78ee1")]
    [ComImport]
    [InterfaceType(2)]
    public interface _DUsb61api {
        // Methods
        [DispId(2)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61Close(int hUsb61Device);
        /// <summary>
        /// DispId 18 is declared out of numeric order, since only the id binds the call.
        /// </summary>
        [DispId(18)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61GetData(int wParam, int lParam, [MarshalAs(UnmanagedType.Struct)] ref object pBuf);
        /// <summary>
        /// This takes a status by ref in place of an hUsb61Device argument.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61Open(ref int pStatus);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        int Usb61PowerControl(int hUsb61Device, int fPowerState);
        [DispId(4)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61ModeChange(int hUsb61Device, int fDeviceMode, short i2cSlaveAddr);
        [DispId(5)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61GpoWrite(int hUsb61Device, int fPortVal);
        [DispId(6)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61GetFwVersion(int hUsb61Device, ref byte pFWMajorVer, ref byte pFWMinorVer);
        [DispId(7)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61GetDllVersion(int hUsb61Device, ref byte pDllMajorVer, ref byte pDllMinorVer);
        [DispId(8)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61GetHwInfo(int hUsb61Device, [MarshalAs(UnmanagedType.Struct)] ref object pHardwareInfo);
        [DispId(9)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61I2cPullup(int hUsb61Device, short fI2cPullup);
        [DispId(10)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61I2cBusReset(int hUsb61Device);
        [DispId(11)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61I2cSetFreq(int hUsb61Device, short fI2cFreq);
        /// <summary>
        /// ReadBytes is a short, so a request above 32767 bytes cannot be expressed; the data
        /// returns in the by-ref pReadBuf VARIANT.
        /// </summary>
        [DispId(12)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61I2cReadMaster(int hUsb61Device, short SlaveAddress, int fI2cOption, short ReadBytes, [MarshalAs(UnmanagedType.Struct)] ref object pReadBuf);
        [DispId(13)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61I2cWriteMaster(int hUsb61Device, short SlaveAddress, int fI2cOption, short WriteBytes, [MarshalAs(UnmanagedType.Struct)] object pWriteBuf);
        [DispId(14)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61I2cReadSlave(int hUsb61Device, short nType);
        /// <summary>
        /// pResponseBuf is passed by value alongside ResponseBytes, so nothing is copied back to
        /// the caller.
        /// </summary>
        [DispId(15)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61I2cSetResponseData(int hUsb61Device, short ResponseBytes, [MarshalAs(UnmanagedType.Struct)] object pResponseBuf);
        [DispId(16)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61SpiSetFreq(int hUsb61Device, int fDataMode, int Frequency, ref int pActualFrequency);
        /// <summary>
        /// pSendBuf goes out by value while pRecvBuf is passed by ref, so a single call both sends
        /// data and returns data.
        /// </summary>
        [DispId(17)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61SpiTransmitMaster(int hUsb61Device, short fSlaveSelect, short TransmitSize, [MarshalAs(UnmanagedType.Struct)] object pSendBuf, [MarshalAs(UnmanagedType.Struct)] ref object pRecvBuf);
        [DispId(19)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61SpiTransmitMasterHoldSS(int hUsb61Device, short fSlaveSelect, short TransmitSize, [MarshalAs(UnmanagedType.Struct)] object pSendBuf, [MarshalAs(UnmanagedType.Struct)] ref object pRecvBuf);
        [DispId(20)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61SetInterval(int hUsb61Device, int IntervalCnt);
        /// <summary>
        /// This takes the frequency as an int, where Usb61I2cSetFreq takes a short fI2cFreq, and it
        /// writes a value back through pActualFrequency.
        /// </summary>
        [DispId(21)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61I2cSetFreqEx(int hUsb61Device, int Frequency, ref int pActualFrequency);
        /// <summary>
        /// SubAddress is the only ushort parameter and is marshalled as an unsigned 16-bit value.
        /// Argument order must match the COM member because dispatch passes arguments by position.
        /// </summary>
        [DispId(22)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        int Usb61I2cReadMasterEx(int hUsb61Device, short SlaveAddress, ushort SubAddress, int fI2cOption, short ReadBytes, [MarshalAs(UnmanagedType.Struct)] ref object pReadBuf);
    }
}
