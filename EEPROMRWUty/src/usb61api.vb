' Declares the entry points of usb61api.dll together with the constants they take and return, for
' reading and writing I2C and SPI EEPROMs through a USB adapter. usb61_open yields an Integer
' handle and a status by reference. Every other function takes that handle until usb61_close.
' Return codes follow one rule: zero or positive means success, and negative values fall into
' ranges: -1 to -22 general, -100s I2C, -200s SPI, -300 GPO and -400 failure. Data buffers are
' declared ByRef As Byte, so only the address of one byte reaches the DLL, and the caller's array
' must already hold as many bytes as the count passed alongside it.
Imports System.Runtime.InteropServices
Module usb61api
    '/*#################################################################*/
    '/*# EEPROM macro definitions                                                    #*/
    '/*#################################################################*/
#Region "EEPROM macro definitions"
    Public Const AT24C02B_I2C_ADDR As Short = &H50        'default address for AT24C02B
    ''' <summary>
    ''' Instruction bytes for the AT25080A, placed first in the SPI send buffer ahead of any address
    ''' or data bytes.
    ''' </summary>
    Public Const AT25080A_SPI_WRITE_ENABLE As Short = &H6     'spi specific operation
    Public Const AT25080A_SPI_DIR_READ As Short = &H3
    Public Const AT25080A_SPI_DIR_WRITE As Short = &H2
    Public Const MAX_EDIT_DATA_SIZE As Short = 32
    ''' <summary>
    ''' A write-enable is the instruction byte alone, so 1. A read or write header of 3 is one
    ''' instruction byte followed by two address bytes.
    ''' </summary>
    Public Const SPI_OP_WRITE_LEN As Short = 1            'spi specific operation length
    Public Const SPI_OP_READ_LEN As Short = 3

    ''' <summary>
    ''' 255 fits both a Byte count and the Short ReadBytes, WriteBytes and TransmitSize parameters
    ''' below.
    ''' </summary>
    Public Const DEFAULT_BUF_SIZE As Short = 255
#End Region

    '/*#################################################################*/
    '/*# Macro definitions                                                    #*/
    '/*#################################################################*/
