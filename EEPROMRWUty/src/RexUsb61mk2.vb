' Declares the program's native interface to REXUSB61MK2.dll: bit-flag and enumeration constants,
' structures handed to the DLL by reference, and Declare functions that the rest of the program
' calls directly. No logic runs here. Each Declare binds to its DLL export at runtime when it is
' first called, so a missing DLL or export surfaces as an exception at that call rather than at
' startup. Every function except usb61mk2_init takes a UnitID Byte first, and each returns an
' Integer or Long result that can be compared with the RS_SUCCESS family. Option Strict Off lets
' callers pass the Short and Integer constants into Byte parameters through implicit conversions,
' and those conversions are overflow-checked.
Option Strict Off
Option Explicit On

Module RexUsb61mk2

'define interrupt
Public Const RS_INT_DIO As Integer = &H10000
''' <summary>
''' Each interrupt constant from RS_INT_DIO through RS_INT_TICK_OVER is a single distinct bit in
''' bits 16 to 23, so several can be Or'ed into one Integer and each tested with And; for example
''' RS_INT_START Or RS_INT_END gives &amp;HC0000. They are Integer because &amp;H10000 and above do
''' not fit in a Short.
''' </summary>
Public Const RS_INT_PAUSE As Integer = &H20000
Public Const RS_INT_START As Integer = &H40000
Public Const RS_INT_END As Integer = &H80000
Public Const RS_INT_EP1_EMPTY As Integer = &H100000
Public Const RS_INT_EP1_FULL As Integer = &H200000
Public Const RS_INT_EP2_FULL As Integer = &H400000
Public Const RS_INT_TICK_OVER As Integer = &H800000

'define LED control
Public Const RS_LEDCTRL_OFF As Short = &H0
''' <summary>
''' RS_LEDCTRL_ON is bit 7 and combines with the LED selection in bits 0 and 1; for example
''' RS_LEDCTRL_ON Or RS_LEDCTRL_LED0_ON is &amp;H81, and RS_LEDCTRL_BOTH_ON equals LED0_ON Or
''' LED1_ON. OFF and BOTH_OFF are both zero, so a zero value carries neither bit 7 nor an LED bit.
''' </summary>
Public Const RS_LEDCTRL_ON As Short = &H80
Public Const RS_LEDCTRL_BOTH_OFF As Short = &H0
Public Const RS_LEDCTRL_LED0_ON As Short = &H1
Public Const RS_LEDCTRL_LED1_ON As Short = &H2
Public Const RS_LEDCTRL_BOTH_ON As Short = &H3

'define power control
Public Const RS_PWRCTRL_OFF As Short = &H0
''' <summary>
''' Bit 0 is the on/off switch. The voltage codes form one multi-bit value in bits 1 to 3 rather
''' than independent flags: RS_PWRCTRL_3_3V (&amp;H6) equals 1_8V Or 2_5V, so combine exactly one
''' voltage with ON. For example, ON Or 3_3V gives &amp;H7.
''' </summary>
Public Const RS_PWRCTRL_ON As Short = &H1
Public Const RS_PWRCTRL_1_8V As Short = &H2
Public Const RS_PWRCTRL_2_5V As Short = &H4
Public Const RS_PWRCTRL_3_3V As Short = &H6
Public Const RS_PWRCTRL_5_0V As Short = &H8

'define device mode
Public Const RS_DEVMODE_SPI As Short = &H0
''' <summary>
''' These share values pairwise: SPI and SEQ are both 0, and I2C and PACK are both 1, so a mode
''' value of 1 cannot by itself say which pair it came from.
''' </summary>
Public Const RS_DEVMODE_I2C As Short = &H1
Public Const RS_DEVMODE_SEQ As Short = &H0
Public Const RS_DEVMODE_PACK As Short = &H1

