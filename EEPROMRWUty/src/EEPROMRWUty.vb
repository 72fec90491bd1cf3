' Reads and writes a serial EEPROM over SPI or I2C through the AxREXUSB61MK2 control, showing the
' data as 16-byte hex rows. On load the form fills the power list, the default fields and two hex
' grids. The radio-button handlers keep fMode and fDir and switch which inputs are enabled.
' EXECUTE_Click checks the length and then sets power, bus mode, send interval and frequency, in
' that order. It then calls i2cReadProcess, i2cWriteProcess or spiTransmitProcess, which pack
' structures into unmanaged memory for the control and pass read results to DisplayReadData. The
' write grid is edited through DummyTextBox, which is placed over the clicked cell.
Imports System.Runtime.InteropServices

Partial Public Class EEPROMRWUty
    ''' <summary>
    ''' Holds the Checked value (True, stored as -1) of whichever mode button was last selected.
    ''' EXECUTE_Click compares it with each button's current Checked state, so the branch that
    ''' matches is the button checked now.
    ''' </summary>
    Dim fMode As Int16
    ''' <summary>
    ''' Holds the direction button's Checked value in the same way as fMode, and is compared with
    ''' READ_DIR.Checked and WRITE_DIR.Checked to choose the read or write path.
    ''' </summary>
    Dim fDir As Int16
    Public Const AT24C02B_I2C_ADDR As Short = &H50
    Public Const AT25080A_SPI_WRITE_ENABLE As Short = &H6
    Public Const AT25080A_SPI_DIR_READ As Short = &H3
    Public Const AT25080A_SPI_DIR_WRITE As Short = &H2
    ''' <summary>
    ''' Largest SPI write length that EXECUTE_Click accepts. The I2C write limit is derived from it
    ''' as a quarter, which is 8 bytes.
    ''' </summary>
    Public Const MAX_EDIT_DATA_SIZE As Short = 32
    Public Const SPI_OP_WRITE_LEN As Short = 1
    Public Const SPI_OP_READ_LEN As Short = 3
    Public Const DEFAULT_BUF_SIZE As Short = 255

    ''' <summary>
    ''' Hit-test result of the last click in WriteListView. DummyTextBox_TextChanged writes the
    ''' edited value back into its SubItem.
    ''' </summary>
    Public ChangeList As ListViewHitTestInfo
    ''' <summary>
    ''' Re-entrancy guard. While it is True, DummyTextBox_TextChanged returns at once, so text that
    ''' code sets while positioning or reformatting the editor is not written into the grid.
    ''' </summary>
    Public fChange As Boolean
    ''' <summary>
    ''' Last error text. Each device helper builds it from the control's nonzero return code just
    ''' before showing the message box.
    ''' </summary>
    Public MsgData As String

    ' Form Load時の初期化処理
    Private Sub EEPROMRWUty_Load(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles MyBase.Load

        ' No cell is under edit yet and the guard starts released.
        ChangeList = Nothing
        fChange = False

        ' The order of these entries matters: EXECUTE_Click maps SelectedIndex 0 to 4 onto the
        ' power modes in this same order.
        cmbPower.Items.Add("電源供給なし")
        cmbPower.Items.Add("出力電圧1.8V")
        cmbPower.Items.Add("出力電圧2.5V")
        cmbPower.Items.Add("出力電圧3.3V")
        cmbPower.Items.Add("出力電圧5.0V")
        cmbPower.SelectedIndex = 0

        ' The target is unpowered at startup whatever the list shows, until EXECUTE applies the
        ' selection.
        PowerCtrl(RS_TERMINAL_POWER_MODE.OFF)

        ' TARGET_ADDRESS and EEPROM_ADDRESS are later parsed as hex by prefixing "&H", so "50"
        ' means 0x50. DATA_LENGTH and INTERVAL_TIME are parsed as decimal with Val.
        FREQ.Text = "100000"
        INTERVAL_TIME.Text = "0"
        TARGET_ADDRESS.Text = "50"
        EEPROM_ADDRESS.Text = "0"
        DATA_LENGTH.Text = "256"

        ' SPI read is the default. fMode and fDir take the True value here so that later
        ' comparisons in EXECUTE_Click match the checked buttons.
        SPI_MODE.Checked = True
        fMode = SPI_MODE.Checked
        READ_DIR.Checked = True
        fDir = READ_DIR.Checked

        MAX_INPUT.Text = "SPIライト 最大32バイト"
        SPI_EEPROM.Text = "I2C EEPROM : " & vbCrLf _
                        & "AT24C02B    " & vbCrLf _
                        & "互換品:    " & vbCrLf _
                        & "AT24C01A     " & vbCrLf _
                        & "AT24C02     " & vbCrLf _
                        & "AT24C04     " & vbCrLf _
                        & "AT24C08A     " & vbCrLf _
                        & "AT24C16A"

        I2C_EEPROM.Text = "SPI EEPROM : " & vbCrLf _
                        & "AT25080A    " & vbCrLf _
                        & "互換品:    " & vbCrLf _
                        & "AT25160A     " & vbCrLf _
                        & "AT25320A     " & vbCrLf _
                        & "AT25640A"

        ' Every device call passes CByte(Val(UnitID.Text)) as the unit number, so this field
        ' chooses the adapter for all operations.
        UnitID.Text = "0"

        ' ListView Format設定
        Dim i As Byte
        Dim j As Byte
        Dim sColumn As String

        ' The grids use an ADDR column followed by columns 00 to 0F, so the cell in column k+1 of
        ' row r holds the byte at offset r*16+k.
        WriteListView.Columns.Add("ADDR")
        ReadListView.Columns.Add("ADDR")

        For i = 0 To 15 Step 1
            sColumn = String.Format("{0:X2}", i)
            WriteListView.Columns.Add(sColumn)
            ReadListView.Columns.Add(sColumn)
        Next i

        ' The read grid only gets its headers here; its rows are rebuilt by DisplayReadData after
        ' each read.
        ReadListView.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)

        ' Pre-fills 16 rows of 16 "00" cells (offsets 0000 to 00F0), so the write routines can
        ' read any cell by row i\16 and column i Mod 16 + 1.
        For i = 0 To 15 Step 1
            WriteListView.Items.Add(String.Format("{0:X4}", i * 16))
            For j = 0 To 15 Step 1
                WriteListView.Items(i).SubItems.Add(String.Format("{0:X2}", 0))
            Next j
        Next i

        WriteListView.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)

    End Sub

    ' Form Close時の処理
    Private Sub EEPROMRWUty_FormClosed(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Cuts target power when the form closes.
        PowerCtrl(RS_TERMINAL_POWER_MODE.OFF)

    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the button losing the check and for the one gaining it, so the
    ''' body acts only when this button became checked. In read mode the write grid is greyed and
    ''' locked.
    ''' </summary>
    Private Sub READ_DIR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles READ_DIR.CheckedChanged
        ' READ_DIRラジオボタンが選択された時の動作
        If sender.Checked Then
            fDir = READ_DIR.Checked
            DATA_LENGTH.BackColor = System.Drawing.SystemColors.Window   ' 白色
            MAX_INPUT.Visible = False
            WriteListView.Enabled = False
            WriteListView.BackColor = System.Drawing.SystemColors.Control  ' 灰色
        End If

    End Sub

    ''' <summary>
    ''' Write mode unlocks the grid and shows the per-bus byte limit. Only the colour of DATA_LENGTH
    ''' changes; it is still read as the number of bytes to write.
    ''' </summary>
    Private Sub WRITE_DIR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WRITE_DIR.CheckedChanged
        ' WRITEラジオボタンが選択された時の動作
        If sender.Checked Then
            fDir = WRITE_DIR.Checked
            DATA_LENGTH.BackColor = System.Drawing.SystemColors.Control ' 灰色
            MAX_INPUT.Visible = True
            WriteListView.Enabled = True
            WriteListView.BackColor = System.Drawing.SystemColors.Window  ' 白色
        End If
    End Sub

    ''' <summary>
    ''' SPI transfers never read TARGET_ADDRESS, so the device-address inputs are disabled and the
    ''' write limit label shows the SPI maximum.
    ''' </summary>
    Private Sub SPI_MODE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SPI_MODE.CheckedChanged
        ' SPIラジオボタンが選択された時の動作
        If sender.Checked Then
            fMode = SPI_MODE.Checked
            TARGET.Enabled = False
            TARGET_HEX.Enabled = False
            TARGET_ADDRESS.Enabled = False
            TARGET_ADDRESS.BackColor = System.Drawing.SystemColors.Control    ' 灰色
            MAX_INPUT.Text = "SPIライト 最大32バイト"
        End If

    End Sub

    ''' <summary>
    ''' I2C uses TARGET_ADDRESS as the device address in both I2C routines, so those inputs are
    ''' re-enabled.
    ''' </summary>
    Private Sub I2C_MODE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles I2C_MODE.CheckedChanged
        ' I2Cラジオボタンが選択された時の動作
        If sender.Checked Then
            fMode = I2C_MODE.Checked
            TARGET.Enabled = True
            TARGET_HEX.Enabled = True
            TARGET_ADDRESS.Enabled = True
            TARGET_ADDRESS.BackColor = System.Drawing.SystemColors.Window    ' 白色
            MAX_INPUT.Text = "I2Cライト 最大8バイト"
        End If
    End Sub

    ''' <summary>
    ''' Runs one transfer. It applies power, checks the length against the direction and bus, then
    ''' sets mode, interval and frequency, reads back the frequency, and dispatches. Any failure in
    ''' power, mode or interval ends the click after the helper's own message.
    ''' </summary>
    Private Sub EXECUTE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EXECUTE.Click

        Dim fSuccess As Boolean
        Dim nChangePowerOutPut As Integer
        Dim nFrequency As Integer
        Dim nIntervalTime As Long
        Dim nDataLength As Integer
        Dim nGetFreq As Integer
        Dim nGetApproFreq As Integer

        ' 電源制御
        ' ComboBoxで選択された内容に応じて出力電圧を切り替える
        Select Case cmbPower.SelectedIndex()

            Case 0 ' 電源供給なし
                nChangePowerOutPut = RS_TERMINAL_POWER_MODE.OFF
            Case 1 ' Vout 1.8V
                nChangePowerOutPut = RS_TERMINAL_POWER_MODE.P1_8V
            Case 2 ' Vout 2.5V
                nChangePowerOutPut = RS_TERMINAL_POWER_MODE.P2_5V
            Case 3 ' Vout 3.3V
                nChangePowerOutPut = RS_TERMINAL_POWER_MODE.P3_3V
            Case 4 ' Vout 5.0V
                nChangePowerOutPut = RS_TERMINAL_POWER_MODE.P5_0V
        End Select

        ' Power is applied before the bus is configured. If it fails, PowerCtrl has already shown
        ' the error, so the click simply ends.
        fSuccess = PowerCtrl(nChangePowerOutPut)
        If Not fSuccess Then
            Exit Sub
        End If

        ' Val stops at the first non-digit, so empty or non-numeric text gives 0, and a read or
        ' write of 0 bytes is rejected below.
        nDataLength = Val(DATA_LENGTH.Text)

        ' Same comparison scheme as fMode: fDir is matched against each direction button's current
        ' Checked value.
        If (fDir = READ_DIR.Checked) Then
            If nDataLength = 0 Then
                MsgBox("1バイト以上の値を入力してください。", , "データ転送長入力エラー")
                Exit Sub
            End If
        ElseIf (fDir = WRITE_DIR.Checked) Then
            Dim nRow As Integer
            nRow = 0
            nDataLength = Val(DATA_LENGTH.Text)
            If (nDataLength) = 0 Then
                MsgBox("データが入力されていません。", , "データ入力エラー")
                Exit Sub
            ElseIf (fMode = SPI_MODE.Checked) Then      ' 書き込み時SPIモードの場合
                ' SPI writes are capped at MAX_EDIT_DATA_SIZE per click; for example, 33 is
                ' rejected and 32 is accepted.
                If nDataLength > MAX_EDIT_DATA_SIZE Then
                    MsgBox(("AT25080A (SPI EEPROM) の仕様上、一度に32バイトを越えるデータを書き込むことはできません。"), , "データ転送長入力エラー")
                    Exit Sub
                End If
            ElseIf (fMode = I2C_MODE.Checked) Then      ' 書き込み時I2Cモードの場合
                ' The limit is 32 / 4 = 8, so a write of 9 bytes is refused and 8 bytes go
                ' through.
                If nDataLength > (MAX_EDIT_DATA_SIZE / 4) Then
                    MsgBox(("AT25080A (I2C EEPROM) の仕様上、" & vbCrLf & "一度に8バイトを越えるデータを書き込むことはできません。"), , "データ転送長入力エラー")
                    Exit Sub
                End If
            End If
        End If

        ' 動作モード
        ' ラジオボタンで選択されているモードに応じてモードを切り替える
        Select Case fMode

            ' Configuration order for SPI is mode change, interval, frequency, frequency
            ' read-back, then the transfer. spiFrequency reports its own failure by message box,
            ' and the flow continues to the read-back and transfer either way.
            Case SPI_MODE.Checked   ' SPIモードが選択された場合
                fSuccess = ChangeDevMode(RS_SPI_MODE)
                If Not fSuccess Then
                    Exit Sub
                End If

                ' 送信間隔時間設定
                nIntervalTime = CLng(Val(INTERVAL_TIME.Text))
                fSuccess = SetInterval(nIntervalTime)
                If Not fSuccess Then
                    Exit Sub
                End If

                ' SPI周波数設定
                nFrequency = Val(FREQ.Text)
                ' Besides the frequency, spiFrequency sends fixed bus settings, so every SPI
                ' transfer starts from the same configuration.
                spiFrequency(nFrequency)

                Dim nUnitID As Byte

                ' SPI動作周波数読み込み
                nUnitID = CByte(Val(UnitID.Text))
                Dim nResult As Integer
                ' Reads back the requested and the actual working frequency. On success FREQ is
                ' overwritten with the device's value, so the next click sends that figure.
                nResult = AxREXUSB61MK2.Usb61mk2SpiGetFreqEx(nUnitID, nGetFreq, nGetApproFreq)

                ' 処理成功時、設定周波数と動作周波数を表示
                If nResult = 0 Then
                    FREQ.Text = CStr(nGetFreq)
                    APPROFREQ.Text = CStr(nGetApproFreq)
                End If

                ' WRITE_DIRが選択されている場合
                If (fDir = WRITE_DIR.Checked) Then
                    ' The direction constant picks either the single read frame or the
                    ' write-enable-then-write sequence in spiTransmitProcess.
                    spiTransmitProcess(RS_SPI_DIRECTION.RS_SPI_DIR_WRITE)
                Else
                    spiTransmitProcess(RS_SPI_DIRECTION.RS_SPI_DIR_READ)
                End If

            Case I2C_MODE.Checked   ' I2Cモードが選択された場合
                fSuccess = ChangeDevMode(RS_I2C_MODE)
                If Not fSuccess Then
                    Exit Sub
                End If

                ' 送信間隔時間設定
                nIntervalTime = CLng(Val(INTERVAL_TIME.Text))
                fSuccess = SetInterval(nIntervalTime)
                If Not fSuccess Then
                    Exit Sub
                End If

                ' I2Cの場合はプルアップを設定する
                i2cPullup(RexUsb61mk2.RS_I2C_PULLUP_ENABLE)

                ' I2C周波数設定
                nFrequency = Val(FREQ.Text)
                ' Same order as SPI, with the pull-up enabled before the frequency is set.
                i2cFrequency(nFrequency)

                ' I2C動作周波数読み込み
                Dim nUnitID As Byte
                nUnitID = CByte(Val(UnitID.Text))
                Dim nResult As Integer
                ' The read-back behaves as in the SPI branch: on a 0 result both fields show the
                ' device's values.
                nResult = AxREXUSB61MK2.Usb61mk2I2cGetFreqEx(nUnitID, nGetFreq, nGetApproFreq)

                ' 処理成功時、設定周波数と動作周波数を表示
                If nResult = 0 Then
                    FREQ.Text = CStr(nGetFreq)
                    APPROFREQ.Text = CStr(nGetApproFreq)
                End If

                ' WRITE_DIRが選択されている場合
                If (fDir = WRITE_DIR.Checked) Then
                    i2cWriteProcess()
                Else
                    i2cReadProcess()
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Reads from an I2C EEPROM in one combined call. The first structure sends the word-address
    ''' bytes without a stop condition, and the second receives DATA_LENGTH bytes and ends with a
    ''' stop. It returns True only when the control returns 0 and the data has been displayed.
    ''' </summary>
    Private Function i2cReadProcess()
        Dim rValue As Object
        Dim nDeviceAddress As Byte
        Dim nEEPROMAddress As Long
        Dim nAdressLength As Short
        Dim nDataLength As Short

        Dim tDataBufInfo As New RS_I2C_MASTER_INFO
        Dim iDataBufInfoArry() As Byte
        Dim iDataBufArry() As Byte
        Dim pNativeStruct As IntPtr                 '未管理構造体を格納するためのIntPtr
        Dim nStructSize As UInt16                   ' 構造体サイズ

        ' Starts as False so that every failure path returns it unchanged.
        rValue = False

        ' Target アドレス設定
        nDeviceAddress = Val("&H" & TARGET_ADDRESS.Text)

        ' EEPROM アドレス設定
        nEEPROMAddress = Val("&H" & EEPROM_ADDRESS.Text)

        ' Read Data Length設定
        nDataLength = Val(DATA_LENGTH.Text)

        ' EEPROM Address バッファ設定
        Dim iEEPROMAddressArry() As Byte

        ' The address width comes from the text length: more than 4 characters resets the address
        ' to 0000 with 2 bytes, 3 to 4 characters give 2 bytes (high then low), and 1 to 2 give 1
        ' byte. For example, "1A5" becomes 0x01, 0xA5.
        If Len(EEPROM_ADDRESS.Text) > 4 Then
            ReDim iEEPROMAddressArry(2)
            iEEPROMAddressArry(0) = 0
            iEEPROMAddressArry(1) = 0
            ' The reset is also written back to the field, so the user sees the address that was
            ' actually used.
            EEPROM_ADDRESS.Text = "0000"
            nEEPROMAddress = 0
            nAdressLength = 2
        ElseIf Len(EEPROM_ADDRESS.Text) > 2 Then
            ReDim iEEPROMAddressArry(2)
            iEEPROMAddressArry(0) = CByte((nEEPROMAddress And &HFFFFFF00) \ &H100)
            iEEPROMAddressArry(1) = CByte(nEEPROMAddress And &HFF)
            nAdressLength = 2
        Else
            ' ReDim with bound 1 makes two elements, but only element 0 is copied because
            ' nAdressLength is 1.
            ReDim iEEPROMAddressArry(1)
            iEEPROMAddressArry(0) = CByte(nEEPROMAddress)
            nAdressLength = 1
        End If

        ' Read Data Bufferの配列定義
        ReDim iDataBufArry(nDataLength + 1)

        ' Request structure: it carries the device address and points at the address bytes, with
        ' no stop condition, so the read can follow on the bus.
        tDataBufInfo.DeviceAddress = nDeviceAddress
        tDataBufInfo.Speed = RS_I2C_SPEED.RS_I2C_SPEED_100K              ' 動作スピード 100kHz
        tDataBufInfo.SubAdrsMode = RS_I2C_SUBADRS_MODE.RS_I2C_ONEBYTE  ' 1バイト
        tDataBufInfo.StopCondition = RS_I2C_COND.RS_I2C_NOSTOP         ' Stopコンディションなし
        tDataBufInfo.Addr10 = RS_I2C_ADDRESS_LENGTH.RS_I2C_ADDR7       ' 7ビットアドレス
        tDataBufInfo.SubAddress = RS_I2C_SUBADRS.RS_I2C_SUB_DEFAULT    ' サブアドレスなし

        ' DataBytes and the unmanaged block both hold exactly the 1 or 2 address bytes.
        tDataBufInfo.DataBytes = nAdressLength
        tDataBufInfo.pDataBuf = Marshal.AllocCoTaskMem(nAdressLength)
        Marshal.Copy(iEEPROMAddressArry, 0, tDataBufInfo.pDataBuf, nAdressLength)

        ' The control takes a byte array, so the structure is marshalled into unmanaged memory and
        ' copied out byte by byte. The embedded pDataBuf pointer must stay valid until after the
        ' call, so the memory is freed only at the end.
        nStructSize = Marshal.SizeOf(tDataBufInfo)
        pNativeStruct = Marshal.AllocHGlobal(nStructSize)
        ' A bound of nStructSize gives one spare element; only the first nStructSize bytes are
        ' filled.
        ReDim iDataBufInfoArry(nStructSize)

        Marshal.StructureToPtr(tDataBufInfo, pNativeStruct, False)
        Marshal.Copy(pNativeStruct, iDataBufInfoArry, 0, nStructSize)

        ' 読み込みデータバッファ設定
        Dim tReplyDataInfo As New RS_I2C_MASTER_INFO

        Dim iReplyDataInfoArry() As Byte

        Dim pNativeReplyStruct As IntPtr               '未管理構造体を格納するためのIntPtr
        Dim nReplyStructSize As UInt16                 ' 構造体サイズ

        Dim nResult As Integer

        tReplyDataInfo.DeviceAddress = nDeviceAddress
        tReplyDataInfo.Speed = RS_I2C_SPEED.RS_I2C_SPEED_100K              ' 動作スピード 100kHz
        tReplyDataInfo.SubAdrsMode = RS_I2C_SUBADRS_MODE.RS_I2C_ONEBYTE  ' 1バイト
        tReplyDataInfo.StopCondition = RS_I2C_COND.RS_I2C_STOP           ' True = Stopコンディション有り正
        tReplyDataInfo.Addr10 = RS_I2C_ADDRESS_LENGTH.RS_I2C_ADDR7       ' 7ビットアドレス
        tReplyDataInfo.SubAddress = RS_I2C_SUBADRS.RS_I2C_SUB_DEFAULT    ' サブアドレスなし

        ' The reply structure asks for nDataLength bytes and ends with a stop condition. Its
        ' buffer is first filled from the zeroed managed array.
        tReplyDataInfo.DataBytes = nDataLength
        tReplyDataInfo.pDataBuf = Marshal.AllocCoTaskMem(nDataLength)

        Marshal.Copy(iDataBufArry, 0, tReplyDataInfo.pDataBuf, nDataLength)

        nReplyStructSize = Marshal.SizeOf(tReplyDataInfo)
        pNativeReplyStruct = Marshal.AllocHGlobal(nReplyStructSize)
        ReDim iReplyDataInfoArry(nReplyStructSize)

        Marshal.StructureToPtr(tReplyDataInfo, pNativeReplyStruct, False)
        Marshal.Copy(pNativeReplyStruct, iReplyDataInfoArry, 0, nReplyStructSize)

        ' 実処理
        nResult = AxREXUSB61MK2.Usb61mk2I2cReadMasterEx(CByte(Val(UnitID.Text)), iDataBufInfoArry, iReplyDataInfoArry)

        ' A nonzero return is an error code and is shown with the message. On 0, the read bytes
        ' are in the unmanaged reply buffer.
        If nResult <> 0 Then
            MsgData = "I2C Read Masterに失敗しました。(" & Str(nResult) & ")"
            ' REX-USB61MK2 から返されるエラーはUSB通信リターンコードと共通なので同一ファイル
            ' に定義されている。
            MsgBox(MsgData, , "usb61mk2_i2c_read_master_ex() Failure")
        Else
            ' The data is taken from the unmanaged block that tReplyDataInfo.pDataBuf points to,
            ' which is the block whose address went to the control.
            Marshal.Copy(tReplyDataInfo.pDataBuf, iDataBufArry, 0, nDataLength)
            Call DisplayReadData(nDataLength, iDataBufArry)
            rValue = True
        End If
        ' All four unmanaged blocks are released on both the success and failure paths, after the
        ' control call has finished with them.
        Marshal.FreeCoTaskMem(tDataBufInfo.pDataBuf)
        Marshal.FreeCoTaskMem(tReplyDataInfo.pDataBuf)
        Marshal.FreeHGlobal(pNativeStruct)
        Marshal.FreeHGlobal(pNativeReplyStruct)

        iDataBufArry = Nothing

        Return rValue

    End Function

    ''' <summary>
    ''' Writes to an I2C EEPROM in a single transaction whose buffer holds the word address followed
    ''' by the data from WriteListView. It returns True when the control returns 0.
    ''' </summary>
    Private Function i2cWriteProcess()
        Dim rValue As Object
        Dim nDeviceAddress As Byte
        Dim nEEPROMAddress As Long
        Dim nAdressLength As Short
        Dim nDataLength As Short
        Dim i As Integer
        Dim Index As Integer
        Dim nSubIndex As Integer

        Dim tDataBufInfo As New RS_I2C_MASTER_INFO
        Dim nResult As Integer
        Dim hWriteData As String

        rValue = False

        ' Target アドレス設定
        nDeviceAddress = Val("&H" & TARGET_ADDRESS.Text)

        ' EEPROM アドレス設定
        nEEPROMAddress = Val("&H" & EEPROM_ADDRESS.Text)

        ' Write Data Length設定
        nDataLength = Val(DATA_LENGTH.Text)

        ' EEPROM Address バッファ設定
        If Len(EEPROM_ADDRESS.Text) > 4 Then
            EEPROM_ADDRESS.Text = "0000"
            nEEPROMAddress = 0
            nAdressLength = 2
        ElseIf Len(EEPROM_ADDRESS.Text) > 2 Then
            nAdressLength = 2
        Else
            nAdressLength = 1
        End If
        ' From here on nDataLength counts address and data bytes together; for example, 8 data
        ' bytes with a 2-byte address give 10.
        nDataLength = nDataLength + nAdressLength

        ' Write Data Buffer配列定義
        Dim iDataBufInfoArry() As Byte
        ' A bound of nDataLength gives one element more than the count that is copied out below.
        ReDim iDataBufInfoArry(nDataLength)

        ' The address is split the same way as in the read path: 3 or more characters give high
        ' then low, otherwise one byte.
        If Len(EEPROM_ADDRESS.Text) > 2 Then
            iDataBufInfoArry(0) = CByte((nEEPROMAddress And &HFFFFFF00) \ &H100)
            iDataBufInfoArry(1) = CByte(nEEPROMAddress And &HFF)
        Else
            iDataBufInfoArry(0) = CByte(nEEPROMAddress)
        End If

        ' WriteDatadumpの読み込み
        For i = 0 To nDataLength - nAdressLength Step 1
            ' Maps the data offset to a grid cell; for example, i = 17 is row 1, column 2 (offset
            ' 0x11).
            Index = i \ 16
            nSubIndex = i Mod 16
            hWriteData = WriteListView.Items(Index).SubItems(nSubIndex + 1).Text
            ' The inclusive loop bound makes one pass more than the data count. That last byte
            ' lands in the spare array element and falls outside the nDataLength bytes sent.
            iDataBufInfoArry(nAdressLength + i) = Convert.ToByte(hWriteData, 16)
        Next i

        tDataBufInfo.DeviceAddress = nDeviceAddress                       ' Deviceアドレス
        tDataBufInfo.Speed = RS_I2C_SPEED.RS_I2C_SPEED_100K              ' 動作スピード 100kHz
        tDataBufInfo.SubAdrsMode = RS_I2C_SUBADRS_MODE.RS_I2C_ONEBYTE  ' 1バイト
        tDataBufInfo.StopCondition = RS_I2C_COND.RS_I2C_STOP           ' True = Stopコンディション有り正
        tDataBufInfo.Addr10 = RS_I2C_ADDRESS_LENGTH.RS_I2C_ADDR7       ' 7ビットアドレス
        tDataBufInfo.SubAddress = RS_I2C_SUBADRS.RS_I2C_SUB_DEFAULT    ' サブアドレスなし
        ' DataBytes covers the address and the data, so the address goes out first in the same
        ' transaction, which ends with a stop.
        tDataBufInfo.DataBytes = nDataLength
        tDataBufInfo.pDataBuf = Marshal.AllocCoTaskMem(nDataLength)

        Marshal.Copy(iDataBufInfoArry, 0, tDataBufInfo.pDataBuf, nDataLength)

        Dim nStructSize As UInt16              ' 構造体サイズ

        ' 未管理の構造体を格納するためのIntPtr
        Dim pNativeStruct As IntPtr

        ' 構造体をMarsharlで未管理のメモリにコピー
        nStructSize = Marshal.SizeOf(tDataBufInfo)
        pNativeStruct = Marshal.AllocHGlobal(nStructSize)
        Dim iWriteDataInfoArry() As Byte
        ReDim iWriteDataInfoArry(nStructSize)

        Marshal.StructureToPtr(tDataBufInfo, pNativeStruct, False)
        ' 未管理のメモリを管理化にコピー
        Marshal.Copy(pNativeStruct, iWriteDataInfoArry, 0, nStructSize)

        ' The serialized structure still points at pDataBuf, so that block is freed only after the
        ' call returns.
        nResult = AxREXUSB61MK2.Usb61mk2I2cWriteMaster(CByte(Val(UnitID.Text)), iWriteDataInfoArry)
        Marshal.FreeCoTaskMem(tDataBufInfo.pDataBuf)
        Marshal.FreeHGlobal(pNativeStruct)

        If nResult <> 0 Then
            MsgData = "I2C Write Masterに失敗しました。(" & Str(nResult) & ")"
            MsgBox(MsgData, , "usb61mk2_i2c_write_master() Failure")
        Else
            rValue = True
            iDataBufInfoArry = Nothing
        End If

        Return rValue
    End Function

    ''' <summary>
    ''' Builds an SPI frame of an opcode byte, 1 to 3 address bytes, then data. A read is sent as
    ''' one transfer. A write is sent as a one-byte write-enable command, followed by the write
    ''' frame only if that command succeeded. It returns True on success and also for any other
    ''' direction value.
    ''' </summary>
    Private Function spiTransmitProcess(ByVal nDirection As Integer)
        Dim rValue As Object
        Dim SPI_Address As Long
        Dim i As Integer
        Dim Index As Integer
        Dim nSubIndex As Integer
        Dim nDataLength As Short
        Dim nAdressLength As Short
        Dim hWriteData As String

        rValue = False

        ' EEPROM アドレス設定
        SPI_Address = Val("&H" & EEPROM_ADDRESS.Text)

        ' Data Length設定
        nDataLength = Val(DATA_LENGTH.Text)

        ' EEPROM Address バッファ設定
        nAdressLength = 0
        ' The address width comes from the text length: more than 4 characters gives 3 bytes, 3 to
        ' 4 gives 2, otherwise 1. For example, "0123" places 0x01 and 0x23 at indices 1 and 2.
        If EEPROM_ADDRESS.Text.Length > 4 Then
            nAdressLength = 3
        ElseIf EEPROM_ADDRESS.Text.Length > 2 Then
            nAdressLength = 2
        Else
            nAdressLength = 1
        End If

        ' Total frame length is opcode plus address plus data; for example, a 2-byte address with
        ' 16 data bytes gives 19.
        nDataLength = 1 + nAdressLength + Val(DATA_LENGTH.Text)

        ' 読み出し結果格納用バッファ

        Dim iDataBufInfoArry() As Byte
        ReDim iDataBufInfoArry(nDataLength)

        ' Write Data初期化
        Dim iWriteDataInfoArry() As Byte
        ReDim iWriteDataInfoArry(nDataLength)

        If EEPROM_ADDRESS.Text.Length > 4 Then
            ' Index 0 is reserved for the opcode, so the address bytes start at index 1, high byte
            ' first.
            iWriteDataInfoArry(1) = CByte((SPI_Address And &HFF0000) \ &H10000)
            iWriteDataInfoArry(2) = CByte((SPI_Address And &HFF00) \ &H100)
            iWriteDataInfoArry(3) = CByte(SPI_Address And &HFF)
        ElseIf EEPROM_ADDRESS.Text.Length > 2 Then
            iWriteDataInfoArry(1) = CByte((SPI_Address And &HFF00) \ &H100)
            iWriteDataInfoArry(2) = CByte(SPI_Address And &HFF)
        Else
            iWriteDataInfoArry(1) = CByte(SPI_Address And &HFF)
        End If

        ' Spiの場合の動作

        ' SPIの動作
        If nDirection = RS_SPI_DIRECTION.RS_SPI_DIR_READ Then

            ' Read Opcode設定
            iWriteDataInfoArry(0) = RS_AT25080A_CMD.RS_AT25080A_CMD_READ

            ' READデータ設定設定
            Dim tDataRequestInfo As New RS_SPI_TRANSFER_INFO
            ' In the read frame only the opcode and address are written (WriteBytes). ReadBytes
            ' asks the control to clock in DATA_LENGTH bytes after them.
            Dim nDataRequestStructSize As UInt16
            Dim iDataRequestArry() As Byte
            Dim pNativeDataRequestStruct As IntPtr                 '非管理構造体を格納するためのIntPtr

            ' データ長設定（Address Length + Send Data Length + Receive Data Length）

            tDataRequestInfo.MultiIO = RS_SPI_MULTI_OFF        ' MultiIO
            tDataRequestInfo.Read = RS_SPI_READ_OFF            ' Read
            tDataRequestInfo.SS = RS_SPI_SS.RS_SPI_SS1         ' Slave Select Address
            tDataRequestInfo.REG = RS_SPI_REG_DEFAULT          ' Register
            tDataRequestInfo.Transbit = RS_SPI_VALUE_DEFAULT   ' Transfer Byte
            tDataRequestInfo.WriteBytes = 1 + nAdressLength          ' Write Address Length
            tDataRequestInfo.ReadBytes = Val(DATA_LENGTH.Text)       ' Read Data Length
            tDataRequestInfo.pWriteDataBuf = Marshal.AllocCoTaskMem(1 + nAdressLength)
            ' The read block is sized to the whole frame length, which is larger than ReadBytes,
            ' so the copy of DATA_LENGTH bytes below stays inside it.
            tDataRequestInfo.pReadDataBuf = Marshal.AllocCoTaskMem(nDataLength)

            Marshal.Copy(iWriteDataInfoArry, 0, tDataRequestInfo.pWriteDataBuf, 1 + nAdressLength)

            nDataRequestStructSize = Marshal.SizeOf(tDataRequestInfo)
            pNativeDataRequestStruct = Marshal.AllocHGlobal(nDataRequestStructSize)
            ReDim iDataRequestArry(nDataRequestStructSize)

            Marshal.StructureToPtr(tDataRequestInfo, pNativeDataRequestStruct, False)
            Marshal.Copy(pNativeDataRequestStruct, iDataRequestArry, 0, nDataRequestStructSize)

            Dim nResult As Object
            ' The write buffer and serialized structure are freed right after the call. The read
            ' buffer is kept until its data has been copied or the failure path has run.
            nResult = AxREXUSB61MK2.Usb61mk2SpiTransmitMaster(CByte(Val(UnitID.Text)), iDataRequestArry)
            Marshal.FreeCoTaskMem(tDataRequestInfo.pWriteDataBuf)
            Marshal.FreeHGlobal(pNativeDataRequestStruct)

            If nResult <> 0 Then
                MsgData = "SPI Transmit Master に失敗しました。(" & Str(nResult) & ")"
                MsgBox(MsgData, , "usb61mk2_spi_transmit_master() Failure")
                Marshal.FreeCoTaskMem(tDataRequestInfo.pReadDataBuf)
                Return rValue
            Else
                ' Only DATA_LENGTH bytes are taken, starting at offset 0 of the read buffer, and
                ' these are what the hex grid shows.
                Marshal.Copy(tDataRequestInfo.pReadDataBuf, iDataBufInfoArry, 0, Val(DATA_LENGTH.Text))
                Marshal.FreeCoTaskMem(tDataRequestInfo.pReadDataBuf)
                Call DisplayReadData(Val(DATA_LENGTH.Text), iDataBufInfoArry)
            End If

        ElseIf nDirection = RS_SPI_DIRECTION.RS_SPI_DIR_WRITE Then

            ' Write Enabled送信

            ' Write Enabled Opcode設定
            iWriteDataInfoArry(0) = RS_AT25080A_CMD.RS_AT25080A_CMD_WREN

            ' Write Enabled設定
            Dim tDataRequestInfo As New RS_SPI_TRANSFER_INFO
            ' The write-enable transfer sends just the opcode byte in element 0, with a one-byte
            ' read buffer allocated.
            Dim nDataRequestStructSize As UInt16
            Dim iDataRequestArry() As Byte
            Dim pNativeDataRequestStruct As IntPtr                 '非管理構造体を格納するためのIntPtr

            tDataRequestInfo.MultiIO = RS_SPI_MULTI_OFF            ' MultiIO
            tDataRequestInfo.Read = RS_SPI_READ_OFF                ' Read
            tDataRequestInfo.SS = RS_SPI_SS.RS_SPI_SS1             ' Slave Select Address
            tDataRequestInfo.REG = RS_SPI_REG_DEFAULT              ' Register
            tDataRequestInfo.Transbit = RS_SPI_VALUE_DEFAULT       ' Transfer Byte
            tDataRequestInfo.WriteBytes = 1                        ' Write Data Length
            tDataRequestInfo.ReadBytes = RS_SPI_VALUE_DEFAULT      ' Read Data Length
            tDataRequestInfo.pWriteDataBuf = Marshal.AllocCoTaskMem(1)
            tDataRequestInfo.pReadDataBuf = Marshal.AllocCoTaskMem(1)

            Marshal.Copy(iWriteDataInfoArry, 0, tDataRequestInfo.pWriteDataBuf, 1)

            nDataRequestStructSize = Marshal.SizeOf(tDataRequestInfo)
            pNativeDataRequestStruct = Marshal.AllocHGlobal(nDataRequestStructSize)
            ReDim iDataRequestArry(nDataRequestStructSize)

            Marshal.StructureToPtr(tDataRequestInfo, pNativeDataRequestStruct, False)
            Marshal.Copy(pNativeDataRequestStruct, iDataRequestArry, 0, nDataRequestStructSize)

            Dim nResult As Object
            nResult = AxREXUSB61MK2.Usb61mk2SpiTransmitMaster(CByte(Val(UnitID.Text)), iDataRequestArry)
            Marshal.FreeCoTaskMem(tDataRequestInfo.pWriteDataBuf)
            Marshal.FreeCoTaskMem(tDataRequestInfo.pReadDataBuf)
            Marshal.FreeHGlobal(pNativeDataRequestStruct)

            ' If write enable fails, the data frame is never sent and the method returns False.
            If nResult <> 0 Then
                MsgData = "SPI Transmit Master に失敗しました。(" & Str(nResult) & ")"
                MsgBox(MsgData, , "usb61mk2_spi_transmit_master() Failure")
                Return rValue
            Else

                ' Write Data送信
                nDataLength = 1 + nAdressLength + Val(DATA_LENGTH.Text)

                ' Write Opcode設定
                iWriteDataInfoArry(0) = RS_AT25080A_CMD.RS_AT25080A_CMD_WRITE

                ' WriteDatadumpの読み込み
                For i = 0 To nDataLength - (1 + nAdressLength) Step 1
                    ' Same cell mapping as the I2C write; the inclusive bound again puts one extra
                    ' byte in the spare element beyond the frame that is sent.
                    Index = i \ 16
                    nSubIndex = i Mod 16
                    hWriteData = WriteListView.Items(Index).SubItems(nSubIndex + 1).Text
                    iWriteDataInfoArry(1 + nAdressLength + i) = Convert.ToByte(hWriteData, 16)
                Next i

                tDataRequestInfo.MultiIO = RS_SPI_MULTI_OFF        ' MultiIO
                tDataRequestInfo.Read = RS_SPI_READ_OFF            ' Read
                tDataRequestInfo.SS = RS_SPI_SS.RS_SPI_SS1         ' Slave Select Address
                tDataRequestInfo.REG = RS_SPI_REG_DEFAULT          ' Register
                tDataRequestInfo.Transbit = RS_SPI_VALUE_DEFAULT   ' Transfer Byte
                ' The whole frame, made of opcode, address and data, is written in one transfer.
                tDataRequestInfo.WriteBytes = nDataLength         ' Write Data Length
                tDataRequestInfo.ReadBytes = RS_SPI_VALUE_DEFAULT  ' Read Data Length

                ' The structure is reused with fresh unmanaged blocks, because the write-enable
                ' blocks were already freed.
                tDataRequestInfo.pWriteDataBuf = Marshal.AllocCoTaskMem(nDataLength)
                tDataRequestInfo.pReadDataBuf = Marshal.AllocCoTaskMem(nDataLength)

                Marshal.Copy(iWriteDataInfoArry, 0, tDataRequestInfo.pWriteDataBuf, nDataLength)

                ' データ送信用構造体の再定義
                nDataRequestStructSize = Marshal.SizeOf(tDataRequestInfo)
                pNativeDataRequestStruct = Marshal.AllocHGlobal(nDataRequestStructSize)
                ReDim iDataRequestArry(nDataRequestStructSize)

                Marshal.StructureToPtr(tDataRequestInfo, pNativeDataRequestStruct, False)
                Marshal.Copy(pNativeDataRequestStruct, iDataRequestArry, 0, nDataRequestStructSize)

                Dim nResult2 As Object
                nResult2 = AxREXUSB61MK2.Usb61mk2SpiTransmitMaster(CByte(Val(UnitID.Text)), iDataRequestArry)
                Marshal.FreeCoTaskMem(tDataRequestInfo.pWriteDataBuf)
                Marshal.FreeCoTaskMem(tDataRequestInfo.pReadDataBuf)
                Marshal.FreeHGlobal(pNativeDataRequestStruct)

                If nResult2 <> 0 Then
                    MsgData = "SPI Transmit Master に失敗しました。(" & Str(nResult2) & ")"
                    MsgBox(MsgData, , "usb61mk2_spi_transmit_master() Failure")
                    Return rValue
                End If
            End If

        End If
        ' Reached after a successful read, after a successful write, or when nDirection matched
        ' neither branch.
        rValue = True
        Return rValue

    End Function

    ''' <summary>
    ''' Rebuilds ReadListView as a hex dump with 16 bytes per row, labelled by 4-digit offset. It
    ''' reads pReadBuf from index 0 up to DataLength - 1.
    ''' </summary>
    Private Function DisplayReadData(ByVal DataLength As Short, ByRef pReadBuf() As Byte)
        Dim rValue As Object
        Dim nRowIndex As Short
        Dim nIndex As Byte
        Dim nFullRows As Short
        Dim nRemainder As Short
        Dim nADDRESS As Short

        nFullRows = 0
        ' Full rows are DataLength \ 16; for example, 40 bytes give 2 full rows and a remainder of
        ' 8.
        If DataLength > 15 Then
            nFullRows = DataLength \ 16
        End If
        nRemainder = DataLength Mod 16

        ReadListView.Items.Clear()
        nRowIndex = 0
        nADDRESS = 0
        If nFullRows > 0 Then
            For nRowIndex = 0 To nFullRows - 1 Step 1
                ReadListView.Items.Add(String.Format("{0:X4}", nADDRESS))
                For nIndex = 0 To 15 Step 1
                    ' The byte at offset nADDRESS + nIndex goes into column nIndex + 1, under the
                    ' matching 00 to 0F header.
                    ReadListView.Items(nRowIndex).SubItems.Add(String.Format("{0:X2}", pReadBuf(nADDRESS + nIndex)))
                Next nIndex
                nADDRESS = nADDRESS + 16
            Next nRowIndex
        End If

        ' This offset row is always added. With 32 bytes, row 0020 appears with no data. nRowIndex
        ' equals nFullRows here, the index of the new row.
        ReadListView.Items.Add(String.Format("{0:X4}", nADDRESS))
        ' For 40 bytes, row 0020 receives the remaining 8 cells; any columns after them stay
        ' empty.
        If nRemainder <> 0 Then
            For nIndex = 0 To nRemainder - 1 Step 1
                ReadListView.Items(nRowIndex).SubItems.Add(String.Format("{0:X2}", pReadBuf(nADDRESS + nIndex)))
            Next nIndex
        End If
        ReadListView.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
        rValue = True
        Return rValue
    End Function

    ''' <summary>
    ''' Switches target power with fPwrSt. It returns True when the control returns 0, and otherwise
    ''' shows the code and returns False, which the callers check to stop.
    ''' </summary>
    Private Function PowerCtrl(ByVal fPwrSt As Integer)
        Dim rValue As Object
        rValue = False
        Dim nResult As Integer
        nResult = AxREXUSB61MK2.Usb61mk2PowerControl(CByte(Val(UnitID.Text)), fPwrSt)

        If nResult <> 0 Then
            MsgData = "ターゲットの電源制御に失敗しました。(" & Str(nResult) & ")"
            MsgBox(MsgData, , "usb61mk2_power_control() Failure")
        Else
            rValue = True
        End If
        Return rValue
    End Function

    ''' <summary>
    ''' Switches the adapter between the SPI and I2C modes, using the same return and message
    ''' convention as PowerCtrl.
    ''' </summary>
    Private Function ChangeDevMode(ByVal fDevMode As Integer)
        Dim rValue As Object
        rValue = False

        Dim nResult As Integer
        nResult = AxREXUSB61MK2.Usb61mk2ModeChange(CByte(Val(UnitID.Text)), fDevMode)

        If nResult <> 0 Then
            MsgData = "動作モードの変更に失敗しました。(" & Str(nResult) & ")"
            MsgBox(MsgData, , "usb61mk2_mode_change() Failure")
        Else
            rValue = True
        End If
        Return rValue
    End Function

    ''' <summary>
    ''' Sets the I2C pull-up state. EXECUTE_Click does not check the result, so a failure only shows
    ''' the message.
    ''' </summary>
    Private Function i2cPullup(ByVal fPullup As Integer)
        Dim rValue As Object
        rValue = False

        Dim nResult As Integer
        nResult = AxREXUSB61MK2.Usb61mk2I2cPullup(CByte(Val(UnitID.Text)), fPullup)

        If nResult <> 0 Then
            MsgData = "プルアップ設定に失敗しました。(" & Str(nResult) & ")"
            MsgBox(MsgData, , "usb61mk2_i2c_pullup() Failure")
        Else
            rValue = True
        End If
        Return rValue
    End Function

    ''' <summary>
    ''' Sets the I2C bus frequency from FREQ. The actual value is read back separately in
    ''' EXECUTE_Click.
    ''' </summary>
    Private Function i2cFrequency(ByVal i2cFreq As Integer)
        Dim rValue As Object
        rValue = False

        Dim nResult As Integer
        nResult = AxREXUSB61MK2.Usb61mk2I2cSetFreq(CByte(Val(UnitID.Text)), i2cFreq)
        If nResult <> 0 Then
            MsgData = "I2Cバスの周波数設定に失敗しました。(" & Str(nResult) & ")"
            MsgBox(MsgData, , "usb61mk2_i2c_set_freq() Failure")
        Else
            rValue = True
        End If

        Return rValue
    End Function

    ''' <summary>
    ''' Sends the SPI settings with the requested frequency. Every field except dwSPIFreq is fixed
    ''' here, so changing the bus timing or bit order means editing these assignments.
    ''' </summary>
    Private Function spiFrequency(ByVal spiFreq As Integer)
        Dim tSpiInfo As New RS_SPI_INFO
        Dim nResult As Integer

        Dim rValue As Object
        rValue = False

        tSpiInfo.SampTiming = RS_SPI_SAMPTIMING.RS_SPI_SAMPTIMING2  ' SharpSPI2
        tSpiInfo.FB = RS_SPI_FB_FIRST.RS_SPI_LSB_FIRST              ' FirstBit(iniFb)
        tSpiInfo.SS_A = RS_SPI_SS_A.RS_SPI_SS_A_LOW                 ' SSActive
        tSpiInfo.SS_Dis = RS_SPI_SS_DIS.RS_SPI_SS_DIS_OFF           ' True = Hzにする
        tSpiInfo.dwSPIFreq = spiFreq

        Dim nStructSize As UInt16                   ' 構造体サイズ
        Dim pNativeStruct As IntPtr                 ' 未管理構造体を格納するためのIntPtr
        Dim iSpiInfoArry() As Byte

        nStructSize = Marshal.SizeOf(tSpiInfo)
        pNativeStruct = Marshal.AllocHGlobal(nStructSize)
        ReDim iSpiInfoArry(nStructSize)
        ' Marshalで構造体を未管理のメモリにコピー
        Marshal.StructureToPtr(tSpiInfo, pNativeStruct, False)
        ' 未管理のメモリを管理化にコピー
        Marshal.Copy(pNativeStruct, iSpiInfoArry, 0, nStructSize)

        ' RS_SPI_INFO carries no embedded buffer pointer, so its unmanaged copy can be freed
        ' straight after the call.
        nResult = AxREXUSB61MK2.Usb61mk2SpiSetFreq(CByte(Val(UnitID.Text)), iSpiInfoArry)
        Marshal.FreeHGlobal(pNativeStruct)

        If nResult <> 0 Then
            MsgData = "SPIバスの周波数設定に失敗しました。(" & Str(nResult) & ")"
            MsgBox(MsgData, , "usb61mk2_spi_set_freq() Failure")
        Else
            rValue = True
        End If

        Return rValue
    End Function

    ''' <summary>
    ''' Sets the control's send interval from INTERVAL_TIME. The value is parsed with Val, so
    ''' non-numeric text sends 0.
    ''' </summary>
    Private Function SetInterval(ByVal interval As Long)
        Dim rValue As Object
        rValue = False

        Dim nResult As Long
        nResult = AxREXUSB61MK2.Usb61mk2SetInterval(CByte(Val(UnitID.Text)), interval)

        If nResult <> 0 Then
            MsgData = "送信間隔設定に失敗しました。(" & Str(nResult) & ")"
            MsgBox(MsgData, , "usb61mk2_set_interval() Failure")
        Else
            rValue = True
        End If
        Return rValue
    End Function

    ''' <summary>
    ''' Places DummyTextBox over the clicked cell of the write grid. fChange stays True while the
    ''' editor is seeded, so that text is not written back, and is cleared at the end so typing can
    ''' commit.
    ''' </summary>
    Private Sub WriteListView_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles WriteListView.MouseClick
        DummyTextBox.Visible = True
        Dim i As Byte
        ChangeList = WriteListView.HitTest(e.X, e.Y)
        fChange = True
        If ChangeList.SubItem IsNot Nothing Then
            ' A four-character text is an ADDR label such as "0010", which is not editable, so the
            ' editor is hidden again.
            If ChangeList.SubItem.Text.Length = 4 Then
                DummyTextBox.Visible = False
                fChange = False
                Exit Sub
            End If
            DummyTextBox.Text = ChangeList.SubItem.Text
            DummyTextBox.Left = WriteListView.Location.X + ChangeList.SubItem.Bounds.X
            DummyTextBox.Width = ChangeList.SubItem.Bounds.Width
            DummyTextBox.Top = WriteListView.Location.Y + ChangeList.SubItem.Bounds.Y
            DummyTextBox.Height = ChangeList.SubItem.Bounds.Height
        Else
            ' The click fell past the row's existing cells: "00" cells are appended until the hit
            ' test finds one, stopping after at most 17 additions.
            DummyTextBox.Text = "00"
            i = 0
            Do While ChangeList.SubItem Is Nothing
                WriteListView.Items(ChangeList.Item.Index).SubItems.Add(DummyTextBox.Text)
                ChangeList = WriteListView.HitTest(e.X, e.Y)
                i = i + 1
                If i > 16 Then Exit Do
            Loop

            If ChangeList.SubItem IsNot Nothing Then
                DummyTextBox.Left = WriteListView.Location.X + ChangeList.SubItem.Bounds.X
                DummyTextBox.Width = ChangeList.SubItem.Bounds.Width
                DummyTextBox.Top = WriteListView.Location.Y + ChangeList.SubItem.Bounds.Y
                DummyTextBox.Height = ChangeList.SubItem.Bounds.Height
            End If


        End If
        ' From here on, typing in DummyTextBox reaches the write-back logic in
        ' DummyTextBox_TextChanged.
        fChange = False
    End Sub

    ''' <summary>
    ''' Normalizes the typed hex and commits it once it has two digits. Each assignment to Text
    ''' inside the guarded section raises this handler again, and fChange makes that nested call
    ''' return at once.
    ''' </summary>
    Private Sub DummyTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DummyTextBox.TextChanged
        Dim value() As Byte
        ReDim value(2)

        If fChange Then Exit Sub


        fChange = True
        Dim s As String
        s = DummyTextBox.Text
        ' A single character is parsed as hex, and anything invalid becomes 0. For example, "g"
        ' becomes "0" while "a" stays "a" (lower-case format), and the caret moves to the end.
        If DummyTextBox.Text.Length = 1 Then
            Try
                value(0) = Convert.ToByte(s, 16)
            Catch ex As Exception
                value(0) = 0
            End Try
            DummyTextBox.Text = String.Format("{0:x}", value(0))
            DummyTextBox.SelectionStart = DummyTextBox.Text.Length
        End If

        s = DummyTextBox.Text
        ' Each of the two characters is parsed on its own, and an invalid digit becomes 0. For
        ' example, "az" becomes "A0", in upper case.
        If DummyTextBox.Text.Length = 2 Then
            Try
                value(0) = Convert.ToByte(s(0), 16)
            Catch ex As Exception
                value(0) = 0
            End Try
            Try
                value(1) = Convert.ToByte(s(1), 16)
            Catch ex As Exception
                value(1) = 0
            End Try
            DummyTextBox.Text = String.Format("{0:X}{1:X}", value(0), value(1))
        End If

        ' The guard is released before the commit, so later user typing is handled normally.
        fChange = False

        ' Only a complete two-digit value is stored. The editor then hides, leaving the grid cell
        ' as the value the write routines read.
        If DummyTextBox.Text.Length = 2 Then
            If ChangeList IsNot Nothing Then
                If ChangeList.SubItem IsNot Nothing Then
                    ChangeList.SubItem.Text = DummyTextBox.Text
                Else
                    WriteListView.Items(WriteListView.SelectedItems(0).Index).SubItems.Add(DummyTextBox.Text)
                End If
            End If
            DummyTextBox.Visible = False
        End If
        WriteListView.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
    End Sub

    ''' <summary>
    ''' Enter pads a single digit with a leading zero, for example "7" becomes "07". That makes the
    ''' text two characters long, and TextChanged then commits it.
    ''' </summary>
    Private Sub DummyTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DummyTextBox.KeyDown

        If e.KeyData = Keys.Enter Then
            If (DummyTextBox.Text.Length = 1) Then DummyTextBox.Text = "0" & DummyTextBox.Text
        End If

    End Sub
End Class