#Region "Macro definitions"
    ' Notify Callback Operation Code
    Public Const RS_NOTIFY_CALLBACK As Short = 0
    Public Const RS_NOTIFY_USER_MSG As Short = 1

    ' Hardware Type
    Public Const RS_HARDWARE_SPI As Short = &H0
    ''' <summary>
    ''' Zero stands for SPI and for master, so a value with neither flag set means an SPI master.
    ''' </summary>
    Public Const RS_HARDWARE_I2C As Short = &H2

    Public Const RS_HARDWARE_MASTER As Short = &H0
    Public Const RS_HARDWARE_SLAVE As Short = &H1
    Public Const RS_HARDWARE_E0 As Short = &H2
    Public Const RS_HARDWARE_E1 As Short = &H4

    ' Device mode definitions
    Public Const RS_DEVMODE_SPI As Short = &H0
    ''' <summary>
    ''' Mode bits are combined with Or into fDeviceMode for usb61_mode_change. For example, an I2C
    ''' slave is &amp;H4 Or &amp;H2 = &amp;H6, and an SPI master is 0.
    ''' </summary>
    Public Const RS_DEVMODE_I2C As Short = &H4

    Public Const RS_DEVMODE_MASTER As Short = &H0
    Public Const RS_DEVMODE_SLAVE As Short = &H2

    ' Power Control definitions
    Public Const RS_PWRCTRL_OFF As Short = &H0
    ''' <summary>
    ''' Passed as fPowerState to usb61_power_control.
    ''' </summary>
    Public Const RS_PWRCTRL_ON As Short = &H1

    ' Output Voltage definitions
    Public Const RS_OUTPUT_3_3V As Short = &H2
    Public Const RS_OUTPUT_5_0V As Short = &H4
    ''' <summary>
    ''' Both voltage bits set at once, &amp;H2 Or &amp;H4 = &amp;H6, is the combination treated as
    ''' invalid.
    ''' </summary>
    Public Const RS_OUTPUT_INVALID As Short = RS_OUTPUT_3_3V Or RS_OUTPUT_5_0V

    ' GPO Port definitions
    Public Const RS_GPO_NONE As Short = &H0
    ''' <summary>
    ''' Each port is one bit, combined into fPortVal for usb61_gpo_write. For example, PORT0 Or
    ''' PORT2 = &amp;H5 names ports 0 and 2, and RS_GPO_NONE names none.
    ''' </summary>
    Public Const RS_GPO_PORT0 As Short = &H1
    Public Const RS_GPO_PORT1 As Short = &H2
    Public Const RS_GPO_PORT2 As Short = &H4
    Public Const RS_GPO_PORT3 As Short = &H8

    ' I2C Bus definitions
    Public Const RS_I2C_PULLUP_DISABLE As Short = &H0
    Public Const RS_I2C_PULLUP_ENABLE As Short = &H1

    ''' <summary>
    ''' These are selector codes for usb61_i2c_set_freq, not frequencies. usb61_i2c_set_freq_ex
    ''' takes a numeric Frequency instead and reports the value actually used.
    ''' </summary>
    Public Const RS_I2C_FREQ_1MHZ As Short = &H0
    Public Const RS_I2C_FREQ_400KHZ As Short = &H1
    Public Const RS_I2C_FREQ_100KHZ As Short = &H2

    ''' <summary>
    ''' Option bits combined with Or into fI2cOption. SA0 and SA1 are declared Integer, matching
    ''' that Integer parameter, while the others are Short and widen without loss.
    ''' </summary>
    Public Const RS_I2C_FLAG_NONE As Short = &H0
    Public Const RS_I2C_FLAG_10BITADDR As Short = &H1
    Public Const RS_I2C_FLAG_STOP As Short = &H2
    Public Const RS_I2C_FLAG_SA0 As Integer = &H4
    Public Const RS_I2C_FLAG_SA1 As Integer = &H8

    ' SPI Bus definitions
    Public Const RS_SPI_PHASE_SETUP_SAMPLE As Short = &H0
    ''' <summary>
    ''' Phase uses bit 0, polarity bit 1 and bit order bit 2, so one value from each pair can be
    ''' Or'd into fDataMode for usb61_spi_set_freq. For example, SAMPLE_SETUP Or POLARITY_NEGATIVE
    ''' Or LSB_FIRST = &amp;H7.
    ''' </summary>
    Public Const RS_SPI_PHASE_SAMPLE_SETUP As Short = &H1

    Public Const RS_SPI_POLARITY_POSITIVE As Short = &H0
    Public Const RS_SPI_POLARITY_NEGATIVE As Short = &H2

    Public Const RS_SPI_MSB_FIRST As Short = &H0
    Public Const RS_SPI_LSB_FIRST As Short = &H4

    ''' <summary>
    ''' Values are in kHz units. The largest, 12000, stays below the Short limit of 32767, and each
    ''' widens to the Integer Frequency parameter.
    ''' </summary>
    Public Const RS_SPI_FREQ_12MHZ As Short = 12000
    Public Const RS_SPI_FREQ_3MHZ As Short = 3000
    Public Const RS_SPI_FREQ_750KHZ As Short = 750
    Public Const RS_SPI_FREQ_500KHZ As Short = 500
    Public Const RS_SPI_FREQ_250KHZ As Short = 250
    Public Const RS_SPI_FREQ_100KHZ As Short = 100
    Public Const RS_SPI_FREQ_50KHZ As Short = 50
    Public Const RS_SPI_FREQ_30KHZ As Short = 30
    Public Const RS_SPI_FREQ_10KHZ As Short = 10
    Public Const RS_SPI_FREQ_3KHZ As Short = 3

    ''' <summary>
    ''' One bit per slave-select line for fSlaveSelect.
    ''' </summary>
    Public Const RS_SPI_SS0 As Short = &H1
    Public Const RS_SPI_SS1 As Short = &H2
    Public Const RS_SPI_SS2 As Short = &H4
    Public Const RS_SPI_SS3 As Short = &H8

    ' Error code definitions
    ' 0 and positive number is considered as successful...
    Public Const RS_SUCCESS As Short = &H0
    Public Const RS_OK As Short = &H0
    Public Const RS_DEVICE_FOUND As Short = &H0
    Public Const RS_DEVICE_CONNECT As Short = &H0

    ' General library error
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

    ' I2C custom error code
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

    ' SPI custom error code
    Public Const RS_SPI_NOT_AVAILABLE As Short = -200
    Public Const RS_SPI_NOT_ENABLED As Short = -201
    Public Const RS_SPI_WRITE_ERROR As Short = -202
    Public Const RS_SPI_READ_ERROR As Short = -203
    Public Const RS_SPI_BAD_CONFIG As Short = -204
    Public Const RS_SPI_TIMEOUT As Short = -205
    Public Const RS_SPI_DROPPED_EXCESS_BYTE As Short = -206
    Public Const RS_SPI_WRITE_OVERFLOW As Short = -207

    ' GPO custom error code
    Public Const RS_GPO_NOT_AVAILABLE As Short = -300

    ' Variable code
    Public Const RS_FAILURE As Short = -400