'define hardware info
Public Const RS_HARDWARE_SPI As Short = &H0
''' <summary>
''' Unlike the device-mode values, PACK here is &amp;H2, which puts the transfer style in bit 1
''' beside the bus type in bit 0, so I2C Or PACK gives &amp;H3. The entries from RS_HARDWARE_OFF
''' onward repeat the RS_PWRCTRL_* values exactly.
''' </summary>
Public Const RS_HARDWARE_I2C As Short = &H1
Public Const RS_HARDWARE_SEQ As Short = &H0
Public Const RS_HARDWARE_PACK As Short = &H2
Public Const RS_HARDWARE_OFF As Short = &H0
Public Const RS_HARDWARE_ON As Short = &H1
Public Const RS_HARDWARE_1_8V As Short = &H2
Public Const RS_HARDWARE_2_5V As Short = &H4
Public Const RS_HARDWARE_3_3V As Short = &H6
Public Const RS_HARDWARE_5_0V As Short = &H8

'define I2C control
Public Const RS_I2C_PULLUP_DISABL As Short = &H0
''' <summary>
''' The pull-up and 7/10-bit address values are plain 0/1 choices. The pull-up constants are Short
''' but usb61mk2_i2c_pullup takes a Byte, which Option Strict Off converts implicitly.
''' </summary>
Public Const RS_I2C_PULLUP_ENABLE As Short = &H1
Public Const RS_I2C_ADDR_7 As Short = &H0
Public Const RS_I2C_ADDR_10 As Short = &H1
Public Const RS_I2C_STOP_OFF As Short = &H0
''' <summary>
''' Stop, speed, sub-address count and register values occupy separate bit positions: stop is bit 1,
''' speed is a two-bit value in bits 2 and 3, the sub-address count is in bits 4 to 6 and the
''' register source is bit 7. They can therefore be Or'ed without collision; for example STOP_ON Or
''' SPEED_HIGH Or SUBADRS_01 gives &amp;H26.
''' </summary>
Public Const RS_I2C_STOP_ON As Short = &H2
Public Const RS_I2C_SPEED_FAST As Short = &H0
Public Const RS_I2C_SPEED_HIGH As Short = &H4
Public Const RS_I2C_SPEED_ULTRA As Short = &H8
Public Const RS_I2C_REG_LITERAL As Short = &H0
Public Const RS_I2C_REG_REGISTER As Short = &H80
Public Const RS_I2C_SUBADRS_NO As Short = &H0
Public Const RS_I2C_SUBADRS_0 As Short = &H10
Public Const RS_I2C_SUBADRS_01 As Short = &H20
Public Const RS_I2C_SUBADRS_012 As Short = &H30
Public Const RS_I2C_SUBADRS_0123 As Short = &H40
Public Const RS_I2C_SEND_STOP_OFF As Short = &H0
Public Const RS_I2C_SEND_STOP_ON As Short = &H2
Public Const RS_I2C_SEND_SPEED_FAST As Short = &H0
Public Const RS_I2C_SEND_SPEED_HIGH As Short = &H4
Public Const RS_I2C_SEND_SPEED_ULTRA As Short = &H8
Public Const RS_I2C_SEND_REG_LITERAL As Short = &H0
Public Const RS_I2C_SEND_REG_REGISTER As Short = &H80
''' <summary>
''' The sub-address size is the byte count times two, so 0 to 4 bytes give &amp;H0 to &amp;H8. These
''' values overlap RS_I2C_SEND_STOP_ON and the SEND speed values in bits 1 to 3, so Or'ing them
''' together would mix fields.
''' </summary>
Public Const RS_I2C_SUBADRS_SIZE_0 As Short = &H0
Public Const RS_I2C_SUBADRS_SIZE_1 As Short = &H2
Public Const RS_I2C_SUBADRS_SIZE_2 As Short = &H4
Public Const RS_I2C_SUBADRS_SIZE_3 As Short = &H6
Public Const RS_I2C_SUBADRS_SIZE_4 As Short = &H8
Public Const RS_I2C_NACK_OFF As Short = &H0
''' <summary>
''' The Nack, clock, ring and enable values are single bits. RS_I2C_CLOCK_ON and RS_I2C_RINGP_ON are
''' both &amp;H20, so one Byte holding both cannot tell them apart.
''' </summary>
Public Const RS_I2C_NACK_ON As Short = &H10
Public Const RS_I2C_CLOCK_OFF As Short = &H0
Public Const RS_I2C_CLOCK_ON As Short = &H20
Public Const RS_I2C_RINGP_OFF As Short = &H0
Public Const RS_I2C_RINGP_ON As Short = &H20
Public Const RS_I2C_RING_OFF As Short = &H0
Public Const RS_I2C_RING_ON As Short = &H40
Public Const RS_I2C_EN_OFF As Short = &H0
Public Const RS_I2C_EN_ON As Short = &H80

