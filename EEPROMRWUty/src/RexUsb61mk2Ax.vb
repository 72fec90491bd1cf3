''' <summary>
''' The values that EEPROMRWUty passes to the AxREXUSB61MK2 control, taken from RexUsb61mk2's
''' constants. usb61api and usb61mapi hold the older adapter's codes under some of the same names,
''' so those are qualified here.
''' </summary>
Module RexUsb61mk2Ax

'define power control: off, or on Or one voltage
Public Enum RS_TERMINAL_POWER_MODE
OFF = RexUsb61mk2.RS_PWRCTRL_OFF
P1_8V = RexUsb61mk2.RS_PWRCTRL_ON Or RexUsb61mk2.RS_PWRCTRL_1_8V
P2_5V = RexUsb61mk2.RS_PWRCTRL_ON Or RexUsb61mk2.RS_PWRCTRL_2_5V
P3_3V = RexUsb61mk2.RS_PWRCTRL_ON Or RexUsb61mk2.RS_PWRCTRL_3_3V
P5_0V = RexUsb61mk2.RS_PWRCTRL_ON Or RexUsb61mk2.RS_PWRCTRL_5_0V
End Enum

'define device mode
Public Const RS_SPI_MODE As Short = RexUsb61mk2.RS_DEVMODE_SPI
Public Const RS_I2C_MODE As Short = RexUsb61mk2.RS_DEVMODE_I2C

Public Enum RS_SPI_DIRECTION
RS_SPI_DIR_READ
RS_SPI_DIR_WRITE
End Enum

'define AT25080A opcodes
Public Enum RS_AT25080A_CMD
RS_AT25080A_CMD_READ = EEPROMRWUty.AT25080A_SPI_DIR_READ
RS_AT25080A_CMD_WRITE = EEPROMRWUty.AT25080A_SPI_DIR_WRITE
RS_AT25080A_CMD_WREN = EEPROMRWUty.AT25080A_SPI_WRITE_ENABLE
End Enum

'define RS_I2C_MASTER_INFO fields
Public Enum RS_I2C_SPEED
RS_I2C_SPEED_100K = RexUsb61mk2.RS_I2C_SPEED_FAST
End Enum

Public Enum RS_I2C_SUBADRS_MODE
RS_I2C_ONEBYTE = RexUsb61mk2.RS_I2C_SUBADRS_0
End Enum

Public Enum RS_I2C_COND
RS_I2C_NOSTOP = RexUsb61mk2.RS_I2C_STOP_OFF
RS_I2C_STOP = RexUsb61mk2.RS_I2C_STOP_ON
End Enum

Public Enum RS_I2C_ADDRESS_LENGTH
RS_I2C_ADDR7 = RexUsb61mk2.RS_I2C_ADDR_7
End Enum

Public Enum RS_I2C_SUBADRS
RS_I2C_SUB_DEFAULT = RexUsb61mk2.RS_I2C_SUBADRS_NO
End Enum

'define RS_SPI_TRANSFER_INFO fields
Public Const RS_SPI_MULTI_OFF As Short = RexUsb61mk2.RS_SPITRANSFER_MULTI_SINGLE
Public Const RS_SPI_READ_OFF As Short = RexUsb61mk2.RS_SPITRANSFER_READ_RESPONSE
Public Const RS_SPI_REG_DEFAULT As Short = RexUsb61mk2.RS_SPITRANSFER_REG_LITERAL
Public Const RS_SPI_VALUE_DEFAULT As Short = 0

Public Enum RS_SPI_SS
RS_SPI_SS1 = RexUsb61mk2.RS_SPITRANSFER_SS_OFF
End Enum

'define RS_SPI_INFO fields
Public Enum RS_SPI_SAMPTIMING
RS_SPI_SAMPTIMING2 = RexUsb61mk2.RS_SPI_MODE2
End Enum

Public Enum RS_SPI_FB_FIRST
RS_SPI_LSB_FIRST = RexUsb61mk2.RS_SPI_FB_LSB
End Enum

Public Enum RS_SPI_SS_A
RS_SPI_SS_A_LOW = RexUsb61mk2.RS_SPI_SSA_LOW
End Enum

Public Enum RS_SPI_SS_DIS
RS_SPI_SS_DIS_OFF = RexUsb61mk2.RS_SPI_SSDIS_OFF
End Enum

End Module