#End Region

#Region "Library Declare"
    ''' <summary>
    ''' The returned Integer is the handle every later call needs. pStatus receives a status code
    ''' alongside it and should be checked before the handle is used.
    ''' </summary>
    Public Declare Function usb61_open Lib "usb61api.dll" (ByRef pStatus As Integer) As Integer
    Public Declare Function usb61_close Lib "usb61api.dll" (ByVal hUsb61Device As Integer) As Integer
    Public Declare Function usb61_power_control Lib "usb61api.dll" (ByVal hUsb61Device As Integer, ByVal fPowerState As Integer) As Integer

    ''' <summary>
    ''' fDeviceMode takes the RS_DEVMODE_* combinations above. i2cSlaveAddr is a Short, like
    ''' AT24C02B_I2C_ADDR.
    ''' </summary>
    Public Declare Function usb61_mode_change Lib "usb61api.dll" (ByVal hUsb61Device As Integer, ByVal fDeviceMode As Integer, ByVal i2cSlaveAddr As Short) As Integer

    Public Declare Function usb61_set_interval Lib "usb61api.dll" (ByVal hUsb61Device As Integer, ByVal IntervalCnt As Integer) As Integer

    Public Declare Function usb61_gpo_write Lib "usb61api.dll" (ByVal hUsb61Device As Integer, ByVal fPortVal As Integer) As Integer

    ''' <summary>
    ''' Major and minor numbers come back through the two ByRef Byte arguments, and the Integer
    ''' return carries the status code.
    ''' </summary>
    Public Declare Function usb61_get_fw_version Lib "usb61api.dll" (ByVal hUsb61Device As Integer, ByRef pFWMajorVer As Byte, _
           ByRef pFWMinorVer As Byte) As Integer
    Public Declare Function usb61_get_dll_version Lib "usb61api.dll" (ByVal hUsb61Device As Integer, ByRef pDllMajorVer As Byte, _
           ByRef pDllMinorVer As Byte) As Integer

    Public Declare Function usb61_get_hw_info Lib "usb61api.dll" (ByVal hUsb61Device As Integer, ByRef pHardwareInfo As Byte) As Integer

    Public Declare Function usb61_i2c_pullup Lib "usb61api.dll" (ByVal hUsb61Device As Integer, ByVal fI2cPullup As Integer) As Integer
    Public Declare Function usb61_i2c_bus_reset Lib "usb61api.dll" (ByVal hUsb61Device As Integer) As Integer
    Public Declare Function usb61_i2c_set_freq Lib "usb61api.dll" (ByVal hUsb61Device As Integer, ByVal fI2cFreq As Short) As Integer
    ''' <summary>
    ''' pActualFrequency receives the frequency the device settled on, which can differ from the
    ''' Frequency requested.
    ''' </summary>
    Public Declare Function usb61_i2c_set_freq_ex Lib "usb61api.dll" (ByVal hUsb61Device As Integer, ByVal Frequency As Integer, _
            ByRef pActualFrequency As Integer) As Integer

    ''' <summary>
    ''' ReadBytes bytes are written starting at pReadBuf, so pass the first element of an array at
    ''' least that long.
    ''' </summary>
    Public Declare Function usb61_i2c_read_master Lib "usb61api.dll" (ByVal hUsb61Device As Integer, ByVal SlaveAddress As Short, ByVal fI2cOption As Integer, ByVal ReadBytes As Short, ByRef pReadBuf As Byte) As Integer

    ''' <summary>
    ''' Takes the same arguments as usb61_i2c_read_master plus a SubAddress before fI2cOption.
    ''' </summary>
    Public Declare Function usb61_i2c_read_master_ex Lib "usb61api.dll" (ByVal hUsb61Device As Integer, ByVal SlaveAddress As Short, ByVal SubAddress As Short, ByVal fI2cOption As Integer, ByVal ReadBytes As Short, ByRef pReadBuf As Byte) As Integer

    ''' <summary>
    ''' WriteBytes bytes are taken starting at pWriteBuf. With 255 as the buffer size, a write of up
    ''' to 255 bytes fits one call.
    ''' </summary>
    Public Declare Function usb61_i2c_write_master Lib "usb61api.dll" (ByVal hUsb61Device As Integer, ByVal SlaveAddress As Short, ByVal fI2cOption As Integer, ByVal WriteBytes As Short, ByRef pWriteBuf As Byte) As Integer
    Public Declare Function usb61_i2c_read_slave Lib "usb61api.dll" (ByVal hUsb61Device As Integer, ByVal nType As Short) As Integer

    ''' <summary>
    ''' ResponseBytes bytes are taken starting at pResponseBuf.
    ''' </summary>
    Public Declare Function usb61_i2c_set_response_data Lib "usb61api.dll" (ByVal hUsb61Device As Integer, ByVal ResponseBytes As Short, _
            ByRef pResponseBuf As Byte) As Integer

    Public Declare Function usb61_spi_set_freq Lib "usb61api.dll" (ByVal hUsb61Device As Integer, ByVal fDataMode As Integer, ByVal Frequency As Integer, _
            ByRef pActualFrequency As Integer) As Integer
    ''' <summary>
    ''' One transfer sends TransmitSize bytes from pSendBuf and stores TransmitSize bytes into
    ''' pRecvBuf, so both arrays need at least that length. For a 3-byte read header plus 32 data
    ''' bytes, both must hold 35.
    ''' </summary>
    Public Declare Function usb61_spi_transmit_master Lib "usb61api.dll" (ByVal hUsb61Device As Integer, ByVal fSlaveSelect As Short, ByVal TransmitSize As Short, ByRef pSendBuf As Byte, _
           ByRef pRecvBuf As Byte) As Integer
    ''' <summary>
    ''' Takes the same arguments in the same order as usb61_spi_transmit_master, so the two can be
    ''' swapped without changing how the buffers are set up.
    ''' </summary>
    Public Declare Function usb61_spi_transmit_master_hold_ss Lib "usb61api.dll" (ByVal hUsb61Device As Integer, ByVal fSlaveSelect As Short, ByVal TransmitSize As Short, ByRef pSendBuf As Byte, _
            ByRef pRecvBuf As Byte) As Integer
#End Region

    ' Hardware Info Structure
    Public Structure RS_HARDWARE_INFO
        ''' <summary>
        ''' A VB Structure is laid out sequentially by default, so the fields sit in declaration
        ''' order, with the Short Frequency between the Byte fields.
        ''' </summary>
        Public DeviceMode As Byte
        Public MasterSlaveAct As Byte
        Public Frequency As Short
        Public OutputVolt As Byte
    End Structure
End Module
