' Menu and label click handlers let the operator edit, save, clone, erase and download a miniSURT
' unit over the shared serialPort. Most handlers first require SURstatus to be "Connected". They
' then call shared helpers such as WriteEE, ReadEE, SURcommand, WriteTime and ResetAndRefresh,
' checking SURstatus between steps to decide whether to go on. Each single-byte EEPROM edit writes
' a two-digit hex value and reads the byte back. Only the value read back updates the cached
' lTime, SURchannels and EEimage entries and the label. Save writes an image file with "[EEPROM]"
' and id header lines, which Open checks and then replays into the unit byte by byte.
Imports System.Threading
Imports System.IO
Imports System.IO.Ports


Partial Public Class mainSUR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Edits the EEPROM byte at address 0c through lTimeDialog. The dialog value becomes uppercase
    ''' hex, padded to two digits before writing. For example, 5 is sent as "05" and 26 as "1A".
    ''' </summary>
    Private Sub T3Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T3Label.Click
        Dim txbuffer As String
        Dim rxbuffer As String
        If SURstatus = "Connected" Then
            Try
                ' Preloading the dialog with the cached value means pressing OK unchanged rewrites
                ' the same byte, while Cancel sends nothing.
                lTimeDialog.LTNumericUpDown.Value = lTime(3)
                lTimeDialog.ShowDialog()
                If lTimeDialog.DialogResult = Windows.Forms.DialogResult.OK Then
                    txbuffer = Hex(Int(lTimeDialog.LTNumericUpDown.Value))
                    ' WriteEE is always given two characters, so a single hex digit gets a leading
                    ' zero.
                    If Len(txbuffer) = 1 Then txbuffer = "0" & txbuffer
                    Me.Cursor = Cursors.WaitCursor
                    WriteEE("0c", txbuffer) 'write low channel
                    ' The read-back is skipped if the write left SURstatus at "Error", so the
                    ' cache is never updated from a failed write.
                    If SURstatus <> "Error" Then
                        rxbuffer = ReadEE("0c")   'read all eeprom and put into rxbuffer
                        SURoutputText.Text = rxbuffer
                        If SURstatus <> "Error" Then
                            ' Characters 4 and 5 of the reply are parsed as a hex byte, so the
                            ' label shows what the unit reports rather than what was sent. If
                            ' those characters are "1A", the cached value becomes 26; non-hex text
                            ' throws and lands in the Catch below.
                            lTime(3) = Convert.ToInt16(Mid(rxbuffer, 4, 2), 16) 'covert hex to digital
                            ' EEimage is indexed by EEPROM address, so address 0c is element 12.
                            EEimage(12) = lTime(3)
                            T3Label.Text = Str(lTime(3))
                        End If
                    End If
                End If
                Me.Cursor = Cursors.Default
                Me.Refresh()
            Catch
                MsgBox("Data Error")
            End Try
        Else
            MsgBox("'Connect' miniSURT before proceding")
        End If
    End Sub

    ''' <summary>
    ''' Same write, read-back and update sequence as T3Label_Click, but for EEPROM address 0f and
    ''' lTime(4).
    ''' </summary>
    Private Sub T4Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T4Label.Click
        Dim txbuffer As String
        Dim rxbuffer As String
        If SURstatus = "Connected" Then
            Try
                lTimeDialog.LTNumericUpDown.Value = lTime(4)
                lTimeDialog.ShowDialog()
                If lTimeDialog.DialogResult = Windows.Forms.DialogResult.OK Then
                    txbuffer = Hex(Int(lTimeDialog.LTNumericUpDown.Value))
                    If Len(txbuffer) = 1 Then txbuffer = "0" & txbuffer
                    Me.Cursor = Cursors.WaitCursor
                    WriteEE("0f", txbuffer) 'write low channel
                    If SURstatus <> "Error" Then
                        rxbuffer = ReadEE("0f")   'read all eeprom and put into rxbuffer
                        SURoutputText.Text = rxbuffer
                        If SURstatus <> "Error" Then
                            lTime(4) = Convert.ToInt16(Mid(rxbuffer, 4, 2), 16) 'covert hex to digital
                            ' Address 0f is element 15 of EEimage.
                            EEimage(15) = lTime(4)
                            T4Label.Text = Str(lTime(4))
                        End If
                    End If
                End If
                Me.Cursor = Cursors.Default
                Me.Refresh()
            Catch
                MsgBox("Data Error")
            End Try
        Else
            MsgBox("'Connect' miniSURT before proceding")
        End If
    End Sub

    ''' <summary>
    ''' Sets the channel count byte at EE_CHANNELS from a fresh NumOfChDialog, which is preloaded
    ''' with the cached SURchannels.
    ''' </summary>
    Private Sub LastChLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LastChLabel.Click
        Dim txbuffer As String
        Dim rxbuffer As String
        Dim NumChDialog As New NumOfChDialog
        If SURstatus = "Connected" Then
            Try
                NumChDialog.NumChNumericUpDown.Value = SURchannels
                NumChDialog.ShowDialog()
                If NumChDialog.DialogResult = Windows.Forms.DialogResult.OK Then
                    txbuffer = Hex(Int(NumChDialog.NumChNumericUpDown.Value))
                    ' Any value needing two hex digits (16 or more) is clamped to "f". A leading
                    ' "0" is always added after that. So 9 is sent as "09", and 20 becomes "14",
                    ' then "f", then "0f", which stores 15.
                    If Len(txbuffer) > 1 Then txbuffer = ("f")
                    txbuffer = "0" & txbuffer
                    Me.Cursor = Cursors.WaitCursor
                    WriteEE(Hex(EE_CHANNELS), txbuffer) 'write low channel
                    If SURstatus <> "Error" Then
                        rxbuffer = ReadEE(Hex(EE_CHANNELS))   'read all eeprom and put into rxbuffer
                        SURoutputText.Text = rxbuffer
                        If SURstatus <> "Error" Then
                            ' As with the time labels, the cache and EEimage are refreshed from
                            ' the byte read back, not from the dialog.
                            SURchannels = Convert.ToInt16(Mid(rxbuffer, 4, 2), 16) 'covert hex to digital
                            EEimage(EE_CHANNELS) = SURchannels
                            ' The numeric SURchannels is assigned to Text through implicit
                            ' conversion to a string.
                            LastChLabel.Text = SURchannels
                        End If
                    End If
                End If
                Me.Cursor = Cursors.Default
                Me.Refresh()
            Catch
                MsgBox("Data Error")
            End Try
        Else
            MsgBox("'Connect' miniSURT before proceding")
        End If
    End Sub

    ''' <summary>
    ''' Clones an EEPROM image file into the connected unit. It validates the header, asks the user
    ''' to confirm the source serial number, and refuses a version mismatch. It then writes
    ''' addresses 01 to 0f from the third line and 10 to 1c from the fourth, echoing each read-back
    ''' into SURoutputText.
    ''' </summary>
    Private Sub EEImageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Dim dumData As String
        Dim lName As String
        Dim uTime As String
        Dim lTime As String
        Dim tempString As String
        Dim filename As String
        Dim k As Integer

        If SURstatus = "Connected" Then 'don't allow od SURT is not connected
            ToolStripProgressBarDownload.Value = 0
            Dim openFileDialog1 As New OpenFileDialog()

            Try
                openFileDialog1.Filter = "EE Image Files (*.txt)|*.txt"    'text files only
                openFileDialog1.DefaultExt = ".txt"
                openFileDialog1.DefaultExt = ".lst"
                ' The dialog opens in StudyPath, the same folder Save and Download default to.
                openFileDialog1.InitialDirectory = StudyPath

                    If openFileDialog1.ShowDialog() <> DialogResult.OK Then
                        Exit Sub
                    End If
                    filename = openFileDialog1.FileName 'get filename from dialog
                    If filename = "" Then Exit Sub

                    'check for valid image file
                    FileOpen(1, filename, OpenMode.Input)
                    ' The first line must be the "[EEPROM]" marker that Save writes. The next line
                    ' is the bracketed id, followed by the two data rows used below.
                    If LineInput(1) <> "[EEPROM]" Then
                        MsgBox("Invalid EEPROM image file")
                        FileClose(1)
                        Exit Sub
                    End If
                    lName = LineInput(1)
                    uTime = LineInput(1)
                    lTime = LineInput(1)
                    ' Two more lines are read and discarded, so a file shorter than six lines
                    ' throws at end of file and is reported by the Catch.
                    dumData = LineInput(1)
                    dumData = LineInput(1)
                    FileClose(1)
            Catch ex As Exception
                'display error message
                MessageBox.Show(ex.Message)
                ' File number 1 is closed here too, so Save and later opens can reuse the same
                ' file number.
                FileClose(1)
                Exit Sub
            End Try

            ' Mid drops the first and last characters, removing the brackets Save put around the
            ' id. For example, "[1234]" is shown as "1234".
            tempString = "Clone from miniSUR s/n " & Mid(lName, 2, Len(lName) - 2) & " ?"
            If MsgBox(tempString, MsgBoxStyle.YesNo, Title:="Clone") = MsgBoxResult.No Then Exit Sub
            SURoutputText.Text = ""
            ' Positions 6 and 7 of the upper row hold the version byte. The clone is refused
            ' before any write unless it equals the connected unit's version, or as an invalid
            ' file when they are not hex.
            Try
                If Convert.ToInt16(Mid(uTime, 6, 2), 16) <> SURversion Then   'get version number 
                    MsgBox("Version numbers do not match!")
                    Exit Sub
                End If
            Catch ex As Exception
                MsgBox("Invalid EEPROM image file")
                Exit Sub
            End Try

            ' Each byte in a row takes three characters (two hex digits and a separator), with
            ' byte k starting at 6+k*3. The version byte sits at position 6 (k=0), so k=1 reads
            ' position 9 and k=15 reads position 51. These go to addresses "01" through "0f".
            For k = 1 To 15
                tempString = Mid(uTime, 6 + k * 3, 2)
                WriteEE("0" + Hex(k), tempString)   'write to upper channel
                dumData = ReadEE("0" + Hex(k))   'read the newly written upper channel
                ' Every read-back is appended with a trailing comma, so the output box shows the
                ' sequence of bytes as the unit reports them.
                SURoutputText.Text = SURoutputText.Text + dumData + ","
                ToolStripProgressBarDownload.Value += 1
                Me.Refresh()
            Next

            ' The lower row uses k=0 to 12, reading positions 6 to 42 and writing addresses "10"
            ' through "1c". Together with the upper row, the progress bar advances 28 times.
            For k = 0 To 12
                tempString = Mid(lTime, 6 + k * 3, 2)
                WriteEE("1" + Hex(k), tempString)   'write to lower channel
                dumData = ReadEE("1" + Hex(k))   'read the newly written lower channel
                SURoutputText.Text = SURoutputText.Text + dumData + ","
                ToolStripProgressBarDownload.Value += 1
                Me.Refresh()
            Next
            ' After a full clone, ResetAndRefresh is called, just as after factory reset, erase
            ' and reconnect.
            ResetAndRefresh()
        Else
            MsgBox("'Connect' miniSURT before proceding")
        End If
        ' The status strip is refreshed on the paths that reach the end, but not after an early
        ' Exit Sub.
        ToolStripStatusSUR.Text = SURstatus
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Saves the unit's EEPROM listing to a text file in the format Open expects: "[EEPROM]", the
    ''' bracketed SURid, each line the unit sends in reply to "w?", then "[END]".
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        If SURstatus = "Connected" Then 'don't allow od SURT is not connected
            Dim i As Short
            firsttworecords = 0

            Dim saveFileDialog1 As New SaveFileDialog()
            Dim filename As String

            saveFileDialog1.Filter = "Text Files (*.txt)|*.txt"
            saveFileDialog1.DefaultExt = ".txt"
            saveFileDialog1.InitialDirectory = StudyPath
            saveFileDialog1.FileName = "SUR_EE_" & SURid & ".txt"
            If saveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            filename = saveFileDialog1.FileName
            If filename = "" Then Exit Sub

            FileOpen(1, filename, OpenMode.Output)
            Me.Refresh()
            PrintLine(1, "[EEPROM]")
            PrintLine(1, "[" & SURid & "]")

            Try
                SURcommand("w?")   'send show command to SUR
                instring = ""
                ' Polls for up to 50 x 20 ms, about one second. The loop stops early once more
                ' than 840 bytes are waiting.
                For i = 1 To 50 'initial wait until sur respsonds
                    System.Threading.Thread.Sleep(20)
                    If serialPort.BytesToRead > 840 Then
                        Exit For
                    End If
                Next

                instring = ""
                ' After one more 20 ms pause, the byte count is taken, and exactly that many bytes
                ' are read.
                Thread.Sleep(20)  'give a brief delay to allow all data to arrive
                rcount = serialPort.BytesToRead   'get final byte count
                ' A reply of 840 bytes or fewer is treated as a read error, and the file keeps
                ' only its two header lines.
                If serialPort.BytesToRead > 840 Then
                    serialPort.Read(readbuffer, 0, rcount)
                Else
                    MsgBox("Read Error")
                    FileClose(1)
                    Exit Sub
                End If
                instring = ""
                ' Starting at 3 skips the first two received bytes. CR and LF are dropped, and
                ' each LF ends a line that is written out. Text after the final LF is never
                ' written.
                For i = 3 To rcount
                    If (readbuffer(i - 1) <> vbLf And readbuffer(i - 1) <> vbCr) Then  'ignore line feeds and carriage returns
                        instring = instring & readbuffer(i - 1)

                    End If
                    If (readbuffer(i - 1) = vbLf) Then

                        PrintLine(1, instring)
                        instring = ""

                    End If
                Next
                ' Open stops reading before this marker, so it only ends the file.
                PrintLine(1, "[END]")    'insert a [END] notation
            Catch ex As Exception
                ' A serial or file error marks the link as Error, but the file is still closed
                ' below.
                SURstatus = "Error"
            End Try

            FileClose(1)
            SURoutputText.Text = "Done"
        Else
            MsgBox("'Connect' miniSURT before proceding")
        End If
        ToolStripStatusSUR.Text = SURstatus
    End Sub

    ''' <summary>
    ''' When already connected, the unit is reset and refreshed; otherwise ConnectSync is tried.
    ''' Debug mode is switched off in the UI either way.
    ''' </summary>
    Private Sub ConnectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectToolStripMenuItem.Click
        DebugOnButton.Text = "Debug On"                             'make sure debug is set to off
        DebugTB.BackColor = System.Drawing.SystemColors.ButtonShadow
        If SURstatus = "Connected" Then
            ResetAndRefresh()
        Else
            ConnectSync()
        End If
        ToolStripStatusSUR.Text = SURstatus
        Me.Refresh()
    End Sub

    Private Sub SetSURTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetSURTimeToolStripMenuItem.Click
        Dim hourStr As String
        Dim min As String
        Dim sec As String
        Dim mon As String
        Dim dayStr As String
        Dim yea As String

        If SURstatus = "Connected" Then
            ' Local PC time is used here; ZuluToolStripMenuItem_Click sends UTC instead.
            PCdatetime = Date.Now   'put PC time into datetime variable

            ' Str puts a leading space before positive numbers, and LTrim removes it. Mid from
            ' position 3 then keeps the last two digits of a four-digit year.
            yea = LTrim(Str(PCdatetime.Year))
            yea = Mid(yea, 3)                         'convert to two digit year string

            mon = LTrim(Str(PCdatetime.Month))      'month string
            ' Each field is padded to two digits, so month 7 becomes "07". The same applies to
            ' day, hour, minute and second.
            If Len(mon) = 1 Then mon = "0" & mon    'complete string

            dayStr = LTrim(CStr(PCdatetime.Day))        'day string
            If Len(dayStr) = 1 Then dayStr = "0" & dayStr    'complete string

            hourStr = LTrim(Str(PCdatetime.Hour))
            If Len(hourStr) = 1 Then hourStr = "0" & hourStr

            min = LTrim(Str(PCdatetime.Minute))      'ditto for minutes string
            If Len(min) = 1 Then min = "0" & min      'complete it

            sec = LTrim(Str(PCdatetime.Second))      'seconds string
            If Len(sec) = 1 Then sec = "0" & sec    'complete string
            '---------------------------------------------------------------------

            Me.Cursor = Cursors.WaitCursor
            ' WriteTime takes the fields in the order hour, minute, second, month, day, year.
            WriteTime(hourStr, min, sec, mon, dayStr, yea)
            Me.Cursor = Cursors.Default
            ' The message shows the PC time captured before the write, not a value read back from
            ' the unit.
            MsgBox("Time set to " & PCdatetime & ".", , "Set Time")
        Else
            MsgBox("'Connect' miniSURT before proceding")
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Identical to SetSURTimeToolStripMenuItem_Click, except that it sends UTC time.
    ''' </summary>
    Private Sub ZuluToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZuluToolStripMenuItem.Click
        Dim hourStr As String
        Dim min As String
        Dim sec As String
        Dim mon As String
        Dim dayStr As String
        Dim yea As String
        If SURstatus = "Connected" Then
            ' UtcNow is the only difference from the local-time handler. All formatting below is
            ' the same.
            PCdatetime = Date.UtcNow   'put PC time into datetime variable


            yea = LTrim(Str(PCdatetime.Year))
            yea = Mid(yea, 3)                         'convert to two digit year string

            mon = LTrim(Str(PCdatetime.Month))      'month string
            If Len(mon) = 1 Then mon = "0" & mon    'complete string

            dayStr = LTrim(CStr(PCdatetime.Day))        'day string
            If Len(dayStr) = 1 Then dayStr = "0" & dayStr    'complete string

            hourStr = LTrim(Str(PCdatetime.Hour))
            If Len(hourStr) = 1 Then hourStr = "0" & hourStr

            min = LTrim(Str(PCdatetime.Minute))      'ditto for minutes string
            If Len(min) = 1 Then min = "0" & min      'complete it

            sec = LTrim(Str(PCdatetime.Second))      'seconds string
            If Len(sec) = 1 Then sec = "0" & sec    'complete string

            Me.Cursor = Cursors.WaitCursor
            WriteTime(hourStr, min, sec, mon, dayStr, yea)
            Me.Cursor = Cursors.Default
            MsgBox("Time set to " & PCdatetime & ".", , "Set Time")
        Else
            MsgBox("'Connect' miniSURT before proceding")
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' After an OK/Cancel confirmation, a single byte "00" is written to address 00, and the unit
    ''' is then reset and refreshed.
    ''' </summary>
    Private Sub RestoreFactoryDefaultsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreFactoryDefaultsToolStripMenuItem.Click
        If SURstatus = "Connected" Then 'don't allow od SURT is not connected
            If MsgBox("Reset miniSURT to Factory Defaults?", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            WriteEE("00", "00")  'factory default channel
            ResetAndRefresh()
        Else
            MsgBox("'Connect' miniSURT before proceding")
        End If
        ' The cursor is restored on both branches, even though only the connected path sets it to
        ' wait.
        Me.Cursor = Cursors.Default
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Downloads raw data line by line with ReadLine and writes it to a text file. A line
    ''' containing "*" ends a block: it gets a "c" reply and advances the progress bar. A line
    ''' containing "q" ends the download.
    ''' </summary>
    Private Sub DownloadDataToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadStripMenuItem.Click
        Dim instring As String
        Dim atEnd As Boolean
        Dim filename As String
        Dim outFile As StreamWriter
        Dim recnum As Integer
        Dim sendStar As Boolean
        Dim timeouts As Integer

        instring = ""

        If SURstatus = "Connected" Then 'don't allow od SURT is not connected

            sendStar = False
            ' firsttworecords is reset here, as in Save, before any data is read.
            firsttworecords = 0

            filename = ""

            Dim saveFileDialog1 As New SaveFileDialog()
            saveFileDialog1.Filter = "Text Files (*.txt)|*.txt"    'text files only
            saveFileDialog1.DefaultExt = ".txt"
            saveFileDialog1.FileName = "SUR_raw_" & SURid & ".txt"
            saveFileDialog1.InitialDirectory = StudyPath
            If saveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            filename = saveFileDialog1.FileName
            If filename = "" Then Exit Sub
            '---------------------------------------------------------------------
            'open a temporary file to dump the data to be sorted
            Try
                outFile = New StreamWriter(filename)
            Catch
                MsgBox("Error creating temporary file")
                Exit Sub
            End Try
            '-------------------------------------------------------------------------------

            'download the SUR raw data and save into a file

            ToolStripStatusSUR.Text = "downloading..."
            Me.Refresh()

            ' recnum counts only the lines actually written to the file and is shown in the status
            ' strip after each block.
            recnum = 0

            Try
                ToolStripProgressBarDownload.Value = 0        'initialize the progress bar
                instring = ""       'clear the input buffer  
                atEnd = False
                serialPort.Write(vbCr)  'clear request if any
                rcount = 0

                SURcommand("d")                 'command to send data

            Catch ex As Exception
                MsgBox("download error")
                outFile.Close()
                Exit Sub
            End Try
            '---------------------------------------------------------------------
            Me.Cursor = Cursors.WaitCursor

            Do
                instring = ""   'clear instring
                rcount = 0
                ' Each ReadLine waits at most one second. A timeout sets rcount to -1 for this pass
                ' and cancels any pending "c" reply; after ten in a row the link counts as lost and
                ' the download ends with status Error.
                serialPort.ReadTimeout = 1000
                Try
                    instring = serialPort.ReadLine()
                    ' A successful read clears the timeout run, so only ten consecutive timeouts
                    ' end the download. timeouts starts at 0 as a VB local.
                    timeouts = 0
                    If InStr(instring, "*") > 0 Then  'have we reached the end of the buffer?
                        sendStar = True
                    End If
                    ' atEnd is set before the write check below, so the "q" line itself is never
                    ' written to the file.
                    If InStr(instring, "q") > 0 Then  'have we reached the end of the buffer?
                        atEnd = True
                    End If
                Catch ex As Exception
                    rcount = -1
                    sendStar = False
                    timeouts = timeouts + 1
                    If timeouts = 10 Then
                        SURstatus = "Error"
                        atEnd = True
                    End If
                End Try

                ' rcount is reset to 0 on each pass and becomes -1 only when ReadLine failed, so
                ' nothing is written or acknowledged on that pass.
                If rcount > -1 Then  'did we get a lf terminated string?
                    If sendStar = True Then
                        serialPort.Write("c") 'request the stop bit
                        sendStar = False
                    End If
                    ' ReadLine strips only the port's NewLine sequence, so any remaining CR or LF
                    ' is removed here before the length test.
                    instring = Replace(instring, vbLf, "")
                    instring = Replace(instring, vbCr, "")

                    Try
                        ' Lines of one character or less, block-end lines with "*", and anything
                        ' after the end marker are left out of the file.
                        If Len(instring) > 1 And InStr(instring, "*") = 0 And atEnd = False Then
                            outFile.WriteLine(instring)
                            recnum = recnum + 1
                        End If
                        If InStr(instring, "*") > 0 Then  'have we reached the end of the buffer?
                            ToolStripProgressBarDownload.Value = ToolStripProgressBarDownload.Value + 1
                            ' The bar shows block count modulo 100: after reaching 100 it goes
                            ' back to 0.
                            If ToolStripProgressBarDownload.Value > 99 Then ToolStripProgressBarDownload.Value = 0    'check for overrun of progress bar
                            ToolStripStatusSUR.Text = "downloaded " & Str(recnum)
                            Me.Refresh()
                        End If

                    Catch ex As Exception
                        SURstatus = "Error"
                        Me.Cursor = Cursors.Default
                    End Try
                End If
            Loop While atEnd = False
            ' The writer is closed whether the loop ended on "q" or after ten timeouts, so partial
            ' data is kept in the file.
            outFile.Close()
            Me.Cursor = Cursors.Default
            SURoutputText.Text = "Done"
            ToolStripProgressBarDownload.Value = 0
        Else
            MsgBox("'Connect' miniSURT before proceding")
        End If
        ToolStripStatusSUR.Text = SURstatus
    End Sub

    ''' <summary>
    ''' Erases unit memory only after the user types YES in the input box. It then sends "s" and
    ''' resets and refreshes the unit.
    ''' </summary>
    Private Sub EraseSURMemoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SUReraseStripMenuItem.Click
        Dim retVal As String
        If SURstatus = "Connected" Then 'don't allow od SURT is not connected
            retVal = InputBox("Are you Sure? If so, type YES", "About to Erase SUR Memory")
            If retVal <> "YES" Then
                MsgBox("Memory Erase Failed:  You must type 'YES' in capital letters")
                Exit Sub
            End If
            Try

                SURcommand("s")
                ' "Memory Erased" is shown once the command has been sent, without waiting for a
                ' reply from the unit.
                SURoutputText.Text = "Memory Erased"
                SURoutputText.Refresh()
                ResetAndRefresh()

            Catch ex As Exception
                SURstatus = "Error"
            End Try
        Else
            MsgBox("'Connect' miniSURT before proceding")
        End If
        Me.Refresh()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        ' Show opens the About box modelessly, so the main form stays usable.
        Dim AboutBox As New About()
        AboutBox.Show()    'show the About Box
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Closing the port is attempted and any exception is ignored, so the application always
        ' reaches Exit.
        Try
            serialPort.Close()
        Catch ex As Exception
        End Try
        System.Windows.Forms.Application.Exit()
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if it is wired up elsewhere. Its body
    ''' matches LaunchHelpToolStripMenuItem_Click.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Process.Start(Application.StartupPath & "\miniSURTsoftHelp.chm")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub LaunchHelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LaunchHelpToolStripMenuItem.Click
        Try
            ' Process.Start opens the .chm next to the executable with the program registered for
            ' that file type, and any failure is shown as a message.
            Process.Start(Application.StartupPath & "\miniSURTsoftHelp.chm")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
