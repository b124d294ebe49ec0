''' <summary>The rules, branches and error paths that the jobs rest on.</summary>
Public Class RuleTests

    <Fact>
    Sub SrDownloadDecodesEachCodeType()
        Dim form As mainSUR = Connected()
        Dim csv As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Press("Yes")
        ChooseFile(csv)
        form.SRdownloadStripMenuItem.PerformClick()
        ' Rows 2 to 6 cover types 1, 3, 6 and 7. The type 7 row leaves ID empty, and record 3
        ' leaves telemetry empty.
        Assert.Equal({"SUR1234,2,08:10:26,12/14/26,76.0,1,3,5,3,6",
                      "SUR1234,3,08:45:39,12/14/26,76.0,1,517,,3,9",
                      "SUR1234,4,08:20:52,12/14/26,80.0,3,65535,258,3,12",
                      "SUR1234,5,08:55:05,12/14/26,81.0,6,52,18,1,15",
                      "SUR1234,6,08:30:18,12/14/26,82.0,7,,42,0,18"}, File.ReadAllLines(csv).Skip(2).Take(5))
    End Sub

    <Fact>
    Sub SrDownloadAddsTheLastColumnForSoftware35Only()
        ' A $34 unit gives rows without the last column. In this record, 0x50 becomes frequency
        ' 80.0, 0102 becomes telemetry 258 and FFFF becomes ID 65535.
        Dim form As mainSUR = Connected("SUR77 v2.10 $34" & vbLf & "0409000012162633500102FFFF" & vbLf)
        Dim csv As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Press("Yes")
        ChooseFile(csv)
        form.SRdownloadStripMenuItem.PerformClick()
        Assert.Equal({"SUR77,4,09:00:00,12/16/26,80.0,3,65535,258,3"}, File.ReadAllLines(csv).Skip(1))
    End Sub

    <Fact>
    Sub SrDownloadCarriesNoAlarmToTheNextRecord()
        ' Record 3 follows another type 1 record, and 0x4C gives 76.0. Its row must show ID 0 and
        ' empty telemetry, with nothing left over from record 2.
        Dim form As mainSUR = Connected("SUR1234 v2.10 $35" & vbLf & "02081026121426314C00000A0300000006" & vbLf & "03084539121426314C0000D80000000009" & vbLf)
        Dim csv As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Press("Yes")
        ChooseFile(csv)
        form.SRdownloadStripMenuItem.PerformClick()
        Assert.Equal("SUR1234,3,08:45:39,12/14/26,76.0,1,0,,3,9", File.ReadAllLines(csv).Last())
    End Sub

    ''' <summary>
    ''' Download Data to a new file; once the first group is in, the link gets its fault from
    ''' lostLink, with the program's port and the input waiting on it. A download still running
    ''' after 30 seconds is handed a "q" line, so a hang fails the test.
    ''' </summary>
    Private Function DownloadWith(lostLink As Action(Of BtlePort, Text.StringBuilder)) As String()
        ' The form must already be connected. The port's private input buffer is reached by
        ' reflection so that faults can be put into what the program reads.
        Dim form As mainSUR = MainWindow
        Dim port As BtlePort = ProgramPort()
        Dim input As Text.StringBuilder = GetType(BtlePort).GetField("input", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(port)
        Dim firstGroup As Boolean = True
        ' Status text starting with "downloaded" marks a finished group. firstGroup makes the
        ' fault fire on the first group only.
        AddHandler form.ToolStripStatusSUR.TextChanged, Sub()
                                                            If firstGroup AndAlso form.ToolStripStatusSUR.Text.StartsWith("downloaded") Then
                                                                firstGroup = False
                                                                lostLink(port, input)
                                                            End If
                                                        End Sub
        Dim done As New Threading.ManualResetEvent(False)
        Call New Threading.Thread(Sub()
                                      If done.WaitOne(30000) Then Return
                                      input.Append("q" & vbCrLf)
                                      ' Reopening the port after the q line matters when lostLink
                                      ' has closed it.
                                      port.Open()
                                  End Sub).Start()
        Dim raw As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ChooseFile(raw)
        form.DownloadStripMenuItem.PerformClick()
        ' Once the click returns, done stops the watchdog from touching a finished download.
        done.Set()
        Return File.ReadAllLines(raw)
    End Function

    <Fact>
    Sub DownloadDataWaitsOutAPause()
        Dim form As mainSUR = Connected()
        Dim raw As String() = DownloadWith(Sub(port, input)
                                               ' Everything waiting is taken out and put back 1.5
                                               ' seconds later, so the program sees a pause rather
                                               ' than a loss. All 19 lines and the Connected status
                                               ' must follow.
                                               Dim late As String = input.ToString()
                                               input.Clear()
                                               Call New Threading.Thread(Sub()
                                                                             Threading.Thread.Sleep(1500)
                                                                             input.Append(late)
                                                                         End Sub).Start()
                                           End Sub)
        Assert.Equal(19, raw.Length)
        Assert.Equal("Connected", form.ToolStripStatusSUR.Text)
    End Sub

    <Fact>
    Sub DownloadDataEndsWhenTheLinkIsLost()
        Dim form As mainSUR = Connected()
        ' Closing the port after the first group must leave 17 lines and set the status to Error.
        Dim raw As String() = DownloadWith(Sub(port, input) port.Close())
        Assert.Equal(17, raw.Length)
        Assert.Equal("Error", form.ToolStripStatusSUR.Text)
    End Sub

    <Fact>
    Sub CloneRefusesAnotherVersionAndAnotherFile()
        Dim form As mainSUR = Connected()
        Dim image As String = Path.GetTempFileName()
        ' Byte 0 is 22 instead of the 21 that SaveEeImage shows, so the version check refuses the
        ' file.
        File.WriteAllLines(image, {"[EEPROM]", "[SUR9]", "000: 22 05 ", "010: 00 ", "020: 00 ", "030: 00 "})
        ChooseFile(image)
        Press("Yes")
        form.OpenToolStripMenuItem.PerformClick()
        Assert.Equal("Version numbers do not match!", Messages.Last())
        ' The version is right but the first header is not [EEPROM], so the file is refused as
        ' invalid. Byte 1 stays 0 because neither clone reached the unit.
        File.WriteAllLines(image, {"[EEPROM1]", "[SUR9]", "000: 21 05 ", "010: 00 ", "020: 00 ", "030: 00 "})
        ChooseFile(image)
        form.OpenToolStripMenuItem.PerformClick()
        Assert.Equal("Invalid EEPROM image file", Messages.Last())
        Assert.Equal(0, UnitByte(1))
    End Sub

    <Fact>
    Sub LastChannelIsCappedAtF()
        Dim form As mainSUR = Connected()
        Answer(Sub(dialog As NumOfChDialog)
                   ' 20 is above the cap, and 15 (0xF) must end up both in 0x18 and on the label.
                   dialog.NumChNumericUpDown.Text = "20"
                   Press(dialog, "OK")
               End Sub)
        ClickOn(form.LastChLabel)
        Assert.Equal(15, UnitByte(&H18))
        Assert.Equal("15", form.LastChLabel.Text)
    End Sub

    <Fact>
    Sub EraseNeedsYesInCapitals()
        Dim form As mainSUR = Connected()
        ' Lowercase yes fails the erase, so the unit keeps its 18 records.
        TypeIntoInputBox("yes")
        form.SUReraseStripMenuItem.PerformClick()
        Assert.StartsWith("Memory Erase Failed", Messages.Last())
        Assert.Equal("Records:18", UnitSays("v").Split(" "c).Last())
    End Sub

    <Fact>
    Sub EveryDeviceJobWaitsForAConnection()
        Dim form As mainSUR = StartForm()
        ' Six labels, eight menu items and three buttons give the 17 identical messages expected
        ' below. The record count shows that no erase reached the unit.
        For Each target As Control In {form.F0Label, form.G1Label, form.T2Label, form.T3Label, form.LastChLabel, form.FreqTolLabel}
            ClickOn(target)
        Next
        For Each item As ToolStripMenuItem In {form.SaveToolStripMenuItem, form.OpenToolStripMenuItem, form.DownloadStripMenuItem, form.SRdownloadStripMenuItem,
                                               form.SetSURTimeToolStripMenuItem, form.ZuluToolStripMenuItem, form.SUReraseStripMenuItem, form.RestoreFactoryDefaultsToolStripMenuItem}
            item.PerformClick()
        Next
        For Each button As Button In {form.ReadButton, form.WriteButton, form.DebugOnButton}
            button.PerformClick()
        Next
        Assert.Equal(Enumerable.Repeat("'Connect' miniSURT before proceding", 17), Messages)
        Assert.Equal("Records:18", UnitSays("v").Split(" "c).Last())
    End Sub

    <Fact>
    Sub LostLinkSetsError()
        Dim form As mainSUR = Connected()
        ' With the program's port closed, Read must set Error and leave the output empty.
        ProgramPort().Close()
        form.ReadButton.PerformClick()
        Assert.Equal("Error", form.ToolStripStatusSUR.Text)
        Assert.Equal("", form.SURoutputText.Text)
    End Sub

End Class