'define SPI control
Public Const RS_SPI_MODE0 As Short = &H1
''' <summary>
''' Each SPI mode constant is the mode number with bit 0 inverted, that is mode Xor 1: mode 0 is
''' &amp;H1, mode 1 is &amp;H0, mode 2 is &amp;H3 and mode 3 is &amp;H2. Pass the constant, not the
''' mode number.
''' </summary>
Public Const RS_SPI_MODE1 As Short = &H0
Public Const RS_SPI_MODE2 As Short = &H3
Public Const RS_SPI_MODE3 As Short = &H2
Public Const RS_SPI_FB_MSB As Short = &H0
Public Const RS_SPI_FB_LSB As Short = &H4
''' <summary>
''' The SSA values are Integer while the RS_SPI_INFO SS_A field is a Byte, so assigning them relies
''' on implicit narrowing. MSB/LSB and LOW/HIGH share the same values, &amp;H0 and &amp;H10.
''' </summary>
Public Const RS_SPI_SSA_MSB As Integer = &H0
Public Const RS_SPI_SSA_LSB As Integer = &H10
Public Const RS_SPI_SSA_LOW As Integer = &H0
Public Const RS_SPI_SSA_HIGH As Integer = &H10
''' <summary>
''' Here the OFF constant carries the bit: RS_SPI_SSDIS_ON is 0 and RS_SPI_SSDIS_OFF is &amp;H20.
''' </summary>
Public Const RS_SPI_SSDIS_ON As Integer = &H0
Public Const RS_SPI_SSDIS_OFF As Integer = &H20

'define SPI transfer ports
Public Const RS_SPITRANSFER_MULTI_SINGLE As Short = &H0
''' <summary>
''' The multi-I/O choice is a two-bit value in bits 0 and 1, with read style in bit 4, slave select
''' in bit 5 and register source in bit 7. For example, QUAD Or READ_ONLY Or SS_ON gives &amp;H32.
''' </summary>
Public Const RS_SPITRANSFER_MULTI_DUAL As Short = &H1
Public Const RS_SPITRANSFER_MULTI_QUAD As Short = &H2
Public Const RS_SPITRANSFER_MULTI_DISABLE As Short = &H3
Public Const RS_SPITRANSFER_READ_RESPONSE As Short = &H0
Public Const RS_SPITRANSFER_READ_ONLY As Short = &H10
Public Const RS_SPITRANSFER_SS_OFF As Short = &H0
Public Const RS_SPITRANSFER_SS_ON As Short = &H20
Public Const RS_SPITRANSFER_REG_LITERAL As Short = &H0
Public Const RS_SPITRANSFER_REG_REGISTER As Short = &H80

'define SPI slave info
Public Const RS_SPISLAVE_SUBADRS_SIZE_0 As Short = &H0
''' <summary>
''' The slave sub-address sizes are the raw byte count 0 to 4, whereas the I2C sizes are doubled.
''' </summary>
Public Const RS_SPISLAVE_SUBADRS_SIZE_1 As Short = &H1
Public Const RS_SPISLAVE_SUBADRS_SIZE_2 As Short = &H2
Public Const RS_SPISLAVE_SUBADRS_SIZE_3 As Short = &H3
Public Const RS_SPISLAVE_SUBADRS_SIZE_4 As Short = &H4
''' <summary>
''' The slave SPI modes are the master encoding shifted left four bits: mode 0 is &amp;H10, mode 1
''' is &amp;H0, mode 2 is &amp;H30 and mode 3 is &amp;H20.
''' </summary>
Public Const RS_SPISLAVE_MODE0 As Short = &H10
Public Const RS_SPISLAVE_MODE1 As Short = &H0
Public Const RS_SPISLAVE_MODE2 As Short = &H30
Public Const RS_SPISLAVE_MODE3 As Short = &H20
Public Const RS_SPISLAVE_FB_MSB As Short = &H0
Public Const RS_SPISLAVE_FB_LSB As Short = &H40
Public Const RS_SPISLAVE_SINGLE As Short = &H0
''' <summary>
''' Bus width is a two-bit value in bits 6 and 7 (&amp;H0, &amp;H40, &amp;H80, &amp;HC0).
''' RS_SPISLAVE_DUAL shares &amp;H40 with RS_SPISLAVE_FB_LSB, and QUAD shares &amp;H80 with the
''' SSA_ON and SSA_HIGH constants, so Or'ing these into one Byte would overlap.
''' </summary>
Public Const RS_SPISLAVE_DUAL As Short = &H40
Public Const RS_SPISLAVE_QUAD As Short = &H80
Public Const RS_SPISLAVE_SINGLE2 As Short = &HC0
Public Const RS_SPISLAVE_SSA_OFF As Short = &H0
Public Const RS_SPISLAVE_SSA_ON As Short = &H80
Public Const RS_SPISLAVE_SSA_LOW As Short = &H0
Public Const RS_SPISLAVE_SSA_HIGH As Short = &H80
Public Const RS_SPISLAVE_WIP_OFF As Short = &H0
''' <summary>
''' WIP, WEL, ST and WPEN are bits 0, 1, 2 and 7 and do not overlap, so they can be Or'ed; for
''' example WIP_ON Or WEL_ON Or WPEN_ON gives &amp;H83.
''' </summary>
Public Const RS_SPISLAVE_WIP_ON As Short = &H1
Public Const RS_SPISLAVE_WEL_OFF As Short = &H0
Public Const RS_SPISLAVE_WEL_ON As Short = &H2
Public Const RS_SPISLAVE_ST_OFF As Short = &H0
Public Const RS_SPISLAVE_ST_ON As Short = &H4
Public Const RS_SPISLAVE_WPEN_OFF As Short = &H0
Public Const RS_SPISLAVE_WPEN_ON As Short = &H80
''' <summary>
''' Ring, ring-p and enable use the same bit values as their RS_I2C_* counterparts: &amp;H40,
''' &amp;H20 and &amp;H80.
''' </summary>
Public Const RS_SPISLAVE_RING_OFF As Short = &H0
Public Const RS_SPISLAVE_RING_ON As Short = &H40
Public Const RS_SPISLAVE_RINGP_OFF As Short = &H0
Public Const RS_SPISLAVE_RINGP_ON As Short = &H20
Public Const RS_SPISLAVE_EN_OFF As Short = &H0
Public Const RS_SPISLAVE_EN_ON As Short = &H80

