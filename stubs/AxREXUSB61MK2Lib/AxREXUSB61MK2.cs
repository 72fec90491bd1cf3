// Stand-in for the adapter's ActiveX control (AxREXUSB61MK2Lib.AxREXUSB61MK2) and for the USB
// adapter behind it, which can't be had here (Mono has no COM). It simulates adapter unit 0 with
// an AT25080A SPI EEPROM (1024 bytes) and an AT24C02B I2C EEPROM (256 bytes, address &H50) on its
// buses. Each method mirrors the usb61mk2_* function of RexUsb61mk2.vb, with the structures passed
// as the byte images that Marshal.StructureToPtr makes of them.

namespace AxREXUSB61MK2Lib {
    using System;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;

    public class AxREXUSB61MK2 : Control, ISupportInitialize {
        private const int RS_SUCCESS = 0;
        private const int RS_INIT_ERROR = -2;
        private const int RS_CONTROL_ERROR = -3;
        private const int RS_WRITE_ERROR = -4;
        private const int RS_READ_ERROR = -5;
        private const int RS_OUT_OF_RANGE = -7;
        private const int RS_PWRCTRL_ON = 0x1;
        private const int RS_DEVMODE_SPI = 0x0;
        private const int RS_DEVMODE_I2C = 0x1;
        private const int RS_I2C_STOP_ON = 0x2;
        private const byte AT25080A_WREN = 0x06;
        private const byte AT25080A_WRITE = 0x02;
        private const byte AT25080A_READ = 0x03;
        private const int AT25080A_PAGE = 32;
        private const int AT24C02B_ADDR = 0x50;
        private const int AT24C02B_PAGE = 8;
        private const int BaseClock = 48000000;

        private int deviceMode = RS_DEVMODE_SPI;
        private int spiFreq;
        private int i2cFreq;
        private bool writeEnable;
        /// <summary>
        /// The simulated EEPROM contents start erased to 0xFF in each new instance and exist only
        /// in memory. A real EEPROM keeps its data when power is removed.
        /// </summary>
        private readonly byte[] spiEeprom = Erased(1024);
        private readonly byte[] i2cEeprom = Erased(256);

        public AxHost.State OcxState { get; set; }

        /// <summary>
        /// Both init methods do nothing, and this class derives from Control. An ActiveX wrapper
        /// generated for the control derives from AxHost instead, whose BeginInit and EndInit take
        /// part in creating the COM control.
        /// </summary>
        public void BeginInit() {
        }

        public void EndInit() {
        }

        /// <summary>
        /// Checks only the unit and the flag combination and keeps no power state, so the simulated
        /// memories answer whether or not power has been switched on.
        /// </summary>
        public int Usb61mk2PowerControl(byte UnitID, int fPowerState) {
            if (UnitID != 0) {
                return RS_INIT_ERROR;
            }
            int voltage = fPowerState & ~RS_PWRCTRL_ON;
            bool valid = fPowerState == 0 || ((fPowerState & RS_PWRCTRL_ON) != 0 && (voltage == 0x2 || voltage == 0x4 || voltage == 0x6 || voltage == 0x8));
            if (!valid) {
                return RS_OUT_OF_RANGE;
            }
            return RS_SUCCESS;
        }

        public int Usb61mk2ModeChange(byte UnitID, int fDeviceMode) {
            if (UnitID != 0) {
                return RS_INIT_ERROR;
            }
            if (fDeviceMode != RS_DEVMODE_SPI && fDeviceMode != RS_DEVMODE_I2C) {
                return RS_OUT_OF_RANGE;
            }
            this.deviceMode = fDeviceMode;
            return RS_SUCCESS;
        }

        /// <summary>
        /// This method and Usb61mk2I2cPullup accept any value for unit 0 and ignore it. The adapter
        /// would apply the interval or pull-up setting to its bus.
        /// </summary>
        public int Usb61mk2SetInterval(byte UnitID, short IntervalCnt) {
            if (UnitID != 0) {
                return RS_INIT_ERROR;
            }
            return RS_SUCCESS;
        }

