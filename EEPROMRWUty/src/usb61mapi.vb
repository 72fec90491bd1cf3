' Declares the constants and native entry points used to drive a USB serial adapter through
' usb61mapi.dll as an SPI master or an I2C master or slave, plus a few constants for the EEPROMs
' it talks to. Every function returns an Integer status that is compared with the RS_ return
' codes, where 0 means success and each negative block belongs to one area. Every call except
' usb61m_init takes a UnitID byte that selects the adapter. Results come back through ByRef
' parameters, and each data buffer is declared as a single ByRef Byte next to a byte count. Mode,
' port, option and data-mode arguments are built by Or-ing the single-bit constants of one family.
Option Strict Off
Option Explicit On
Module usb61mapi

    'usb61mapi.h

    ' *******************************************************************
    ' * Definitions
    ' *******************************************************************

    Public Structure RS_HARDWARE_INFO
        ''' <summary>
        ''' Field order and types fix the sequential layout: DeviceMode at offset 0, MasterSlaveAct
        ''' at 1, Frequency at 2 and OutputVolt at 4, so reordering or retyping a field moves every
        ''' field after it.
        ''' </summary>
        Dim DeviceMode As Byte
        ' RS_HARDWARE_SPI or RS_HARDWARE_I2C or	RS_HARDWARE_UART or RS_HARDWARE_JTAG
        Dim MasterSlaveAct As Byte
        ' RS_HARDWARE_MASTER or	RS_HARDWARE_SLAVE
        Dim Frequency As Short
        Dim OutputVolt As Byte
    End Structure

    ' Definitions for each Device mode
    Public Const AT24C02B_I2C_ADDR As Short = &H50s           '1010000+0(Write);
    ''' <summary>
    ''' &amp;H06, &amp;H03 and &amp;H02 go out as the first byte of an SPI transfer. A 25-series
    ''' EEPROM accepts the write opcode only after a write-enable has been sent.
    ''' </summary>
    Public Const AT25080A_SPI_WRITE_ENABLE As Short = &H6s        'Enable Write
    Public Const AT25080A_SPI_DIR_READ As Short = &H3s
    Public Const AT25080A_SPI_DIR_WRITE As Short = &H2s
    ''' <summary>
    ''' Both sizes are byte counts that fit the Short ReadBytes, WriteBytes and TransmitSize
    ''' parameters declared below.
    ''' </summary>
    Public Const MAX_EDIT_DATA_SIZE As Short = 32
    ''' <summary>
    ''' A length of 1 fits a lone opcode such as write-enable. A length of 3 fits one opcode byte
    ''' followed by a two-byte address.
    ''' </summary>
    Public Const SPI_OP_WRITE_LEN As Short = 1
    Public Const SPI_OP_READ_LEN As Short = 3
    Public Const DEFAULT_BUF_SIZE As Short = 255

    ' Definitions for notify mode
    Public Const RS_NOTIFY_CALLBACK As Short = &H0s
    ''' <summary>
    ''' The notify modes are a plain selector with the values 0 and 1, not bit flags.
    ''' </summary>
    Public Const RS_NOTIFY_USER_MSG As Short = &H1s

    ' Definitions for hardware mode
    Public Const RS_HARDWARE_SPI As Short = &H0s
    ''' <summary>
    ''' These values do not line up with the device-mode set below: I2C is 2 here but 4 there, and
    ''' slave is 1 here but 2 there. RS_HARDWARE_I2C and RS_HARDWARE_E0 also share the value 2, so a
    ''' value alone cannot tell them apart.
    ''' </summary>
    Public Const RS_HARDWARE_I2C As Short = &H2s
    Public Const RS_HARDWARE_MASTER As Short = &H0s
    Public Const RS_HARDWARE_SLAVE As Short = &H1s
    Public Const RS_HARDWARE_E0 As Short = &H2s
    Public Const RS_HARDWARE_E1 As Short = &H4s

    ' Definitions for device mode
    Public Const RS_DEVMODE_SPI As Short = &H0s
    ''' <summary>
    ''' Each device-mode value is a separate bit, so RS_DEVMODE_I2C Or RS_DEVMODE_SLAVE gives
    ''' &amp;H6, while SPI master is 0 Or 0 = 0. The result fits fDeviceMode of usb61m_mode_change.
    ''' </summary>
    Public Const RS_DEVMODE_I2C As Short = &H4s
    Public Const RS_DEVMODE_MASTER As Short = &H0s
    Public Const RS_DEVMODE_SLAVE As Short = &H2s

    ' Definitions for power state
    Public Const RS_PWRCTRL_OFF As Short = 0
    ''' <summary>
    ''' These are the two values for fPowerState in usb61m_power_control.
    ''' </summary>
    Public Const RS_PWRCTRL_ON As Short = 1

    ' Definitions for Output voltolage
    Public Const RS_OUTPUT_3_3V As Short = &H2s
    ''' <summary>
    ''' 3.3 V and 5.0 V are single bits, and RS_OUTPUT_INVALID (&amp;H6) is both bits set at once.
    ''' </summary>
    Public Const RS_OUTPUT_5_0V As Short = &H4s
    Public Const RS_OUTPUT_INVALID As Short = &H6s

    'Definitions of General-Purpose Output
    Public Const RS_GPO_NONE As Short = &H0s
    ''' <summary>
    ''' Each port is one bit of fPortVal in usb61m_gpo_write. PORT0 Or PORT2 gives &amp;H5, all four
    ''' ports give &amp;HF, and RS_GPO_NONE selects none.
    ''' </summary>
    Public Const RS_GPO_PORT0 As Short = &H1s
    Public Const RS_GPO_PORT1 As Short = &H2s
    Public Const RS_GPO_PORT2 As Short = &H4s
    Public Const RS_GPO_PORT3 As Short = &H8s

    'Definitions for I2C interface
    Public Const RS_I2C_PULLUP_DISABLE As Short = &H0s
    ''' <summary>
    ''' These are the two values for fI2cPullup in usb61m_i2c_pullup.
    ''' </summary>
    Public Const RS_I2C_PULLUP_ENABLE As Short = &H1s

    ''' <summary>
    ''' These are selector codes 0 to 2 for usb61m_i2c_set_freq, not rates. usb61m_i2c_set_freq_ex
    ''' instead takes a numeric Frequency and reports the rate it applied through pActualFrequency.
    ''' </summary>
    Public Const RS_I2C_FREQ_1MHZ As Short = &H0s
    Public Const RS_I2C_FREQ_400KHZ As Short = &H1s
    Public Const RS_I2C_FREQ_100KHZ As Short = &H2s

    ''' <summary>
    ''' These flags fill bits 0 to 3 of fI2cOption as in the bit map below. For example, a 7-bit
    ''' transfer ended by a stop is &amp;H2, and a 10-bit transfer with stop and SA1 is 1 Or 2 Or 8
    ''' = &amp;HB.
    ''' </summary>
    Public Const RS_I2C_FLAG_NONE As Short = &H0s
    Public Const RS_I2C_FLAG_10BITADDR As Short = &H1s
    Public Const RS_I2C_FLAG_STOP As Short = &H2s
    ''' <summary>
    ''' SA0 and SA1 are typed Integer while the other flags are Short. Or-ing them widens the result
    ''' to Integer, which matches fI2cOption.
    ''' </summary>
    Public Const RS_I2C_FLAG_SA0 As Integer = &H4s
    Public Const RS_I2C_FLAG_SA1 As Integer = &H8s
    ' Additional I2C options for SubAddress

    Public Const RS_SPI_PHASE_SETUP_SAMPLE As Short = &H0s
    ''' <summary>
    ''' Phase, polarity and bit order take bits 0, 1 and 2 of fDataMode in usb61m_spi_set_freq, and
    ''' each zero value is the default for its bit. For example, LSB first with negative polarity
    ''' and sample-then-setup phase is 4 Or 2 Or 1 = &amp;H7.
    ''' </summary>
    Public Const RS_SPI_PHASE_SAMPLE_SETUP As Short = &H1s
    Public Const RS_SPI_POLARITY_POSITIVE As Short = &H0s
    Public Const RS_SPI_POLARITY_NEGATIVE As Short = &H2s
    Public Const RS_SPI_MSB_FIRST As Short = &H0s
    Public Const RS_SPI_LSB_FIRST As Short = &H4s
    ''' <summary>
    ''' The hex values are the named rates in kHz: &amp;H2EE0 = 12000, &amp;HBB8 = 3000 and
    ''' &amp;H2EE = 750, down to &amp;H3 = 3. All of them fit a Short and are passed as the Integer
    ''' Frequency of usb61m_spi_set_freq.
    ''' </summary>
    Public Const RS_SPI_FREQ_12MHZ As Short = &H2EE0s
    Public Const RS_SPI_FREQ_3MHZ As Short = &HBB8s
    Public Const RS_SPI_FREQ_750KHZ As Short = &H2EEs
    Public Const RS_SPI_FREQ_500KHZ As Short = &H1F4s
    Public Const RS_SPI_FREQ_250KHZ As Short = &HFAs
    Public Const RS_SPI_FREQ_100KHZ As Short = &H64s
    Public Const RS_SPI_FREQ_50KHZ As Short = &H32s
    Public Const RS_SPI_FREQ_30KHZ As Short = &H1Es
    Public Const RS_SPI_FREQ_10KHZ As Short = &HAs
    Public Const RS_SPI_FREQ_3KHZ As Short = &H3s
    ' Definitions for SS PIN with three SS select pins
    Public Const RS_SPI_SS0 As Short = &H1s
    ''' <summary>
    ''' Each select line is one bit of fSlaveSelect in usb61m_spi_transmit_master, so SS1 is &amp;H2
    ''' and SS3 is &amp;H8.
    ''' </summary>
    Public Const RS_SPI_SS1 As Short = &H2s
    Public Const RS_SPI_SS2 As Short = &H4s
    Public Const RS_SPI_SS3 As Short = &H8s

    'Return values
    Public Const RS_SUCCESS As Short = 0

    ''' <summary>
    ''' RS_SUCCESS, RS_OK, RS_DEVICE_FOUND and RS_DEVICE_CONNECT are all 0, so a zero return means
    ''' the same whichever name is used in the test.
    ''' </summary>
    Public Const RS_OK As Short = 0
    Public Const RS_DEVICE_FOUND As Short = 0
    Public Const RS_DEVICE_CONNECT As Short = 0

    ''' <summary>
    ''' General errors run from -1 to -12, device errors from -20 to -22, I2C errors from -100, SPI
    ''' errors from -200, GPO is -300 and RS_FAILURE is -400. Comparing the Integer results with
    ''' these Short constants widens without loss.
    ''' </summary>
    Public Const RS_UNABLE_TO_LOAD_LIBRALY As Short = -1
    Public Const RS_UNABLE_TO_LOAD_DRIVER As Short = -2
    Public Const RS_UNABLE_TO_LOAD_FUNCTION As Short = -3
    Public Const RS_INCOMPATIBLE_LIBRARY As Short = -4
    Public Const RS_INCOMPATIBLE_DEVICE As Short = -5
    Public Const RS_COMMUNICATION_ERROR As Short = -6
    Public Const RS_UNABLE_TO_OPEN As Short = -7
    Public Const RS_UNABLE_TO_CLOSE As Short = -8
    Public Const RS_INVALID_HANDLE As Short = -9
    Public Const RS_CONFIG_ERROR As Short = -10
    Public Const RS_TIMEOUT As Short = -11
    Public Const RS_OUT_OF_RANGE As Short = -12

    Public Const RS_DEVICE_NOT_FOUND As Short = -20
    Public Const RS_DEVICE_NOT_CONNECT As Short = -21
    Public Const RS_DEVICE_OPEN_EXIST As Short = -22

    Public Const RS_I2C_NOT_AVAILABLE As Short = -100
    Public Const RS_I2C_NOT_ENABLED As Short = -101
    Public Const RS_I2C_READ_ERROR As Short = -102
    Public Const RS_I2C_WRITE_ERROR As Short = -103
    Public Const RS_I2C_BAD_CONFIG As Short = -104
    Public Const RS_I2C_TIMEOUT As Short = -105
    Public Const RS_I2C_DROPPED_EXCESS_BYTE As Short = -106
    Public Const RS_I2C_BUS_ALREADY_FREE As Short = -107
    Public Const RS_I2C_WRITE_COLLISION As Short = -108
    Public Const RS_I2C_READ_OVERFLOW As Short = -109
    Public Const RS_I2C_NACK_DETECT As Short = -110
    Public Const RS_I2C_OUTRANGE As Short = -111

    Public Const RS_SPI_NOT_AVAILABLE As Short = -200
    Public Const RS_SPI_NOT_ENABLED As Short = -201
    Public Const RS_SPI_WRITE_ERROR As Short = -202
    Public Const RS_SPI_READ_ERROR As Short = -203
    Public Const RS_SPI_BAD_CONFIG As Short = -204
    Public Const RS_SPI_TIMEOUT As Short = -205
    Public Const RS_SPI_DROPPED_EXCESS_BYTE As Short = -206
    Public Const RS_SPI_WRITE_OVERFLOW As Short = -207

    Public Const RS_GPO_NOT_AVAILABLE As Short = -300

    Public Const RS_FAILURE As Short = -400

    ' *******************************************************************
    ' * Functions
    ' *******************************************************************

    '=============================
    '== General functions
    '=============================


    Declare Function usb61m_init Lib "usb61mapi.dll" Alias "usb61m_init" (ByRef pStatus As Integer) As Integer
    ''' <summary>
    ''' UnitID selects the adapter here, as in every declaration below, and fPowerState takes
    ''' RS_PWRCTRL_OFF or RS_PWRCTRL_ON.
    ''' </summary>
    Declare Function usb61m_power_control Lib "usb61mapi.dll" Alias "usb61m_power_control" (ByVal UnitID As Byte, ByVal fPowerState As Integer) As Integer
    Declare Function usb61m_mode_change Lib "usb61mapi.dll" Alias "usb61m_mode_change" (ByVal UnitID As Byte, ByVal fDeviceMode As Integer, ByVal i2cSlaveAddr As Short) As Integer
    Declare Function usb61m_set_interval Lib "usb61mapi.dll" Alias "usb61m_set_interval" (ByVal UnitID As Byte, ByVal IntervalCnt As Integer) As Integer
    ''' <summary>
    ''' pSerialNum and pLPT are outputs passed by reference. pSerialNum is typed as one Byte, so the
    ''' caller supplies the start of the byte storage that receives the serial number.
    ''' </summary>
    Declare Function usb61m_get_serial_number Lib "usb61mapi.dll" Alias "usb61m_get_serial_number" (ByVal UnitID As Byte, ByRef pSerialNum As Byte, ByRef pLPT As Integer) As Integer
    Declare Function usb61m_gpo_write Lib "usb61mapi.dll" Alias "usb61m_gpo_write" (ByVal UnitID As Byte, ByVal fPortVal As Integer) As Integer
    ''' <summary>
    ''' The version parts come back through the ByRef bytes, and the Integer result is only the
    ''' status.
    ''' </summary>
    Declare Function usb61m_get_fw_version Lib "usb61mapi.dll" Alias "usb61m_get_fw_version" (ByVal UnitID As Byte, ByRef pFWMajorVer As Byte, ByRef pFWMinorVer As Byte) As Integer
    Declare Function usb61m_get_dll_version Lib "usb61mapi.dll" Alias "usb61m_get_dll_version" (ByVal UnitID As Byte, ByRef pDllMajorVer As Byte, ByRef pDllMinorVer As Byte) As Integer
    ''' <summary>
    ''' The hardware information arrives through a ByRef Byte, not through an RS_HARDWARE_INFO.
    ''' </summary>
    Declare Function usb61m_get_hw_info Lib "usb61mapi.dll" Alias "usb61m_get_hw_info" (ByVal UnitID As Byte, ByRef pHardwareInfo As Byte) As Integer
    '=============================
    '== I2C Master & Slave
    '=============================
    Declare Function usb61m_i2c_pullup Lib "usb61mapi.dll" Alias "usb61m_i2c_pullup" (ByVal UnitID As Byte, ByVal fI2cPullup As Integer) As Integer
    Declare Function usb61m_i2c_bus_reset Lib "usb61mapi.dll" Alias "usb61m_i2c_bus_reset" (ByVal UnitID As Byte) As Integer
    Declare Function usb61m_i2c_set_freq Lib "usb61mapi.dll" Alias "usb61m_i2c_set_freq" (ByVal UnitID As Byte, ByVal fI2cFreq As Short) As Integer
    ' fI2cFreq ( RS_I2C_FREQ_1MHZ,	RS_I2C_FREQ_400KHZ,	RS_I2C_FREQ_100KHZ )
    Declare Function usb61m_i2c_set_freq_ex Lib "usb61mapi.dll" Alias "usb61m_i2c_set_freq_ex" (ByVal UnitID As Byte, ByVal Frequency As Integer, ByRef pActualFrequency As Integer) As Integer
    '=============================
    '== I2C Master Only
    '=============================        
    Declare Function usb61m_i2c_read_master Lib "usb61mapi.dll" Alias "usb61m_i2c_read_master" (ByVal UnitID As Byte, ByVal SlaveAddress As Short, ByVal fI2cOption As Integer, ByVal ReadBytes As Short, ByRef pReadBuf As Byte) As Integer
    'I2C Option bit definitions:
    '  7  6  5  4  3  2  1  0   
    '  x  x  x  x SA1/SA0 f2 f1 f0
    '  Where f2:f0 encode the address size and stop bit configuration:
    '      000 = 7-bit address, no stop sent
    '      001 = 10-bit address, no stop sent
    '      010 = 7-bit address, followed by stop
    '      011 = 10-bit address, followed by stop
    '      Also bit SA0/SA1 is used to setup the high address bits when using 10 bits
    '      addressing.
    Declare Function usb61m_i2c_read_master_ex Lib "usb61mapi.dll" Alias "usb61m_i2c_read_master_ex" (ByVal UnitID As Byte, ByVal SlaveAddress As Short, ByVal SubAddress As Short, ByVal fI2cOption As Integer, ByVal ReadBytes As Short, ByRef pReadBuf As Byte) As Integer
    ''' <summary>
    ''' WriteBytes bytes are sent starting at pWriteBuf. fI2cOption uses the bit layout shown above,
    ''' so &amp;H2 writes to a 7-bit address and ends with a stop.
    ''' </summary>
    Declare Function usb61m_i2c_write_master Lib "usb61mapi.dll" Alias "usb61m_i2c_write_master" (ByVal UnitID As Byte, ByVal SlaveAddress As Short, ByVal fI2cOption As Integer, ByVal WriteBytes As Short, ByRef pWriteBuf As Byte) As Integer


    'I2C Option bit definitions:
    '  7  6  5  4  3  2  1  0   
    '  x  x  x  x SA1/SA0 f2 f1 f0
    '  Where f2:f0 encode the address size and stop bit configuration:
    '      000 = 7-bit address, no stop sent
    '      001 = 10-bit address, no stop sent
    '      010 = 7-bit address, followed by stop
    '      011 = 10-bit address, followed by stop
    '      Also bit SA0/SA1 is used to setup the high address bits when using 10 bits
    '      addressing.

    '=============================
    '== I2C Slave Only
    '=============================

    Declare Function usb61m_i2c_read_slave Lib "usb61mapi.dll" Alias "usb61m_i2c_read_slave" (ByVal UnitID As Byte, ByVal nType As Short) As Integer
    ''' <summary>
    ''' ResponseBytes bytes starting at pResponseBuf are handed to the adapter as the data it
    ''' returns while acting as an I2C slave.
    ''' </summary>
    Declare Function usb61m_i2c_set_response_data Lib "usb61mapi.dll" Alias "usb61m_i2c_set_response_data" (ByVal UnitID As Byte, ByVal ResponseBytes As Short, ByRef pResponseBuf As Byte) As Integer

    '=============================
    '== SPI Master Only
    '=============================

    Declare Function usb61m_spi_set_freq Lib "usb61mapi.dll" Alias "usb61m_spi_set_freq" (ByVal UnitID As Byte, ByVal fDataMode As Integer, ByVal Frequency As Integer, ByRef pActualFrequency As Integer) As Integer
    ''' <summary>
    ''' One TransmitSize counts both directions: that many bytes leave from pSendBuf and the same
    ''' number arrive in pRecvBuf, so both buffers need at least TransmitSize bytes. After a
    ''' three-byte read header, the data starts at the fourth received byte.
    ''' </summary>
    Declare Function usb61m_spi_transmit_master Lib "usb61mapi.dll" Alias "usb61m_spi_transmit_master" (ByVal UnitID As Byte, ByVal fSlaveSelect As Short, ByVal TransmitSize As Short, ByRef pSendBuf As Byte, ByRef pRecvBuf As Byte) As Integer


End Module
