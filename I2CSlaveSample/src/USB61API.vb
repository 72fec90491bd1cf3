''' <summary>
''' Holds shared constants and one structure for programs that drive a USB I2C/SPI adapter. The
''' constants cover bit masks for device mode, power, output voltage, general-purpose outputs and
''' I2C/SPI settings, plus status codes. Masks in a group are combined with Or and tested with And;
''' zero-valued members mean a bit is clear, so they must be checked by comparing masked bits, not
''' by And alone. Status codes are negative Short values in bands of one hundred: general errors
''' near -1, I2C from -100, SPI from -200, GPO at -300 and a general failure at -400.
''' </summary>
Module usb61api

    ''' <summary>
    ''' Four fields of 1, 1, 2 and 1 bytes; Dim inside a Structure makes each one Public.
    ''' </summary>
    Public Structure RS_HARDWARE_INFO

        Dim DeviceMode As Byte
        Dim MasterSlaveAct As Byte
        Dim Frequency As Short
        Dim OutputVolt As Byte

    End Structure

    Public Const SLAVE_RESPONSE_SIZE As Short = 255

    ''' <summary>
    ''' The 7-bit I2C address form: the 8-bit address byte 0xA0 shifted right once gives 0x50
    ''' (decimal 80), leaving out the read/write bit.
    ''' </summary>
    Public Const AT24C02B_I2C_ADDR As Short = &H50 '0xA0>>1

    '/*For AT25080A SPI EEPROM Usage */
    Public Const AT25080A_SPI_WRITE_ENABLE As Short = &H6
    ''' <summary>
    ''' Opcodes sent as the first byte of an SPI transfer.
    ''' </summary>
    Public Const AT25080A_SPI_DIR_READ As Short = &H3
    Public Const AT25080A_SPI_DIR_WRITE As Short = &H2

    '/* Miscellaneous definitions */
    Public Const MAX_EDIT_DATA_SIZE As Short = 32
    Public Const DUMMY_WRITE As Short = &H1
    Public Const SPI_OP_WRITE_LEN As Short = 1
    Public Const SPI_OP_READ_LEN As Short = 3

    '/* --- --- --- ---  Begin usbdipcfg definitions --- --- --- --- */
    Public Const DEFAULT_BUF_SIZE As Short = 255
    '/* Notification Bit Mask */
    Public Const RS_NOTIFY_CALLBACK As Short = &H0
    Public Const RS_NOTIFY_USER_MSG As Short = &H1

    '/* Hardware Bit Mask */
    Public Const RS_HARDWARE_SPI As Short = &H0
    ''' <summary>
    ''' RS_HARDWARE_I2C and RS_HARDWARE_E0 share &amp;H2, so a masked value of 2 alone cannot tell
    ''' them apart.
    ''' </summary>
    Public Const RS_HARDWARE_I2C As Short = &H2
    Public Const RS_HARDWARE_MASTER As Short = &H0
    Public Const RS_HARDWARE_SLAVE As Short = &H1
    Public Const RS_HARDWARE_E0 As Short = &H2
    Public Const RS_HARDWARE_E1 As Short = &H4

    '/* Configuration Bit Mask */
    Public Const RS_DEVMODE_SPI As Short = &H0
    ''' <summary>
    ''' Combine with Or: I2C slave is &amp;H4 Or &amp;H2 = &amp;H6; SPI master is 0, so test for it
    ''' by checking that both bits are clear.
    ''' </summary>
    Public Const RS_DEVMODE_I2C As Short = &H4
    Public Const RS_DEVMODE_MASTER As Short = &H0
    Public Const RS_DEVMODE_SLAVE As Short = &H2

    '/* Power Control Bit Mask */
    Public Const RS_PWRCTRL_OFF As Short = &H0
    Public Const RS_PWRCTRL_ON As Short = &H1

    '/* Output volt */
    Public Const RS_OUTPUT_3_3V As Short = &H2
    Public Const RS_OUTPUT_5_0V As Short = &H4
    ''' <summary>
    ''' &amp;H6 is the two valid voltage bits Or-ed together.
    ''' </summary>
    Public Const RS_OUTPUT_INVALID As Short = &H6

    '/* GPO Bit Mask */
    Public Const RS_GPO_NONE As Short = &H0
    ''' <summary>
    ''' One bit per port; ports 0 and 2 together are &amp;H1 Or &amp;H4 = &amp;H5.
    ''' </summary>
    Public Const RS_GPO_PORT0 As Short = &H1
    Public Const RS_GPO_PORT1 As Short = &H2
    Public Const RS_GPO_PORT2 As Short = &H4
    Public Const RS_GPO_PORT3 As Short = &H8

    '/* I2C Pull-up Control values */
    Public Const RS_I2C_PULLUP_DISABLE As Short = &H0
    Public Const RS_I2C_PULLUP_ENABLE As Short = &H1

    '/* I2C bus speed values */
    Public Const RS_I2C_FREQ_1MHZ As Short = &H0
    Public Const RS_I2C_FREQ_400KHZ As Short = &H1
    Public Const RS_I2C_FREQ_100KHZ As Short = &H2

    '/* I2C message flags */
    Public Const RS_I2C_FLAG_NONE As Short = &H0
    Public Const RS_I2C_FLAG_10BITADDR As Short = &H1
    Public Const RS_I2C_FLAG_STOP As Short = &H2
    Public Const RS_I2C_FLAG_1BYTE_SA As Short = &H4
    ''' <summary>
    ''' &amp;HC includes the &amp;H4 bit, so And with RS_I2C_FLAG_1BYTE_SA is nonzero for two-byte
    ''' too; compare (flags And &amp;HC) with each value instead.
    ''' </summary>
    Public Const RS_I2C_FLAG_2BYTE_SA As Short = &HC

    '/* SPI configuration flags */
    Public Const RS_SPI_PHASE_SETUP_SAMPLE As Short = &H0
    ''' <summary>
    ''' Phase is bit 0, polarity bit 1 and bit order bit 2; negative polarity with LSB first is
    ''' &amp;H2 Or &amp;H4 = &amp;H6.
    ''' </summary>
    Public Const RS_SPI_PHASE_SAMPLE_SETUP As Short = &H1
    Public Const RS_SPI_POLARITY_POSITIVE As Short = &H0
    Public Const RS_SPI_POLARITY_NEGATIVE As Short = &H2
    Public Const RS_SPI_MSB_FIRST As Short = &H0
    Public Const RS_SPI_LSB_FIRST As Short = &H4

    '/* SPI bitrate values */
    Public Const RS_SPI_FREQ_12MHZ As Short = &H2EE0
    Public Const RS_SPI_FREQ_3MHZ As Short = &HBB8
    Public Const RS_SPI_FREQ_750KHZ As Short = &H2EE
    Public Const RS_SPI_FREQ_500KHZ As Short = &H1F4
    Public Const RS_SPI_FREQ_250KHZ As Short = &HFA
    Public Const RS_SPI_FREQ_100KHZ As Short = &H64
    Public Const RS_SPI_FREQ_50KHZ As Short = &H32
    Public Const RS_SPI_FREQ_30KHZ As Short = &H1E
    Public Const RS_SPI_FREQ_10KHZ As Short = &HA
    Public Const RS_SPI_FREQ_3KHZ As Short = &H3

    '/* SPI slave select values */
    Public Const RS_SPI_SS0 As Short = &H1
    Public Const RS_SPI_SS1 As Short = &H2
    Public Const RS_SPI_SS2 As Short = &H4
    Public Const RS_SPI_SS3 As Short = &H8

    '/* Usbdip function return Value */
    Public Const RS_SUCCESS As Short = &H0
    ''' <summary>
    ''' All four success names are zero, so they compare interchangeably and any nonzero result is
    ''' an error.
    ''' </summary>
    Public Const RS_OK As Short = &H0
    Public Const RS_DEVICE_FOUND As Short = &H0
    Public Const RS_DEVICE_CONNECT As Short = &H0
    ''' <summary>
    ''' The S suffix makes each a Short literal, so &amp;HFFFF is -1 and the run goes down to
    ''' &amp;HFFF4 = -12; &amp;HFFEC then jumps to -20.
    ''' </summary>
    Public Const RS_UNABLE_TO_LOAD_LIBRALY As Short = &HFFFFS
    Public Const RS_UNABLE_TO_LOAD_DRIVER As Short = &HFFFES
    Public Const RS_UNABLE_TO_LOAD_FUNCTION As Short = &HFFFDS
    Public Const RS_INCOMPATIBLE_LIBRARY As Short = &HFFFCS
    Public Const RS_INCOMPATIBLE_DEVICE As Short = &HFFFBS
    Public Const RS_COMMUNICATION_ERROR As Short = &HFFFAS
    Public Const RS_UNABLE_TO_OPEN As Short = &HFFF9S
    Public Const RS_UNABLE_TO_CLOSE As Short = &HFFF8S
    Public Const RS_INVALID_HANDLE As Short = &HFFF7S
    Public Const RS_CONFIG_ERROR As Short = &HFFF6S
    Public Const RS_TIMEOUT As Short = &HFFF5S
    Public Const RS_OUT_OF_RANGE As Short = &HFFF4S
    Public Const RS_DEVICE_NOT_FOUND As Short = &HFFECS
    Public Const RS_DEVICE_NOT_CONNECT As Short = &HFFEBS
    Public Const RS_DEVICE_OPEN_EXIST As Short = &HFFEAS

    '/* I2C Status Codes */
    Public Const RS_I2C_NOT_AVAILABLE As Short = &HFF9CS
    Public Const RS_I2C_NOT_ENABLED As Short = &HFF9BS
    Public Const RS_I2C_READ_ERROR As Short = &HFF9AS
    Public Const RS_I2C_WRITE_ERROR As Short = &HFF99S
    Public Const RS_I2C_BAD_CONFIG As Short = &HFF98S
    Public Const RS_I2C_TIMEOUT As Short = &HFF97S
    Public Const RS_I2C_DROPPED_EXCESS_BYTE As Short = &HFF96S
    Public Const RS_I2C_BUS_ALREADY_FREE As Short = &HFF95S
    Public Const RS_I2C_WRITE_COLLISION As Short = &HFF94S
    Public Const RS_I2C_READ_OVERFLOW As Short = &HFF93S
    Public Const RS_I2C_NACK_DETECT As Short = &HFF92S
    Public Const RS_I2C_OUTRANGE As Short = &HFF91S

    '/* SPI Status Codes */
    Public Const RS_SPI_NOT_AVAILABLE As Short = &HFF38S
    Public Const RS_SPI_NOT_ENABLED As Short = &HFF37S
    Public Const RS_SPI_WRITE_ERROR As Short = &HFF36S
    Public Const RS_SPI_READ_ERROR As Short = &HFF35S
    Public Const RS_SPI_BAD_CONFIG As Short = &HFF34S
    Public Const RS_SPI_TIMEOUT As Short = &HFF33S
    Public Const RS_SPI_DROPPED_EXCESS_BYTE As Short = &HFF32S
    Public Const RS_SPI_WRITE_OVERFLOW As Short = &HFF31S
    Public Const RS_SPI_OUTRANGE As Short = &HFF30S


    '/* GPO Status Codes */
    Public Const RS_GPO_NOT_AVAILABLE As Short = &HFED4S

    ''' <summary>
    ''' &amp;HFE70 is -400, below every other code here.
    ''' </summary>
    Public Const RS_FAILURE As Short = &HFE70S

End Module