        public int Usb61mk2I2cPullup(byte UnitID, byte fI2cPullup) {
            if (UnitID != 0) {
                return RS_INIT_ERROR;
            }
            return RS_SUCCESS;
        }

        public int Usb61mk2SpiSetFreq(byte UnitID, byte[] SPIInfo) {
            RS_SPI_INFO info = Image<RS_SPI_INFO>(SPIInfo);
            return SetFreq(UnitID, info.dwSPIFreq, ref this.spiFreq);
        }

        public int Usb61mk2SpiGetFreqEx(byte UnitID, ref int pSpiFreq, ref int pSpiApproFreq) {
            return GetFreq(UnitID, this.spiFreq, ref pSpiFreq, ref pSpiApproFreq);
        }

        public int Usb61mk2I2cSetFreq(byte UnitID, int dwI2cFreq) {
            return SetFreq(UnitID, dwI2cFreq, ref this.i2cFreq);
        }

        public int Usb61mk2I2cGetFreqEx(byte UnitID, ref int pI2cFreq, ref int pI2cApproFreq) {
            return GetFreq(UnitID, this.i2cFreq, ref pI2cFreq, ref pI2cApproFreq);
        }

        /// <summary>
        /// Sends WriteBytes from pWriteDataBuf to the AT25080A: opcode, 2 address bytes, data.
        /// </summary>
        public int Usb61mk2SpiTransmitMaster(byte UnitID, byte[] SPITransferInfo) {
            int result = CheckBus(UnitID, RS_DEVMODE_SPI);
            if (result != RS_SUCCESS) {
                return result;
            }
            RS_SPI_TRANSFER_INFO info = Image<RS_SPI_TRANSFER_INFO>(SPITransferInfo);
            byte[] frame = new byte[info.WriteBytes];
            Marshal.Copy(info.pWriteDataBuf, frame, 0, frame.Length);
            if (frame.Length == 0) {
                return RS_SUCCESS;
            }
            int address = ((At(frame, 1) << 8) | At(frame, 2)) % this.spiEeprom.Length;
            switch (frame[0]) {
                case AT25080A_WREN:
                    this.writeEnable = true;
                    break;
                case AT25080A_WRITE:
                    if (this.writeEnable) {
                        WritePage(this.spiEeprom, address, AT25080A_PAGE, frame, 3);
                        this.writeEnable = false;
                    }
                    break;
                case AT25080A_READ:
                    ReadOut(this.spiEeprom, address, info.ReadBytes, info.pReadDataBuf);
                    break;
            }
            return RS_SUCCESS;
        }

        /// <summary>
        /// The first data byte is the AT24C02B's word address; the rest are written on a stop.
        /// </summary>
        public int Usb61mk2I2cWriteMaster(byte UnitID, byte[] I2CMasterInfo) {
            int result = CheckBus(UnitID, RS_DEVMODE_I2C);
            if (result != RS_SUCCESS) {
                return result;
            }
            RS_I2C_MASTER_INFO info = Image<RS_I2C_MASTER_INFO>(I2CMasterInfo);
            if (info.DeviceAddress != AT24C02B_ADDR) {
                return RS_WRITE_ERROR;
            }
            byte[] frame = new byte[info.DataBytes];
            Marshal.Copy(info.pDataBuf, frame, 0, frame.Length);
            if (frame.Length > 0 && info.StopCondition == RS_I2C_STOP_ON) {
                WritePage(this.i2cEeprom, frame[0], AT24C02B_PAGE, frame, 1);
            }
            return RS_SUCCESS;
        }