'define register fucntion
Public Const RS_REG_TX_DIO As Short = &H0
''' <summary>
''' The register transmit sources run from 0 to 3, and RS_REG_TX_DISABLE and RS_REG_TX_REGISTER are
''' both 3. The LOW/HIGH group that follows reuses the same 0 to 3 range, so a value alone does not
''' show which group it came from.
''' </summary>
Public Const RS_REG_TX_READ As Short = &H1
Public Const RS_REG_TX_LITERAL As Short = &H2
Public Const RS_REG_TX_DISABLE As Short = &H3
Public Const RS_REG_TX_REGISTER As Short = &H3
Public Const RS_REG_TX_LOW As Short = &H0
Public Const RS_REG_TX_HIGH As Short = &H1
Public Const RS_REG_TX_LOWHIGH As Short = &H2
Public Const RS_REG_TX_HIGHLOW As Short = &H3

'define Return values
Public Const RS_SUCCESS As Short = 0
''' <summary>
''' Success is 0 and every listed error is negative, so a test of ret &lt; 0 catches each of them.
''' These constants are Short while the functions return Integer or Long, and the comparison widens
''' the constant, so a result of -4 equals RS_WRITE_ERROR.
''' </summary>
Public Const RS_OTHER_ERROR As Short = -1
Public Const RS_INIT_ERROR As Short = -2
Public Const RS_CONTROL_ERROR As Short = -3
Public Const RS_WRITE_ERROR As Short = -4
Public Const RS_READ_ERROR As Short = -5
Public Const RS_INT_ERROR As Short = -6
Public Const RS_OUT_OF_RANGE As Short = -7
Public Const RS_TIMEOUT_ERROR As Short = -8

'define structures
Public Structure RS_HARDWARE_INFO
''' <summary>
''' The structures here are marshalled with the default sequential layout and natural alignment, so
''' field order and widths fix the offsets the DLL sees. In this structure TargetPower sits at
''' offset 2, Interval at 4 and Frequency at 8, and the six trailing Bytes at offsets 12 to 17 pad
''' the size to 20. Reordering or retyping a field moves every later offset.
''' </summary>
Dim DeviceMode As Byte
Dim PowerCtrl As Byte
Dim TargetPower As Short
Dim Interval As Short
Dim Frequency As Integer
Dim Sign1e As Byte
Dim Sign2e As Byte
Dim Sign3e As Byte
Dim Adjust1e As Byte
Dim Adjust2e As Byte
Dim Adjust3e As Byte
End Structure

Public Structure RS_I2C_ACKNOWLEDGE_INFO
Dim Status As Byte
Dim DeviceAddress As Short
Dim Addr10 As Byte
''' <summary>
''' WriteCycle is an 8-byte ULong, so it is aligned to offset 8 after Status, DeviceAddress and
''' Addr10 fill offsets 0 to 4, and Polling follows at offset 16.
''' </summary>
Dim WriteCycle As ULong
Dim Polling As Short
Dim REG As Byte
End Structure

