''' <summary>One test for each of the program's tasks, clicked through the main window.</summary>
Public Class JobTests

    ''' <summary>The rows that Save EE image writes for the unit as it is now.</summary>
    Private Function SavedImage() As String()
        ' GetRandomFileName only makes up a name, so the file read back exists only if the Save
        ' click wrote it. ChooseFile has to be set up before the click that asks for the file.
        Dim image As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ChooseFile(image)
        MainWindow.SaveToolStripMenuItem.PerformClick()
        Return File.ReadAllLines(image)
    End Function

    <Fact>
    Sub StartOpensTheMainWindow()
        Dim app As New Global.miniSURsoft.My.MyApplication()
        ' OnCreateMainForm and MainForm are not public, so reflection runs the same start-up step
        ' the application framework would, then reads back the form it stored.
        GetType(Global.miniSURsoft.My.MyApplication).GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
        Dim main As mainSUR = GetType(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase).GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app)
        Assert.Equal("miniSURTsoft (Bluetooth LE)", main.Text)
        Assert.NotNull(main.Icon)
        Assert.NotNull(main.PictureBox1.Image)
        main.Dispose()
    End Sub

    <Fact>
    Sub ConnectShowsTheUnit()
        Dim form As mainSUR = StartForm()
        UnitSays("t120000010101")
        Connect(utc:=False)
        ' The t command carries hhmmss then the date, so the unit reads 12:00:00 01/01/01. Only
        ' seven characters are compared because the seconds digit may have ticked on.
        Assert.Equal("12:00:0", Left(form.SURtimeText.Text, 7))
        Assert.EndsWith("01/01/01", form.SURtimeText.Text)
        Assert.Equal("SUR1234 v2.1", form.SURidText.Text)
        Assert.Equal("18", form.SURrecordsText.Text)
        Assert.Equal("Connected", form.ToolStripStatusSUR.Text)

        ' Connect/Sync while connected asks for a new connection; this one sets the clock to UTC.
        Press("Yes")
        ' The Yes answer and the dialog handler must exist before the clicks that raise them. The
        ' date check then compares against UTC's date, which can differ from the local date near
        ' midnight.
        Answer(Sub(dialog As connectForm)
                   dialog.CB1.Checked = True
                   dialog.ConnectButton.PerformClick()
               End Sub)
        form.Button1.PerformClick()
        form.ConnectToolStripMenuItem.PerformClick()
        Assert.EndsWith(DateTime.UtcNow.ToString("MM/dd/yy", CultureInfo.InvariantCulture), form.SURtimeText.Text)
        Assert.Equal("Connected", form.ToolStripStatusSUR.Text)
    End Sub

    <Fact>
    Sub RefreshShowsTheEeprom()
        StartForm()
        ' Address n gets value 100+n, both as two hex digits, so address 1 sends "w0165" and
        ' address 15 sends "w0F73".
        For address As Integer = 1 To 15
            UnitSays("w" & address.ToString("X2") & (100 + address).ToString("X2"))
        Next
        ' 0x18 feeds LastChLabel and 0x12 feeds FreqTolLabel. 0x1B gets 0x24, whose only set bits
        ' belong to SR2 and SR8.
        UnitSays("w1803")
        UnitSays("w1209")
        UnitSays("w1B24")
        Dim form As mainSUR = Connect()
        For ch As Integer = 0 To 4
            ' Channel ch keeps F, G and T at addresses 1+3ch, 2+3ch and 3+3ch, so channel 4 shows
            ' 113, 114 and 115. Str puts a space before a positive number, hence " 101" and " 9",
            ' while LastChLabel has no space.
            Assert.Equal(Str(101 + 3 * ch), ChannelLabel("F", ch).Text)
            Assert.Equal(Str(102 + 3 * ch), ChannelLabel("G", ch).Text)
            Assert.Equal(Str(103 + 3 * ch), ChannelLabel("T", ch).Text)
        Next
        Assert.Equal("3", form.LastChLabel.Text)
        Assert.Equal(" 9", form.FreqTolLabel.Text)
        Assert.False(form.CB_SR2.Checked)
        Assert.False(form.CB_SR8.Checked)
        ' With bits 0x04 and 0x20 set, SR2 and SR8 read unchecked and the other three read
        ' checked, since a checked box means its bit is clear.
        Assert.True(form.CB_SR6.Checked And form.CB_OPx.Checked And form.CB_ACT.Checked)
        Assert.Equal(&H24, UnitByte(&H1B))
    End Sub

    ''' <summary>Types each channel's value, one key, into its label's dialog, preset with the unit's value.</summary>
    Private Sub SetsEachChannel(Of T As Form)(kind As String, offset As Integer, box As Func(Of T, NumericUpDown))
        StartForm()
        For ch As Integer = 0 To 4
            ' Channel ch is preset to value ch at offset+3ch. For gains (offset 2), channel 1
            ' becomes "w0501".
            UnitSays("w" & (offset + 3 * ch).ToString("X2") & "0" & ch)
        Next
        Connect()
        For channel As Integer = 0 To 4
            ' The loop variable is copied so that each lambda keeps its own channel number.
            Dim ch As Integer = channel
            ' No channel can be -1, so if the dialog never opens, the preset check fails even for
            ' channel 0.
            Dim preset As Decimal = -1
            Answer(Sub(dialog As T)
                       preset = box(dialog).Value
                       ' Typing 5+ch, which differs from the preset ch, means the byte and label
                       ' checks can only pass if a real write happened.
                       box(dialog).Text = CStr(5 + ch)
                       Press(dialog, "OK")
                   End Sub)
            ClickOn(ChannelLabel(kind, ch))
            Assert.Equal(ch, preset)
            Assert.Equal(5 + ch, UnitByte(offset + 3 * ch))
            Assert.Equal(Str(5 + ch), ChannelLabel(kind, ch).Text)
        Next
    End Sub

    <Fact>
    Sub ChannelFrequencies()
        ' Frequencies sit at addresses 1, 4, 7, 10 and 13.
        SetsEachChannel(Of ChDialog)("F", 1, Function(dialog) dialog.ChNumericUpDown)
    End Sub

    <Fact>
    Sub ChannelGains()
        ' Gains sit at addresses 2, 5, 8, 11 and 14.
        SetsEachChannel(Of GainDialog)("G", 2, Function(dialog) dialog.GainNumericUpDown)
    End Sub

    <Fact>
    Sub ChannelTimeTags()
        ' Time tags sit at addresses 3, 6, 9, 12 and 15.
        SetsEachChannel(Of lTimeDialog)("T", 3, Function(dialog) dialog.LTNumericUpDown)
    End Sub

    <Fact>
    Sub LastChannel()
        Dim form As mainSUR = Connected()
        Answer(Sub(dialog As NumOfChDialog)
                   ' The 9 must land in 0x18, the byte that RefreshShowsTheEeprom showed on
                   ' LastChLabel.
                   dialog.NumChNumericUpDown.Text = "9"
                   Press(dialog, "OK")
               End Sub)
        ClickOn(form.LastChLabel)
        Assert.Equal(9, UnitByte(&H18))
        Assert.Equal("9", form.LastChLabel.Text)
    End Sub

    <Fact>
    Sub FrequencyToleranceWritesOnOkOnly()
        Dim form As mainSUR = Connected()
        Answer(Sub(dialog As FQTOLDialog)
                   dialog.FQTOLNumericUpDown.Text = "7"
                   ' Cancel must leave 0x12 at the 0 it held. Only the OK pass below may write the
                   ' 7.
                   Press(dialog, "Cancel")
               End Sub)
        ClickOn(form.FreqTolLabel)
        Assert.Equal(0, UnitByte(&H12))
        Answer(Sub(dialog As FQTOLDialog)
                   dialog.FQTOLNumericUpDown.Text = "7"
                   Press(dialog, "OK")
               End Sub)
        ClickOn(form.FreqTolLabel)
        Assert.Equal(7, UnitByte(&H12))
        Assert.Equal(" 7", form.FreqTolLabel.Text)
    End Sub

    <Fact>
    Sub CodeTypesSetTheIgnoreBits()
        StartForm()
        UnitSays("w1B24")
        Dim form As mainSUR = Connect()
        ' Each box moves one bit of 0x1B: SR6 unchecked adds 0x10 (0x24 to 0x34), SR2 checked
        ' drops 0x04, ACT unchecked adds 0x01, OPx unchecked adds 0x40, and SR8 checked drops
        ' 0x20, ending at 0x51.
        form.CB_SR6.Checked = False
        Assert.Equal(&H34, UnitByte(&H1B))
        form.CB_SR2.Checked = True
        Assert.Equal(&H30, UnitByte(&H1B))
        form.CB_ACT.Checked = False
        Assert.Equal(&H31, UnitByte(&H1B))
        form.CB_OPx.Checked = False
        Assert.Equal(&H71, UnitByte(&H1B))
        form.CB_SR8.Checked = True
        Assert.Equal(&H51, UnitByte(&H1B))
    End Sub

    <Fact>
    Sub ReadAndWriteOneByte()
        Dim form As mainSUR = Connected()
        ' The boxes take hex text. The output shows address:data as two upper-case hex digits
        ' each, so "9" and "4" come back as "09:04".
        form.AddressNumericUpDown.Text = "1c"
        form.DataNumericUpDown.Text = "5a"
        form.WriteButton.PerformClick()
        Assert.Equal(&H5A, UnitByte(&H1C))
        Assert.Equal("1C:5A", form.SURoutputText.Text)
        form.AddressNumericUpDown.Text = "9"
        form.DataNumericUpDown.Text = "4"
        form.WriteButton.PerformClick()
        Assert.Equal(4, UnitByte(9))
        Assert.Equal("09:04", form.SURoutputText.Text)
        ' The unit's byte is changed behind the form's back, so Read must fetch 0x33 from address
        ' 7 itself.
        UnitSays("w0733")
        form.AddressNumericUpDown.Text = "7"
        form.ReadButton.PerformClick()
        Assert.Equal(&H33, form.DataNumericUpDown.Value)
        Assert.Equal("07:33", form.SURoutputText.Text)
    End Sub

    <Fact>
    Sub SaveEeImage()
        StartForm()
        UnitSays("w1C5A")
        Connect()
        Dim image As String() = SavedImage()
        ' Two header lines, sixteen rows of sixteen bytes and [END] make 19 lines.
        Assert.Equal(19, image.Length)
        Assert.Equal({"[EEPROM]", "[SUR1234]"}, image.Take(2))
        Assert.StartsWith("000: 21 00 ", image(2))
        ' Address 0x1C is row 010 at position 12, so twelve "00" fields come before 5A.
        Assert.StartsWith("010: 00 00 00 00 00 00 00 00 00 00 00 00 5A 00", image(3))
        Assert.Equal("[END]", image(18))
    End Sub

    <Fact>
    Sub CloneFromEeFile()
        StartForm()
        UnitSays("w0105")
        UnitSays("w1C5A")
        Dim form As mainSUR = Connect()
        ' SavedImage returns only the lines, so the image is written again to a file whose name is
        ' kept.
        Dim image As String = Path.GetTempFileName()
        File.WriteAllLines(image, SavedImage())
        UnitSays("w0000")
        ChooseFile(image)
        Press("Yes")
        form.OpenToolStripMenuItem.PerformClick()
        ' The prompt names the serial taken from the file's second header line, [SUR1234].
        Assert.Equal("Clone from miniSUR s/n SUR1234 ?", Messages.Last())
        Assert.Equal(5, UnitByte(1))
        Assert.Equal(&H5A, UnitByte(&H1C))
        ' F0Label shows byte 1, with Str's leading space.
        Assert.Equal(" 5", form.F0Label.Text)
    End Sub

    <Fact>
    Sub DownloadData()
        Dim form As mainSUR = Connected()
        Dim raw As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ChooseFile(raw)
        form.DownloadStripMenuItem.PerformClick()
        ' unit.txt beside the test assembly is the expected download. Its first line is replaced
        ' by the serial and "$35" joined by a comma, and every other line must match unchanged.
        Dim unit As String() = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "unit.txt"))
        Assert.Equal({"SUR1234,$35"}.Concat(unit.Skip(1)), File.ReadAllLines(raw))
        Assert.Equal("Done", form.SURoutputText.Text)
    End Sub

    <Fact>
    Sub SrDownload()
        Dim form As mainSUR = Connected()
        Dim csv As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Press("Yes")
        ChooseFile(csv)
        form.SRdownloadStripMenuItem.PerformClick()
        Dim rows As String() = File.ReadAllLines(csv)
        ' One header row plus the 18 records the unit reported when connecting.
        Assert.Equal(19, rows.Length)
        Assert.Equal("Receiver,Rec#,Time,Date,Freq,Type,ID,Telemetry,Gain", rows(0))
        Assert.Equal("SUR1234,1,08:35:13,12/14/26,75.0,0,6699,40,2,3", rows(1))
        Assert.Equal("SUR1234,18,10:30:54,12/16/26,82.0,7,,42,0,56", rows(18))
    End Sub

    <Fact>
    Sub SetTimeLocalAndUtc()
        Dim form As mainSUR = Connected()
        UnitSays("t120000010101")
        Press("OK")
        form.SetSURTimeToolStripMenuItem.PerformClick()
        ' The clock was first put back to 2001, so a reading within -1 to 5 seconds of now shows
        ' the menu item really set it. The second pass checks UTC the same way.
        Assert.InRange((DateTime.Now - UnitClock()).TotalSeconds, -1, 5)
        UnitSays("t120000010101")
        Press("OK")
        form.ZuluToolStripMenuItem.PerformClick()
        Assert.InRange((DateTime.UtcNow - UnitClock()).TotalSeconds, -1, 5)
    End Sub

    Private Function UnitClock() As DateTime
        ' A bare carriage return gets the unit's time line, which is parsed in the same HH:mm:ss
        ' MM/dd/yy form the window shows.
        Return DateTime.ParseExact(UnitSays(vbCr), "HH:mm:ss MM/dd/yy", CultureInfo.InvariantCulture)
    End Function

    <Fact>
    Sub EraseMemory()
        Dim form As mainSUR = Connected()
        TypeIntoInputBox("YES")
        form.SUReraseStripMenuItem.PerformClick()
        ' The last space-separated token of the v reply holds the record count.
        Assert.Equal("Records:0", UnitSays("v").Split(" "c).Last())
        Assert.Equal("0", form.SURrecordsText.Text)
    End Sub

    <Fact>
    Sub RestoreFactoryDefaults()
        StartForm()
        UnitSays("w0105")
        Dim form As mainSUR = Connect()
        Press("OK")
        form.RestoreFactoryDefaultsToolStripMenuItem.PerformClick()
        ' Byte 1 was 5 before the reset. Byte 0 must return to 0x21, the value SaveEeImage finds
        ' at the start of the image.
        Assert.Equal(0, UnitByte(1))
        Assert.Equal(&H21, UnitByte(0))
        Assert.Equal(" 0", form.F0Label.Text)
    End Sub

    <Fact>
    Sub DebugShowsWhatNobodyRead()
        Dim form As mainSUR = Connected()
        form.DebugOnButton.PerformClick()
        Assert.Equal("Debug Off", form.DebugOnButton.Text)
        Assert.Equal(Color.White, form.DebugTB.BackColor)
        Press("OK")
        form.SetSURTimeToolStripMenuItem.PerformClick()
        Dim waited As Stopwatch = Stopwatch.StartNew()
        ' The debug text may arrive late, so messages are pumped for up to two seconds until the
        ' box fills. The time-set command carries today's local date.
        While form.DebugTB.Text = "" And waited.ElapsedMilliseconds < 2000
            Application.DoEvents()
        End While
        Assert.Contains(DateTime.Now.ToString("MM/dd/yy", CultureInfo.InvariantCulture), form.DebugTB.Text)
        form.DebugOnButton.PerformClick()
        Assert.Equal("Debug On", form.DebugOnButton.Text)
        Assert.Equal(SystemColors.ButtonShadow, form.DebugTB.BackColor)
        ' Turning debug off also stops Timer1.
        Assert.False(form.Timer1.Enabled)
    End Sub

    <Fact>
    Sub ProjectFolderIsWhereFilesGo()
        Dim form As mainSUR = Connected()
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        ChooseFolder(folder)
        form.MenuItemSetFolder.PerformClick()
        Assert.Equal(folder, form.StudyPath)
        Press("Save")
        form.SaveToolStripMenuItem.PerformClick()
        ' The Save dialog opens in StudyPath, and the default name is SUR_EE_ followed by the
        ' serial.
        Assert.True(File.Exists(Path.Combine(folder, "SUR_EE_SUR1234.txt")))
    End Sub

    <Fact>
    Sub AboutBox()
        Dim form As mainSUR = StartForm()
        form.AboutToolStripMenuItem.PerformClick()
        Dim box As About = Application.OpenForms.OfType(Of About)().Single()
        ' The label joins the product name with the main assembly's version.
        Assert.Equal("miniSURsoft " & GetType(mainSUR).Assembly.GetName().Version.ToString(), box.ProductLabel.Text)
        box.OK_Button.PerformClick()
        Assert.Empty(Application.OpenForms.OfType(Of About)())
    End Sub

End Class