        /// <summary>
        /// The write info's first byte sets the word address, then the read info's DataBytes are read.
        /// </summary>
        public int Usb61mk2I2cReadMasterEx(byte UnitID, byte[] I2CWriteInfo, byte[] I2CReadInfo) {
            int result = CheckBus(UnitID, RS_DEVMODE_I2C);
            if (result != RS_SUCCESS) {
                return result;
            }
            RS_I2C_MASTER_INFO write = Image<RS_I2C_MASTER_INFO>(I2CWriteInfo);
            RS_I2C_MASTER_INFO read = Image<RS_I2C_MASTER_INFO>(I2CReadInfo);
            if (write.DeviceAddress != AT24C02B_ADDR || read.DeviceAddress != AT24C02B_ADDR) {
                return RS_READ_ERROR;
            }
            byte[] frame = new byte[write.DataBytes];
            Marshal.Copy(write.pDataBuf, frame, 0, frame.Length);
            ReadOut(this.i2cEeprom, At(frame, 0), read.DataBytes, read.pDataBuf);
            return RS_SUCCESS;
        }

        private int CheckBus(byte UnitID, int mode) {
            if (UnitID != 0) {
                return RS_INIT_ERROR;
            }
            return this.deviceMode == mode ? RS_SUCCESS : RS_CONTROL_ERROR;
        }

        private static int SetFreq(byte UnitID, int freq, ref int kept) {
            if (UnitID != 0) {
                return RS_INIT_ERROR;
            }
            if (freq <= 0) {
                return RS_OUT_OF_RANGE;
            }
            kept = freq;
            return RS_SUCCESS;
        }

        /// <summary>
        /// The adapter runs at 48 MHz divided by the smallest whole number that keeps it at or under
        /// the rate set.
        /// </summary>
        private static int GetFreq(byte UnitID, int freq, ref int pFreq, ref int pApproFreq) {
            if (UnitID != 0) {
                return RS_INIT_ERROR;
            }
            pFreq = freq;
            pApproFreq = freq > 0 ? BaseClock / (BaseClock / freq + (BaseClock % freq == 0 ? 0 : 1)) : 0;
            return RS_SUCCESS;
        }

        private static void WritePage(byte[] eeprom, int address, int pageSize, byte[] frame, int first) {
            int page = address - address % pageSize;
            for (int i = first; i < frame.Length; i++) {
                eeprom[page + (address + i - first) % pageSize] = frame[i];
            }
        }

        private static void ReadOut(byte[] eeprom, int address, int count, IntPtr buffer) {
            byte[] data = new byte[count];
            for (int i = 0; i < count; i++) {
                data[i] = eeprom[(address + i) % eeprom.Length];
            }
            Marshal.Copy(data, 0, buffer, count);
        }

        private static int At(byte[] frame, int index) {
            return index < frame.Length ? frame[index] : 0;
        }

        private static byte[] Erased(int size) {
            byte[] eeprom = new byte[size];
            for (int i = 0; i < size; i++) {
                eeprom[i] = 0xFF;
            }
            return eeprom;
        }

        private static T Image<T>(byte[] image) {
            GCHandle handle = GCHandle.Alloc(image, GCHandleType.Pinned);
            try {
                return (T)Marshal.PtrToStructure(handle.AddrOfPinnedObject(), typeof(T));
            }
            finally {
                handle.Free();
            }
        }

        // The layouts of RexUsb61mk2.vb's structures, read with Marshal at this process's offsets.
        [StructLayout(LayoutKind.Sequential)]
        private struct RS_SPI_INFO {
            public byte SampTiming, FB, SS_A, SS_Dis;
            public int dwSPIFreq;
        }

        [StructLayout(LayoutKind.Sequential)]
        private struct RS_SPI_TRANSFER_INFO {
            public byte MultiIO, Read, SS, REG, Transbit;
            public int WriteBytes, ReadBytes;
            public IntPtr pWriteDataBuf, pReadDataBuf;
        }

        [StructLayout(LayoutKind.Sequential)]
        private struct RS_I2C_MASTER_INFO {
            public short DeviceAddress;
            public byte Addr10, StopCondition, Speed, REG, SubAdrsMode, Sign, Adjust;
            public int SubAddress, DataBytes;
            public IntPtr pDataBuf;
        }
    }
}
