<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EEPROMRWUty
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
  
    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EEPROMRWUty))
        Me.TARGET_ADDRESS = New System.Windows.Forms.TextBox
        Me.DATA_LENGTH = New System.Windows.Forms.TextBox
        Me.I2C_MODE = New System.Windows.Forms.RadioButton
        Me.EXECUTE = New System.Windows.Forms.Button
        Me.EEPROM_HEX = New System.Windows.Forms.Label
        Me.EEPROM = New System.Windows.Forms.Label
        Me.LENGTH = New System.Windows.Forms.Label
        Me.TARGET_HEX = New System.Windows.Forms.Label
        Me.MAX_INPUT = New System.Windows.Forms.Label
        Me.TARGET = New System.Windows.Forms.Label
        Me.READ = New System.Windows.Forms.Label
        Me.EEPROM_ADDRESS = New System.Windows.Forms.TextBox
        Me.I2C_EEPROM = New System.Windows.Forms.Label
        Me.SPI_MODE = New System.Windows.Forms.RadioButton
        Me.TARGET_DEVICE = New System.Windows.Forms.GroupBox
        Me.SPI_EEPROM = New System.Windows.Forms.Label
        Me.Setting = New System.Windows.Forms.GroupBox
        Me.cmbPower = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.DIRECTION_SETTING = New System.Windows.Forms.GroupBox
        Me.WRITE_DIR = New System.Windows.Forms.RadioButton
        Me.READ_DIR = New System.Windows.Forms.RadioButton
        Me.MODE_SETTING = New System.Windows.Forms.GroupBox
        Me.INTERVAL_TIME = New System.Windows.Forms.TextBox
        Me.UnitID = New System.Windows.Forms.TextBox
        Me.FREQ = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.WRITE_Renamed = New System.Windows.Forms.Label
        Me.WriteListView = New System.Windows.Forms.ListView
        Me.ReadListView = New System.Windows.Forms.ListView
        Me.DummyTextBox = New System.Windows.Forms.TextBox
        Me.AxREXUSB61MK2 = New AxREXUSB61MK2Lib.AxREXUSB61MK2
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.APPROFREQ = New System.Windows.Forms.TextBox
        Me.TARGET_DEVICE.SuspendLayout()
        Me.Setting.SuspendLayout()
        Me.DIRECTION_SETTING.SuspendLayout()
        Me.MODE_SETTING.SuspendLayout()
        CType(Me.AxREXUSB61MK2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TARGET_ADDRESS
        '
        Me.TARGET_ADDRESS.AcceptsReturn = True
        Me.TARGET_ADDRESS.BackColor = System.Drawing.SystemColors.Control
        Me.TARGET_ADDRESS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TARGET_ADDRESS.Enabled = False
        Me.TARGET_ADDRESS.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TARGET_ADDRESS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TARGET_ADDRESS.Location = New System.Drawing.Point(32, 262)
        Me.TARGET_ADDRESS.MaxLength = 0
        Me.TARGET_ADDRESS.Name = "TARGET_ADDRESS"
        Me.TARGET_ADDRESS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TARGET_ADDRESS.Size = New System.Drawing.Size(57, 19)
        Me.TARGET_ADDRESS.TabIndex = 6
        '
        'DATA_LENGTH
        '
        Me.DATA_LENGTH.AcceptsReturn = True
        Me.DATA_LENGTH.BackColor = System.Drawing.SystemColors.Window
        Me.DATA_LENGTH.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DATA_LENGTH.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DATA_LENGTH.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DATA_LENGTH.Location = New System.Drawing.Point(32, 358)
        Me.DATA_LENGTH.MaxLength = 0
        Me.DATA_LENGTH.Name = "DATA_LENGTH"
        Me.DATA_LENGTH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DATA_LENGTH.Size = New System.Drawing.Size(89, 19)
        Me.DATA_LENGTH.TabIndex = 8
        '
        'I2C_MODE
        '
        Me.I2C_MODE.BackColor = System.Drawing.SystemColors.Control
        Me.I2C_MODE.Cursor = System.Windows.Forms.Cursors.Default
        Me.I2C_MODE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.I2C_MODE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.I2C_MODE.Location = New System.Drawing.Point(136, 16)
        Me.I2C_MODE.Name = "I2C_MODE"
        Me.I2C_MODE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.I2C_MODE.Size = New System.Drawing.Size(89, 17)
        Me.I2C_MODE.TabIndex = 1
        Me.I2C_MODE.TabStop = True
        Me.I2C_MODE.Text = "I2C"
        Me.I2C_MODE.UseVisualStyleBackColor = False
        '
        'EXECUTE
        '
        Me.EXECUTE.BackColor = System.Drawing.SystemColors.Control
        Me.EXECUTE.Cursor = System.Windows.Forms.Cursors.Default
        Me.EXECUTE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EXECUTE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EXECUTE.Location = New System.Drawing.Point(232, 374)
        Me.EXECUTE.Name = "EXECUTE"
        Me.EXECUTE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EXECUTE.Size = New System.Drawing.Size(73, 27)
        Me.EXECUTE.TabIndex = 9
        Me.EXECUTE.Text = "実行"
        Me.EXECUTE.UseVisualStyleBackColor = False
        '
        'EEPROM_HEX
        '
        Me.EEPROM_HEX.BackColor = System.Drawing.SystemColors.Control
        Me.EEPROM_HEX.Cursor = System.Windows.Forms.Cursors.Default
        Me.EEPROM_HEX.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EEPROM_HEX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EEPROM_HEX.Location = New System.Drawing.Point(96, 310)
        Me.EEPROM_HEX.Name = "EEPROM_HEX"
        Me.EEPROM_HEX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EEPROM_HEX.Size = New System.Drawing.Size(17, 17)
        Me.EEPROM_HEX.TabIndex = 18
        Me.EEPROM_HEX.Text = "h"
        '
        'EEPROM
        '
        Me.EEPROM.BackColor = System.Drawing.SystemColors.Control
        Me.EEPROM.Cursor = System.Windows.Forms.Cursors.Default
        Me.EEPROM.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EEPROM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EEPROM.Location = New System.Drawing.Point(16, 294)
        Me.EEPROM.Name = "EEPROM"
        Me.EEPROM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EEPROM.Size = New System.Drawing.Size(225, 17)
        Me.EEPROM.TabIndex = 16
        Me.EEPROM.Text = "EEPROM アドレス (Read/Write 開始位置)"
        '
        'LENGTH
        '
        Me.LENGTH.BackColor = System.Drawing.SystemColors.Control
        Me.LENGTH.Cursor = System.Windows.Forms.Cursors.Default
        Me.LENGTH.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LENGTH.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LENGTH.Location = New System.Drawing.Point(16, 342)
        Me.LENGTH.Name = "LENGTH"
        Me.LENGTH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LENGTH.Size = New System.Drawing.Size(201, 17)
        Me.LENGTH.TabIndex = 15
        Me.LENGTH.Text = "転送長 (Read/Write サイズ)"
        '
        'TARGET_HEX
        '
        Me.TARGET_HEX.BackColor = System.Drawing.SystemColors.Control
        Me.TARGET_HEX.Cursor = System.Windows.Forms.Cursors.Default
        Me.TARGET_HEX.Enabled = False
        Me.TARGET_HEX.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TARGET_HEX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TARGET_HEX.Location = New System.Drawing.Point(96, 262)
        Me.TARGET_HEX.Name = "TARGET_HEX"
        Me.TARGET_HEX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TARGET_HEX.Size = New System.Drawing.Size(17, 17)
        Me.TARGET_HEX.TabIndex = 14
        Me.TARGET_HEX.Text = "h"
        '
        'MAX_INPUT
        '
        Me.MAX_INPUT.BackColor = System.Drawing.SystemColors.Control
        Me.MAX_INPUT.Cursor = System.Windows.Forms.Cursors.Default
        Me.MAX_INPUT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MAX_INPUT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MAX_INPUT.Location = New System.Drawing.Point(128, 358)
        Me.MAX_INPUT.Name = "MAX_INPUT"
        Me.MAX_INPUT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MAX_INPUT.Size = New System.Drawing.Size(177, 17)
        Me.MAX_INPUT.TabIndex = 3
        Me.MAX_INPUT.Text = "書き込み制限"
        '
        'TARGET
        '
        Me.TARGET.BackColor = System.Drawing.SystemColors.Control
        Me.TARGET.Cursor = System.Windows.Forms.Cursors.Default
        Me.TARGET.Enabled = False
        Me.TARGET.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TARGET.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TARGET.Location = New System.Drawing.Point(16, 246)
        Me.TARGET.Name = "TARGET"
        Me.TARGET.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TARGET.Size = New System.Drawing.Size(133, 16)
        Me.TARGET.TabIndex = 12
        Me.TARGET.Text = "I2Cターゲットアドレス"
        '
        'READ
        '
        Me.READ.BackColor = System.Drawing.SystemColors.Control
        Me.READ.Cursor = System.Windows.Forms.Cursors.Default
        Me.READ.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.READ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.READ.Location = New System.Drawing.Point(20, 334)
        Me.READ.Name = "READ"
        Me.READ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.READ.Size = New System.Drawing.Size(73, 17)
        Me.READ.TabIndex = 15
        Me.READ.Text = "Read Data"
        '
        'EEPROM_ADDRESS
        '
        Me.EEPROM_ADDRESS.AcceptsReturn = True
        Me.EEPROM_ADDRESS.BackColor = System.Drawing.SystemColors.Window
        Me.EEPROM_ADDRESS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.EEPROM_ADDRESS.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EEPROM_ADDRESS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.EEPROM_ADDRESS.Location = New System.Drawing.Point(32, 310)
        Me.EEPROM_ADDRESS.MaxLength = 0
        Me.EEPROM_ADDRESS.Name = "EEPROM_ADDRESS"
        Me.EEPROM_ADDRESS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EEPROM_ADDRESS.Size = New System.Drawing.Size(57, 19)
        Me.EEPROM_ADDRESS.TabIndex = 7
        '
        'I2C_EEPROM
        '
        Me.I2C_EEPROM.AutoSize = True
        Me.I2C_EEPROM.BackColor = System.Drawing.SystemColors.Control
        Me.I2C_EEPROM.Cursor = System.Windows.Forms.Cursors.Default
        Me.I2C_EEPROM.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.I2C_EEPROM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.I2C_EEPROM.Location = New System.Drawing.Point(160, 24)
        Me.I2C_EEPROM.Name = "I2C_EEPROM"
        Me.I2C_EEPROM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.I2C_EEPROM.Size = New System.Drawing.Size(22, 12)
        Me.I2C_EEPROM.TabIndex = 6
        Me.I2C_EEPROM.Text = "I2C"
        '
        'SPI_MODE
        '
        Me.SPI_MODE.BackColor = System.Drawing.SystemColors.Control
        Me.SPI_MODE.Cursor = System.Windows.Forms.Cursors.Default
        Me.SPI_MODE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SPI_MODE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SPI_MODE.Location = New System.Drawing.Point(16, 16)
        Me.SPI_MODE.Name = "SPI_MODE"
        Me.SPI_MODE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SPI_MODE.Size = New System.Drawing.Size(81, 19)
        Me.SPI_MODE.TabIndex = 0
        Me.SPI_MODE.TabStop = True
        Me.SPI_MODE.Text = "SPI"
        Me.SPI_MODE.UseVisualStyleBackColor = False
        '
        'TARGET_DEVICE
        '
        Me.TARGET_DEVICE.BackColor = System.Drawing.SystemColors.Control
        Me.TARGET_DEVICE.Controls.Add(Me.I2C_EEPROM)
        Me.TARGET_DEVICE.Controls.Add(Me.SPI_EEPROM)
        Me.TARGET_DEVICE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TARGET_DEVICE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TARGET_DEVICE.Location = New System.Drawing.Point(508, 426)
        Me.TARGET_DEVICE.Name = "TARGET_DEVICE"
        Me.TARGET_DEVICE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TARGET_DEVICE.Size = New System.Drawing.Size(321, 201)
        Me.TARGET_DEVICE.TabIndex = 13
        Me.TARGET_DEVICE.TabStop = False
        Me.TARGET_DEVICE.Text = "ターゲットデバイス"
        '
        'SPI_EEPROM
        '
        Me.SPI_EEPROM.AutoSize = True
        Me.SPI_EEPROM.BackColor = System.Drawing.SystemColors.Control
        Me.SPI_EEPROM.Cursor = System.Windows.Forms.Cursors.Default
        Me.SPI_EEPROM.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SPI_EEPROM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SPI_EEPROM.Location = New System.Drawing.Point(16, 24)
        Me.SPI_EEPROM.Name = "SPI_EEPROM"
        Me.SPI_EEPROM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SPI_EEPROM.Size = New System.Drawing.Size(22, 12)
        Me.SPI_EEPROM.TabIndex = 5
        Me.SPI_EEPROM.Text = "SPI"
        '
        'Setting
        '
        Me.Setting.BackColor = System.Drawing.SystemColors.Control
        Me.Setting.Controls.Add(Me.cmbPower)
        Me.Setting.Controls.Add(Me.Label6)
        Me.Setting.Controls.Add(Me.DIRECTION_SETTING)
        Me.Setting.Controls.Add(Me.MODE_SETTING)
        Me.Setting.Controls.Add(Me.EEPROM_ADDRESS)
        Me.Setting.Controls.Add(Me.INTERVAL_TIME)
        Me.Setting.Controls.Add(Me.UnitID)
        Me.Setting.Controls.Add(Me.APPROFREQ)
        Me.Setting.Controls.Add(Me.FREQ)
        Me.Setting.Controls.Add(Me.TARGET_ADDRESS)
        Me.Setting.Controls.Add(Me.DATA_LENGTH)
        Me.Setting.Controls.Add(Me.EXECUTE)
        Me.Setting.Controls.Add(Me.EEPROM_HEX)
        Me.Setting.Controls.Add(Me.EEPROM)
        Me.Setting.Controls.Add(Me.Label4)
        Me.Setting.Controls.Add(Me.LENGTH)
        Me.Setting.Controls.Add(Me.Label8)
        Me.Setting.Controls.Add(Me.Label2)
        Me.Setting.Controls.Add(Me.Label3)
        Me.Setting.Controls.Add(Me.Label5)
        Me.Setting.Controls.Add(Me.TARGET_HEX)
        Me.Setting.Controls.Add(Me.Label7)
        Me.Setting.Controls.Add(Me.Label1)
        Me.Setting.Controls.Add(Me.TARGET)
        Me.Setting.Controls.Add(Me.MAX_INPUT)
        Me.Setting.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Setting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Setting.Location = New System.Drawing.Point(508, 10)
        Me.Setting.Name = "Setting"
        Me.Setting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Setting.Size = New System.Drawing.Size(321, 410)
        Me.Setting.TabIndex = 0
        Me.Setting.TabStop = False
        Me.Setting.Text = "転送設定"
        '
        'cmbPower
        '
        Me.cmbPower.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPower.FormattingEnabled = True
        Me.cmbPower.Location = New System.Drawing.Point(162, 38)
        Me.cmbPower.Name = "cmbPower"
        Me.cmbPower.Size = New System.Drawing.Size(118, 20)
        Me.cmbPower.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(144, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(150, 12)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "電源制御(実行ボタンで反映)"
        '
        'DIRECTION_SETTING
        '
        Me.DIRECTION_SETTING.BackColor = System.Drawing.SystemColors.Control
        Me.DIRECTION_SETTING.Controls.Add(Me.WRITE_DIR)
        Me.DIRECTION_SETTING.Controls.Add(Me.READ_DIR)
        Me.DIRECTION_SETTING.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DIRECTION_SETTING.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DIRECTION_SETTING.Location = New System.Drawing.Point(18, 114)
        Me.DIRECTION_SETTING.Name = "DIRECTION_SETTING"
        Me.DIRECTION_SETTING.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DIRECTION_SETTING.Size = New System.Drawing.Size(281, 49)
        Me.DIRECTION_SETTING.TabIndex = 3
        Me.DIRECTION_SETTING.TabStop = False
        Me.DIRECTION_SETTING.Text = "転送方向 (Read/Write 選択)"
        '
        'WRITE_DIR
        '
        Me.WRITE_DIR.BackColor = System.Drawing.SystemColors.Control
        Me.WRITE_DIR.Cursor = System.Windows.Forms.Cursors.Default
        Me.WRITE_DIR.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WRITE_DIR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WRITE_DIR.Location = New System.Drawing.Point(136, 24)
        Me.WRITE_DIR.Name = "WRITE_DIR"
        Me.WRITE_DIR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WRITE_DIR.Size = New System.Drawing.Size(49, 19)
        Me.WRITE_DIR.TabIndex = 1
        Me.WRITE_DIR.TabStop = True
        Me.WRITE_DIR.Text = "Write"
        Me.WRITE_DIR.UseVisualStyleBackColor = False
        '
        'READ_DIR
        '
        Me.READ_DIR.BackColor = System.Drawing.SystemColors.Control
        Me.READ_DIR.Cursor = System.Windows.Forms.Cursors.Default
        Me.READ_DIR.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.READ_DIR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.READ_DIR.Location = New System.Drawing.Point(16, 24)
        Me.READ_DIR.Name = "READ_DIR"
        Me.READ_DIR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.READ_DIR.Size = New System.Drawing.Size(65, 17)
        Me.READ_DIR.TabIndex = 0
        Me.READ_DIR.TabStop = True
        Me.READ_DIR.Text = "Read"
        Me.READ_DIR.UseVisualStyleBackColor = False
        '
        'MODE_SETTING
        '
        Me.MODE_SETTING.BackColor = System.Drawing.SystemColors.Control
        Me.MODE_SETTING.Controls.Add(Me.I2C_MODE)
        Me.MODE_SETTING.Controls.Add(Me.SPI_MODE)
        Me.MODE_SETTING.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MODE_SETTING.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MODE_SETTING.Location = New System.Drawing.Point(18, 66)
        Me.MODE_SETTING.Name = "MODE_SETTING"
        Me.MODE_SETTING.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MODE_SETTING.Size = New System.Drawing.Size(281, 41)
        Me.MODE_SETTING.TabIndex = 2
        Me.MODE_SETTING.TabStop = False
        Me.MODE_SETTING.Text = "モード選択"
        '
        'INTERVAL_TIME
        '
        Me.INTERVAL_TIME.AcceptsReturn = True
        Me.INTERVAL_TIME.BackColor = System.Drawing.SystemColors.Window
        Me.INTERVAL_TIME.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.INTERVAL_TIME.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.INTERVAL_TIME.ForeColor = System.Drawing.SystemColors.WindowText
        Me.INTERVAL_TIME.Location = New System.Drawing.Point(31, 224)
        Me.INTERVAL_TIME.MaxLength = 0
        Me.INTERVAL_TIME.Name = "INTERVAL_TIME"
        Me.INTERVAL_TIME.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.INTERVAL_TIME.Size = New System.Drawing.Size(57, 19)
        Me.INTERVAL_TIME.TabIndex = 5
        '
        'UnitID
        '
        Me.UnitID.AcceptsReturn = True
        Me.UnitID.BackColor = System.Drawing.SystemColors.Window
        Me.UnitID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.UnitID.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UnitID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitID.Location = New System.Drawing.Point(31, 35)
        Me.UnitID.MaxLength = 0
        Me.UnitID.Name = "UnitID"
        Me.UnitID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UnitID.Size = New System.Drawing.Size(57, 19)
        Me.UnitID.TabIndex = 0
        Me.UnitID.Text = "0"
        '
        'FREQ
        '
        Me.FREQ.AcceptsReturn = True
        Me.FREQ.BackColor = System.Drawing.SystemColors.Window
        Me.FREQ.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.FREQ.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FREQ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FREQ.Location = New System.Drawing.Point(34, 186)
        Me.FREQ.MaxLength = 0
        Me.FREQ.Name = "FREQ"
        Me.FREQ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FREQ.Size = New System.Drawing.Size(57, 19)
        Me.FREQ.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(94, 224)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(29, 17)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "usec"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(98, 186)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(25, 17)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Hz"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(18, 208)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(199, 17)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "バイト周期(1バイトごとの転送間隔)"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(15, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(105, 17)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "UnitID"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(18, 170)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(105, 17)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "設定周波数"
        '
        'WRITE_Renamed
        '
        Me.WRITE_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.WRITE_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.WRITE_Renamed.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WRITE_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WRITE_Renamed.Location = New System.Drawing.Point(20, 10)
        Me.WRITE_Renamed.Name = "WRITE_Renamed"
        Me.WRITE_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WRITE_Renamed.Size = New System.Drawing.Size(113, 17)
        Me.WRITE_Renamed.TabIndex = 14
        Me.WRITE_Renamed.Text = "Write Data"
        '
        'WriteListView
        '
        Me.WriteListView.FullRowSelect = True
        Me.WriteListView.Location = New System.Drawing.Point(8, 22)
        Me.WriteListView.Name = "WriteListView"
        Me.WriteListView.Size = New System.Drawing.Size(494, 309)
        Me.WriteListView.TabIndex = 19
        Me.WriteListView.UseCompatibleStateImageBehavior = False
        Me.WriteListView.View = System.Windows.Forms.View.Details
        '
        'ReadListView
        '
        Me.ReadListView.Location = New System.Drawing.Point(8, 352)
        Me.ReadListView.Name = "ReadListView"
        Me.ReadListView.Size = New System.Drawing.Size(494, 277)
        Me.ReadListView.TabIndex = 19
        Me.ReadListView.UseCompatibleStateImageBehavior = False
        Me.ReadListView.View = System.Windows.Forms.View.Details
        '
        'DummyTextBox
        '
        Me.DummyTextBox.Location = New System.Drawing.Point(390, 331)
        Me.DummyTextBox.MaxLength = 2
        Me.DummyTextBox.Name = "DummyTextBox"
        Me.DummyTextBox.Size = New System.Drawing.Size(37, 19)
        Me.DummyTextBox.TabIndex = 20
        Me.DummyTextBox.Visible = False
        '
        'AxREXUSB61MK2
        '
        Me.AxREXUSB61MK2.Enabled = True
        Me.AxREXUSB61MK2.Location = New System.Drawing.Point(237, 333)
        Me.AxREXUSB61MK2.Name = "AxREXUSB61MK2"
        Me.AxREXUSB61MK2.OcxState = CType(resources.GetObject("AxREXUSB61MK2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxREXUSB61MK2.Size = New System.Drawing.Size(49, 16)
        Me.AxREXUSB61MK2.TabIndex = 21
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(152, 170)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(105, 17)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "動作周波数"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(232, 186)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(25, 17)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Hz"
        '
        'APPROFREQ
        '
        Me.APPROFREQ.AcceptsReturn = True
        Me.APPROFREQ.BackColor = System.Drawing.SystemColors.Window
        Me.APPROFREQ.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.APPROFREQ.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.APPROFREQ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.APPROFREQ.Location = New System.Drawing.Point(168, 186)
        Me.APPROFREQ.MaxLength = 0
        Me.APPROFREQ.Name = "APPROFREQ"
        Me.APPROFREQ.ReadOnly = True
        Me.APPROFREQ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.APPROFREQ.Size = New System.Drawing.Size(57, 19)
        Me.APPROFREQ.TabIndex = 4
        '
        'EEPROMRWUty
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(837, 638)
        Me.Controls.Add(Me.AxREXUSB61MK2)
        Me.Controls.Add(Me.DummyTextBox)
        Me.Controls.Add(Me.ReadListView)
        Me.Controls.Add(Me.WriteListView)
        Me.Controls.Add(Me.READ)
        Me.Controls.Add(Me.TARGET_DEVICE)
        Me.Controls.Add(Me.Setting)
        Me.Controls.Add(Me.WRITE_Renamed)
        Me.Name = "EEPROMRWUty"
        Me.Text = "EEPROMRWUty"
        Me.TARGET_DEVICE.ResumeLayout(False)
        Me.TARGET_DEVICE.PerformLayout()
        Me.Setting.ResumeLayout(False)
        Me.Setting.PerformLayout()
        Me.DIRECTION_SETTING.ResumeLayout(False)
        Me.MODE_SETTING.ResumeLayout(False)
        CType(Me.AxREXUSB61MK2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents TARGET_ADDRESS As System.Windows.Forms.TextBox
    Public WithEvents DATA_LENGTH As System.Windows.Forms.TextBox
    Public WithEvents I2C_MODE As System.Windows.Forms.RadioButton
    Public WithEvents EXECUTE As System.Windows.Forms.Button
    Public WithEvents EEPROM_HEX As System.Windows.Forms.Label
    Public WithEvents EEPROM As System.Windows.Forms.Label
    Public WithEvents LENGTH As System.Windows.Forms.Label
    Public WithEvents TARGET_HEX As System.Windows.Forms.Label
    Public WithEvents MAX_INPUT As System.Windows.Forms.Label
    Public WithEvents TARGET As System.Windows.Forms.Label
    Public WithEvents READ As System.Windows.Forms.Label
    Public WithEvents EEPROM_ADDRESS As System.Windows.Forms.TextBox
    Public WithEvents I2C_EEPROM As System.Windows.Forms.Label
    Public WithEvents SPI_MODE As System.Windows.Forms.RadioButton
    Public WithEvents TARGET_DEVICE As System.Windows.Forms.GroupBox
    Public WithEvents SPI_EEPROM As System.Windows.Forms.Label
    Public WithEvents Setting As System.Windows.Forms.GroupBox
    Public WithEvents DIRECTION_SETTING As System.Windows.Forms.GroupBox
    Public WithEvents WRITE_DIR As System.Windows.Forms.RadioButton
    Public WithEvents READ_DIR As System.Windows.Forms.RadioButton
    Public WithEvents MODE_SETTING As System.Windows.Forms.GroupBox
    Public WithEvents WRITE_Renamed As System.Windows.Forms.Label
    Public WithEvents INTERVAL_TIME As System.Windows.Forms.TextBox
    Public WithEvents FREQ As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents UnitID As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents WriteListView As System.Windows.Forms.ListView
    Friend WithEvents ReadListView As System.Windows.Forms.ListView
    Friend WithEvents DummyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AxREXUSB61MK2 As AxREXUSB61MK2Lib.AxREXUSB61MK2
    Friend WithEvents cmbPower As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents APPROFREQ As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
End Class