Public Structure RS_I2C_MASTER_INFO
Dim DeviceAddress As Short
Dim Addr10 As Byte
Dim StopCondition As Byte
Dim Speed As Byte
Dim REG As Byte
Dim SubAdrsMode As Byte
Dim Sign As Byte
Dim Adjust As Byte
''' <summary>
''' Seven Bytes follow DeviceAddress and end at offset 8, so SubAddress is padded to offset 12 and
''' DataBytes sits at offset 16.
''' </summary>
Dim SubAddress As Integer
Dim DataBytes As Integer
''' <summary>
''' pDataBuf holds only an address, so the buffer must be unmanaged or pinned memory that stays
''' valid for the whole call. IntPtr is 4 bytes in a 32-bit process and 8 in a 64-bit one, which
''' puts this field at offset 20 or 24 and makes the structure 24 or 32 bytes.
''' </summary>
Dim pDataBuf As IntPtr
End Structure

Public Structure RS_I2C_SEND_INFO
Dim StopCondition As Byte
Dim Speed As Byte
Dim IgnoreNack As Byte
Dim REG As Byte
Dim Sign As Byte
Dim Adjust As Byte
''' <summary>
''' Six Bytes precede DataBytess, which is padded to offset 8. pDataBuf then lies at offset 12 in a
''' 32-bit process or 16 in a 64-bit one, and its buffer needs the same lifetime as in
''' RS_I2C_MASTER_INFO.
''' </summary>
Dim DataBytess As Integer
Dim pDataBuf As IntPtr
End Structure

Public Structure RS_I2C_SLAVE_INFO
Dim DeviceAddress As Short
Dim Addr10 As Byte
Dim SubAdrsSize As Byte
Dim Nack As Byte
Dim Clock As Byte
Dim Channel As Byte
Dim Ringp As Byte
Dim Ring As Byte
Dim EN As Byte
Dim ClockTime As Byte
Dim PageSize As Byte
Dim WriteCycle As Byte
''' <summary>
''' DeviceAddress and the eleven Byte settings fill offsets 0 to 12, so the six Integer address and
''' mask fields start at offset 16 and the structure is 40 bytes.
''' </summary>
Dim NackAddress As Integer
Dim NackAddressMask As Integer
Dim ClockAddress As Integer
Dim ClockAddressMask As Integer
Dim MemoryAddress As Integer
Dim MemoryAddressMask As Integer
End Structure

Public Structure RS_INTERRUPT_INFO
Dim DIONo As Byte
Dim Tx As Byte
''' <summary>
''' wTime follows two Bytes, so it lands at offset 2 with no padding and the structure is 4 bytes.
''' RS_REG_INFO below has the same shape, with Param at offset 2.
''' </summary>
Dim wTime As Short
End Structure

Public Structure RS_REG_INFO
Dim RegNo As Byte
Dim Tx As Byte
Dim Param As Short
End Structure

Public Structure RS_SPI_INFO
Dim SampTiming As Byte
Dim FB As Byte
Dim SS_A As Byte
Dim SS_Dis As Byte
''' <summary>
''' The four Byte settings fill offsets 0 to 3, putting dwSPIFreq at offset 4 in an 8-byte
''' structure.
''' </summary>
Dim dwSPIFreq As Integer
End Structure

Public Structure RS_SPI_SLAVE_INFO
Dim Channel As Byte
Dim Ring As Byte
Dim Ringp As Byte
Dim EN As Byte
Dim PageSize As Byte
Dim WriteCycle As Byte
Dim ReadCode As Byte
Dim WriteCode As Byte
Dim WriteEnabelCode As Byte
Dim WriteDisabelCode As Byte
Dim ReadStatusReg As Byte
Dim WriteStatusReg As Byte
Dim PE As Byte
Dim CE As Byte
Dim DOR As Byte
Dim QOR As Byte
Dim DFOR As Byte
Dim QFOR As Byte
Dim DPP As Byte
Dim QPP As Byte
Dim DFPP As Byte
Dim QFPP As Byte
Dim EraseValue As Byte
Dim EraseTime As Byte
Dim DummyCycle As Byte
Dim BitWidth As Byte
Dim SubAdrsSize As Byte
Dim SampTiming As Byte
Dim FB As Byte
Dim SS_A As Byte
Dim WIP As Byte
Dim WEL As Byte
Dim ST As Byte
Dim WPEN As Byte
''' <summary>
''' Thirty-four Byte fields precede MemoryAddress, so it is padded to offset 36 and
''' MemoryAddressMask follows at offset 40, for a 44-byte structure.
''' </summary>
Dim MemoryAddress As Integer
Dim MemoryAddressMask As Integer
End Structure

