Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test opens the real form, fills in its controls as a user does, clicks EXECUTE and reads
''' what the form shows. Every form has its own adapter control, so its EEPROMs start erased.
''' </summary>
Public Class EEPROMRWUtyTests

    Private Shared Function Open() As Form
        Dim form As New Global.EEPROMRWUty.EEPROMRWUty
        form.Show()
        ' DoEvents lets the pending messages from Show run, so the form's start-up handlers have
        ' filled in its controls before a test reads them.
        Application.DoEvents()
        Return form
    End Function

    Private Shared Function Find(ByVal form As Form, ByVal name As String) As Control
        ' Find searches nested containers too; a name with no match throws on the index instead of
        ' returning Nothing.
        Return form.Controls.Find(name, True)(0)
    End Function

    Private Shared Sub Check(ByVal form As Form, ByVal name As String)
        CType(Find(form, name), RadioButton).Checked = True
    End Sub

    ''' <summary>
    ''' The fields come in name/value pairs, so an odd count indexes past the end.
    ''' </summary>
    Private Shared Sub Fill(ByVal form As Form, ByVal ParamArray fields() As String)
        For i As Integer = 0 To fields.Length - 1 Step 2
            Find(form, fields(i)).Text = fields(i + 1)
        Next i
    End Sub

    ''' <summary>
    ''' Clicks EXECUTE, closes the message box it opens, if any, and returns that box's text.
    ''' </summary>
    Private Shared Function Execute(ByVal form As Form) As String
        Dim text As String = Nothing
        ' A Forms Timer ticks on the UI thread, so it can only fire while some message loop is
        ' pumping, such as a dialog's own loop during PerformClick below.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each open As Form In Application.OpenForms
                    If open.GetType().Name = "MessageBoxForm" Then
                        ' The box's text is read by reflection from its non-public msgbox_text
                        ' field, because the box exposes no public property for it.
                        text = CStr(open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(open))
                        ' Stopping before Close keeps a later tick from touching the closing form.
                        timer.Stop()
                        open.Close()
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        CType(Find(form, "EXECUTE"), Button).PerformClick()
        ' When no box appeared, text stays Nothing, which the tests take as a transfer that ran
        ' without error.
        timer.Dispose()
        Return text
    End Function

    ''' <summary>
    ''' The Read grid as "ADDR: cell cell ..." lines.
    ''' </summary>
    Private Shared Function ReadRows(ByVal form As Form) As String()
        Dim rows As New List(Of String)
        For Each item As ListViewItem In CType(Find(form, "ReadListView"), ListView).Items
            Dim cells As New List(Of String)
            For Each cell As ListViewItem.ListViewSubItem In item.SubItems
                cells.Add(cell.Text)
            Next
            ' Column 0 is the address; TrimEnd strips the spaces left by empty cells, so a row
            ' with no data reads as just "0020:".
            rows.Add(cells(0) & ":" & String.Join(" ", cells.Skip(1)).TrimEnd())
        Next
        Return rows.ToArray()
    End Function

    Private Shared Sub WriteCells(ByVal form As Form, ByVal ParamArray cells() As String)
        Dim grid As ListView = CType(Find(form, "WriteListView"), ListView)
        For i As Integer = 0 To cells.Length - 1
            ' Byte i goes to row i \ 16, column i Mod 16 + 1, since column 0 holds the address;
            ' for example i = 17 lands in row 1, sub-item 2. Filling starts at row 0 whatever
            ' EEPROM_ADDRESS holds.
            grid.Items(i \ 16).SubItems(i Mod 16 + 1).Text = cells(i)
        Next i
    End Sub

    Private Shared Function Row(ByVal address As String, ByVal ParamArray cells() As String) As String
        ' Row does no trimming, so it matches ReadRows only when every cell is given.
        Return address & ":" & String.Join(" ", cells)
    End Function

    Private Shared Function Erased(ByVal count As Integer) As String()
        ' FF is the erased value that a fresh form's EEPROM reads back.
        Return Enumerable.Repeat("FF", count).ToArray()
    End Function

    <Fact>
    Public Sub StartsInSpiReadWithDefaultsAndAZeroWriteGrid()
        Dim form As Form = Open()
        Assert.True(CType(Find(form, "SPI_MODE"), RadioButton).Checked)
        Assert.True(CType(Find(form, "READ_DIR"), RadioButton).Checked)
        Assert.Equal({"0", "100000", "0", "50", "0", "256"},
                     {"UnitID", "FREQ", "INTERVAL_TIME", "TARGET_ADDRESS", "EEPROM_ADDRESS", "DATA_LENGTH"}.Select(Function(n) Find(form, n).Text))
        Assert.Equal(0, CType(Find(form, "cmbPower"), ComboBox).SelectedIndex)
        Dim grid As ListView = CType(Find(form, "WriteListView"), ListView)
        Assert.Equal(16, grid.Items.Count)
        For i As Integer = 0 To 15
            ' Each row label is its first address as four hex digits: row 3 shows 0030.
            Assert.Equal(String.Format("{0:X4}", i * 16), grid.Items(i).Text)
            Assert.Equal(Enumerable.Repeat("00", 16), grid.Items(i).SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(c) c.Text))
        Next i
        form.Close()
    End Sub

    <Fact>
    Public Sub SwitchingModeAndDirectionGreysTheUnusedFields()
        Dim form As Form = Open()
        Dim grid As Control = Find(form, "WriteListView")
        ' In SPI read the write grid and the target address are greyed, and only the length is
        ' live; the I2C write check below expects the reverse.
        Assert.Equal({SystemColors.Control, SystemColors.Window, SystemColors.Control},
                     {grid.BackColor, Find(form, "DATA_LENGTH").BackColor, Find(form, "TARGET_ADDRESS").BackColor})
        Check(form, "WRITE_DIR")
        Check(form, "I2C_MODE")
        Assert.True(grid.Enabled And Find(form, "TARGET_ADDRESS").Enabled)
        Assert.Equal({SystemColors.Window, SystemColors.Control, SystemColors.Window},
                     {grid.BackColor, Find(form, "DATA_LENGTH").BackColor, Find(form, "TARGET_ADDRESS").BackColor})
        Assert.Equal("I2Cライト 最大8バイト", Find(form, "MAX_INPUT").Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub SpiWriteIsReadBack()
        Dim form As Form = Open()
        Check(form, "WRITE_DIR")
        Fill(form, "FREQ", "7000000", "EEPROM_ADDRESS", "0010", "DATA_LENGTH", "4")
        WriteCells(form, "11", "22", "33", "44")
        Assert.Null(Execute(form))
        Check(form, "READ_DIR")
        Fill(form, "EEPROM_ADDRESS", "0000", "DATA_LENGTH", "32")
        Assert.Null(Execute(form))
        ' Reading 32 bytes from 0000 fills rows 0000 and 0010 and leaves a third row, 0020, with
        ' no cells; the four bytes written from the first grid row appear at 0010, the write
        ' address.
        Assert.Equal({Row("0000", Erased(16)), Row("0010", {"11", "22", "33", "44"}.Concat(Erased(12)).ToArray()), "0020:"}, ReadRows(form))
        Assert.Equal("7000000", Find(form, "FREQ").Text)
        ' In SPI the approximate frequency differs from the request, while the I2C test expects
        ' the two to match at 400000.
        Assert.Equal("6857142", Find(form, "APPROFREQ").Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub I2cWriteIsReadBackAtItsOwnFrequency()
        Dim form As Form = Open()
        Check(form, "I2C_MODE")
        Check(form, "WRITE_DIR")
        Fill(form, "FREQ", "400000", "TARGET_ADDRESS", "50", "EEPROM_ADDRESS", "08", "DATA_LENGTH", "3")
        WriteCells(form, "A1", "B2", "C3")
        Assert.Null(Execute(form))
        Check(form, "READ_DIR")
        Fill(form, "EEPROM_ADDRESS", "00", "DATA_LENGTH", "16")
        Assert.Null(Execute(form))
        ' Three bytes written at 08 read back in positions 8 to 10 of row 0000, with FF on either
        ' side.
        Assert.Equal({Row("0000", Erased(8).Concat({"A1", "B2", "C3"}).Concat(Erased(5)).ToArray()), "0010:"}, ReadRows(form))
        Assert.Equal("400000", Find(form, "FREQ").Text)
        Assert.Equal("400000", Find(form, "APPROFREQ").Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub ClickingAWriteCellEditsItInUpperCaseHex()
        Dim form As Form = Open()
        Check(form, "WRITE_DIR")
        Dim grid As ListView = CType(Find(form, "WriteListView"), ListView)
        Dim cell As Rectangle = grid.Items(1).SubItems(3).Bounds
        ' OnMouseClick is protected, so it is invoked by reflection; the point sits 2 pixels
        ' inside the sub-item so the form's hit test finds that cell.
        Dim click As MethodInfo = GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        click.Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 1, cell.X + 2, cell.Y + 2, 0)})
        Dim box As Control = Find(form, "DummyTextBox")
        Assert.True(box.Visible)
        ' A two-character entry is written into the clicked cell in upper case, and the editing
        ' box is hidden.
        box.Text = "a5"
        Assert.Equal("A5", grid.Items(1).SubItems(3).Text)
        Assert.False(box.Visible)
        cell = grid.Items(2).SubItems(4).Bounds
        click.Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 1, cell.X + 2, cell.Y + 2, 0)})
        Dim keys As TextBox = CType(box, TextBox)
        ' SelectAll makes the first keystroke replace the box's old text, so the two keystrokes
        ' below build the value one character at a time.
        keys.SelectAll()
        keys.SelectedText = "C"
        keys.SelectedText = "3"
        Assert.Equal("C3", grid.Items(2).SubItems(4).Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub LengthChecksStopBeforeTheTransfer()
        Dim form As Form = Open()
        ' The checks run in the order shown: an empty length, then 33 bytes for an SPI write, then
        ' 9 bytes for an I2C write.
        Fill(form, "DATA_LENGTH", "")
        Assert.Equal("1バイト以上の値を入力してください。", Execute(form))
        Check(form, "WRITE_DIR")
        Fill(form, "DATA_LENGTH", "33")
        Assert.Contains("一度に32バイトを越える", Execute(form))
        Check(form, "I2C_MODE")
        Fill(form, "DATA_LENGTH", "9")
        Assert.Contains("一度に8バイトを越える", Execute(form))
        ' The read grid stays empty, so none of the three clicks reached a transfer.
        Assert.Empty(ReadRows(form))
        form.Close()
    End Sub

    <Fact>
    Public Sub AdapterFailuresAreReportedWithTheirCode()
        Dim form As Form = Open()
        Check(form, "I2C_MODE")
        Fill(form, "TARGET_ADDRESS", "51", "DATA_LENGTH", "8")
        ' The adapter's negative return code is added to the message in brackets.
        Assert.Equal("I2C Read Masterに失敗しました。(-5)", Execute(form))
        Fill(form, "UnitID", "1")
        Assert.Equal("ターゲットの電源制御に失敗しました。(-2)", Execute(form))
        Fill(form, "UnitID", "0")
        form.Close()
    End Sub

End Class