Public Structure RS_SPI_TRANSFER_INFO
Dim MultiIO As Byte
Dim Read As Byte
Dim SS As Byte
Dim REG As Byte
Dim Transbit As Byte
''' <summary>
''' Five Bytes precede WriteBytes, which is padded to offset 8, and ReadBytes follows at offset 12.
''' </summary>
Dim WriteBytes As Integer
Dim ReadBytes As Integer
''' <summary>
''' Both pointers are passed as raw addresses beside the WriteBytes and ReadBytes counts, so the
''' memory behind them must stay pinned or unmanaged while the call runs. They sit at offsets 16 and
''' 20 in a 32-bit process, and at 16 and 24 in a 64-bit one.
''' </summary>
Dim pWriteDataBuf As IntPtr
Dim pReadDataBuf As IntPtr
End Structure

''' <summary>
''' A ByRef Byte parameter is passed as the address of that one Byte, so a block of data can only be
''' reached through it when the argument is a Byte array element. The length arguments give the byte
''' count that goes with it.
''' </summary>
Public Declare Function RsControlTransfer Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal bRequestType As Byte, ByVal wValue As Short, ByVal wIndex As Short, ByVal DataLength As Short, ByRef pData As Byte) As Integer
Public Declare Function RsBulkTransfer Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef pSendData As Byte, ByVal SendLength As Integer, ByRef pRecvData As Byte, ByVal RecvLength As Integer) As Integer
''' <summary>
''' usb61mk2_init is the only function here without a UnitID; it takes a window handle as an
''' Integer.
''' </summary>
Public Declare Function usb61mk2_init Lib "REXUSB61MK2.dll" (ByVal hwnd As Integer) As Integer
Public Declare Function usb61mk2_start_interrupt Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte) As Integer
Public Declare Function usb61mk2_stop_interrupt Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte) As Integer
Public Declare Function usb61mk2_reset Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte) As Integer
''' <summary>
''' The four version numbers come back through ByRef Byte outputs rather than in the return value.
''' </summary>
Public Declare Function usb61mk2_get_fw_version Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef pFWMajorVer As Byte, ByRef pFWMinorVer As Byte, ByRef pFPGAMajorVer As Byte, ByRef pFPGAMinorVer As Byte) As Integer
Public Declare Function usb61mk2_led_control Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal fLedState As Integer) As Integer
Public Declare Function usb61mk2_power_control Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal fPowerState As Integer) As Integer
Public Declare Function usb61mk2_mode_change Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal fDeviceMode As Integer) As Integer
Public Declare Function usb61mk2_set_interval Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal IntervalCnt As Short) As Integer
''' <summary>
''' ByRef lets the DLL write into the caller's RS_HARDWARE_INFO, so the caller declares the
''' structure before the call and reads its fields afterward.
''' </summary>
Public Declare Function usb61mk2_get_hw_info Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef pHardwareInfo As RS_HARDWARE_INFO) As Integer
Public Declare Function usb61mk2_set_dio_mode Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal bDir As Byte, ByVal bInt As Byte, ByVal bPol As Byte, ByVal bTrg As Byte) As Integer
Public Declare Function usb61mk2_get_dio_mode Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef pDir As Byte, ByRef pInt As Byte, ByRef pPol As Byte, ByRef pTrg As Byte) As Integer
Public Declare Function usb61mk2_set_dio Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal bData As Byte) As Integer
Public Declare Function usb61mk2_get_dio Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef pData As Byte) As Integer
Public Declare Function usb61mk2_set_dio_chattering Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal wTime As Short) As Integer
Public Declare Function usb61mk2_get_dio_chattering Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef pTime As Short) As Integer
Public Declare Function usb61mk2_i2c_pullup Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal fI2cPullup As Byte) As Integer
Public Declare Function usb61mk2_i2c_bus_reset Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte) As Integer
Public Declare Function usb61mk2_i2c_set_freq Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal dwI2cFreq As Integer) As Integer
Public Declare Function usb61mk2_i2c_get_freq_ex Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef pI2cFreq As Integer, ByRef pI2cApproFreq As Integer) As Integer
Public Declare Function usb61mk2_i2c_read_master Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef I2CMasterInfo As RS_I2C_MASTER_INFO) As Integer
Public Declare Function usb61mk2_i2c_write_master Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef I2CMasterInfo As RS_I2C_MASTER_INFO) As Integer
''' <summary>
''' This function takes two separate RS_I2C_MASTER_INFO structures, each with its own pDataBuf and
''' DataBytes, so each needs its own valid buffer.
''' </summary>
Public Declare Function usb61mk2_i2c_read_master_ex Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef I2CWriteInfo As RS_I2C_MASTER_INFO, ByRef I2CReadInfo As RS_I2C_MASTER_INFO) As Integer
Public Declare Function usb61mk2_i2c_send Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef I2CSendInfo As RS_I2C_SEND_INFO) As Integer
Public Declare Function usb61mk2_i2c_reset_device Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal mode As Byte) As Integer
Public Declare Function usb61mk2_i2c_acknowledge Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef I2CAcknowledgeInfo As RS_I2C_ACKNOWLEDGE_INFO) As Integer
Public Declare Function usb61mk2_i2c_master_acknowledge Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef I2CAcknowledgeInfo As RS_I2C_ACKNOWLEDGE_INFO) As Integer
Public Declare Function usb61mk2_i2c_slave_start Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte) As Integer
Public Declare Function usb61mk2_i2c_slave_end Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte) As Integer
''' <summary>
''' Offset and DataLength are signed Short, so values above 32767 cannot be passed. With Option
''' Strict Off, an Integer such as 40000 converts implicitly and throws OverflowException before the
''' call is made.
''' </summary>
Public Declare Function usb61mk2_i2c_read_slave_data Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal Channel As Byte, ByVal Offset As Short, ByVal DataLength As Short, ByRef pData As Byte) As Integer
Public Declare Function usb61mk2_i2c_write_slave_data Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal Channel As Byte, ByVal Offset As Short, ByVal DataLength As Short, ByRef pData As Byte) As Integer
Public Declare Function usb61mk2_i2c_read_slave_config Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal Channel As Byte, ByRef I2CSlaveInfo As RS_I2C_SLAVE_INFO) As Integer
Public Declare Function usb61mk2_i2c_write_slave_config Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal Channel As Byte, ByRef I2CSlaveInfo As RS_I2C_SLAVE_INFO) As Integer
Public Declare Function usb61mk2_i2c_read_master_config Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef I2CMasterInfo As RS_I2C_MASTER_INFO) As Integer
Public Declare Function usb61mk2_i2c_write_master_config Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal fDevAdrs As Byte, ByVal fAdrs10 As Byte, ByVal fSpeed As Byte, ByRef I2CMasterInfo As RS_I2C_MASTER_INFO) As Integer
Public Declare Function usb61mk2_i2c_read_master_data Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef I2CMasterInfo As RS_I2C_MASTER_INFO) As Integer
Public Declare Function usb61mk2_i2c_write_master_data Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal fDevAdrs As Byte, ByRef I2CMasterInfo As RS_I2C_MASTER_INFO) As Integer
Public Declare Function usb61mk2_spi_read_slave_status Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef pInst0 As Byte, ByRef pReg0 As Byte, ByRef pInst1 As Byte, ByRef pReg1 As Byte) As Integer
Public Declare Function usb61mk2_spi_write_slave_status Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal Enable0 As Byte, ByVal Reg0 As Byte, ByVal Enable1 As Byte, ByVal Reg1 As Byte) As Integer
Public Declare Function usb61mk2_spi_set_freq Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef SPIInfo As RS_SPI_INFO) As Integer
Public Declare Function usb61mk2_spi_get_freq Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef SPIInfo As RS_SPI_INFO) As Integer
Public Declare Function usb61mk2_spi_get_freq_ex Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef pSpiFreq As Integer, ByRef pSpiApproFreq As Integer) As Integer
Public Declare Function usb61mk2_spi_transmit_master Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef SPITransferInfo As RS_SPI_TRANSFER_INFO) As Integer
Public Declare Function usb61mk2_spi_read_master_config Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef SPITransferInfo As RS_SPI_TRANSFER_INFO) As Integer
Public Declare Function usb61mk2_spi_write_master_config Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal fMulti As Byte, ByVal fTransbit As Byte, ByRef SPITransferInfo As RS_SPI_TRANSFER_INFO) As Integer
Public Declare Function usb61mk2_spi_transmit Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef SPITransferInfo As RS_SPI_TRANSFER_INFO) As Integer
''' <summary>
''' The fast transmit functions take two RS_SPI_TRANSFER_INFO structures plus RDSR, bit, Value and a
''' UInteger dwTime. These last four arguments are the same ones usb61mk2_wait_readstatus takes.
''' </summary>
Public Declare Function usb61mk2_spi_transmit_master_fast Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef WRENInfo As RS_SPI_TRANSFER_INFO, ByRef SPITransferInfo As RS_SPI_TRANSFER_INFO, ByVal RDSR As Byte, ByVal bit As Byte, ByVal Value As Byte, ByVal dwTime As UInteger) As Integer
Public Declare Function usb61mk2_spi_transmit_master_quad_fast Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef WRENInfo As RS_SPI_TRANSFER_INFO, ByRef SPITransferInfo As RS_SPI_TRANSFER_INFO, ByVal RDSR As Byte, ByVal bit As Byte, ByVal Value As Byte, ByVal dwTime As UInteger) As Integer
Public Declare Function usb61mk2_spi_slave_start Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte) As Integer
Public Declare Function usb61mk2_spi_slave_end Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte) As Integer
Public Declare Function usb61mk2_spi_read_slave_data Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal Channel As Byte, ByVal Offset As Short, ByVal DataLength As Short, ByRef pData As Byte) As Integer
Public Declare Function usb61mk2_spi_write_slave_data Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal Channel As Byte, ByVal Offset As Short, ByVal DataLength As Short, ByRef pData As Byte) As Integer
Public Declare Function usb61mk2_spi_read_slave_config Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal Channel As Byte, ByRef SPISlaveInfo As RS_SPI_SLAVE_INFO) As Integer
Public Declare Function usb61mk2_spi_write_slave_config Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal Channel As Byte, ByRef SPISlaveInfo As RS_SPI_SLAVE_INFO) As Integer
Public Declare Function usb61mk2_spi_get_slave_select Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef pMode As Byte, ByRef pState As Byte) As Integer
Public Declare Function usb61mk2_spi_set_slave_select Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal bMode As Byte, ByVal bState As Byte) As Integer
''' <summary>
''' set_reg and get_reg share RS_REG_INFO passed ByRef, so get_reg can write back into the same
''' structure the caller supplies.
''' </summary>
Public Declare Function usb61mk2_set_reg Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef RegInfo As RS_REG_INFO) As Integer
Public Declare Function usb61mk2_get_reg Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef RegInfo As RS_REG_INFO) As Integer
Public Declare Function usb61mk2_wait_process Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal wTime As Short) As Integer
Public Declare Function usb61mk2_wait_interrupt Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef IntInfo As RS_INTERRUPT_INFO) As Integer
Public Declare Function usb61mk2_wait_readstatus Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal RDSR As Byte, ByVal bit As Byte, ByVal Value As Byte, ByVal dwTime As UInteger) As Integer
''' <summary>
''' WaitTime is a VB Long, which is 64 bits wide, unlike the Short and Integer time arguments
''' elsewhere.
''' </summary>
Public Declare Function usb61mk2_reset_code Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal WaitTime As Long) As Integer
Public Declare Function usb61mk2_execute_code Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef pData As Byte) As Integer
Public Declare Function usb61mk2_get_reset_status Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef pStatus As Byte) As Integer
Public Declare Function usb61mk2_set_mode Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal fmode As Byte) As Integer
Public Declare Function usb61mk2_get_state_device Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef pData As Byte) As Integer
Public Declare Function usb61mk2_get_buffer_size Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef pData As Byte) As Integer
Public Declare Function usb61mk2_get_regist_value Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef pData As Byte) As Integer
Public Declare Function usb61mk2_get_state_hw Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef pData As Byte) As Integer
Public Declare Function usb61mk2_get_version_fw Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef pData As Byte) As Integer
Public Declare Function usb61mk2_get_over_tick Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByRef pData As Byte) As Integer
''' <summary>
''' Address and DataLength are Short here, while the CPU memory functions take a 32-bit Integer
''' Address. DataLength stays Short in both, with the same 32767 limit.
''' </summary>
Public Declare Function usb61mk2_read_eeprom Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal Address As Short, ByVal DataLength As Short, ByRef pData As Byte) As Integer
Public Declare Function usb61mk2_write_eeprom Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal Address As Short, ByVal DataLength As Short, ByRef pData As Byte) As Integer
Public Declare Function usb61mk2_read_cpu_memory Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal Address As Integer, ByVal DataLength As Short, ByRef pData As Byte) As Integer
Public Declare Function usb61mk2_write_cpu_memory Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal Address As Integer, ByVal DataLength As Short, ByRef pData As Byte) As Integer
Public Declare Function usb61mk2_read_pld Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal Address As Short, ByVal DataLength As Short, ByRef pData As Byte) As Integer
Public Declare Function usb61mk2_write_pld Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal Address As Short, ByVal DataLength As Short, ByRef pData As Byte) As Integer
Public Declare Function usb61mk2_get_serial Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte, ByVal DataLength As Short, ByRef pData As Byte) As Integer
''' <summary>
''' usb61mk2_lock and usb61mk2_unlock are declared to return a 64-bit Long rather than an Integer.
''' Their results still compare directly with the RS_* codes, because the Short constants widen to
''' Long.
''' </summary>
Public Declare Function usb61mk2_lock Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte) As Long
Public Declare Function usb61mk2_unlock Lib "REXUSB61MK2.dll" (ByVal UnitID As Byte) As Long

End Module
