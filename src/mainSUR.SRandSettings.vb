' Talks to a serial-connected miniSURT receiver from the main form in three ways. It downloads
' stored SR records into a CSV file, writes single settings (frequency tolerance and an ignore bit
' mask) with WriteEE and reads them back with ReadEE, and runs the connect handshake that fills in
' the receiver's identity. All of it shares serialPort, readbuffer and rcount with the rest of the
' form. SURstatus gates every action: each one refuses to start unless it reads "Connected", and a
' settings write goes on to the read-back only while SURstatus is not "Error". SURfreqTol,
' SURignore and EEimage take the value the receiver returns, not the value the user picked.
Imports System.Math
Imports System.IO
Imports System.Threading
Imports SonoBtleLibrary
Partial Public Class mainSUR
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Downloads SR records into a CSV file the user chooses. It sends "d", then reads lines with a
    ''' one-second timeout until a line containing "q" arrives or a read times out. The first usable
    ''' line is a header: its first comma field becomes the Receiver column of every row, and its
    ''' second is kept as swID. Later lines are fixed-width hex records decoded by position. Any
    ''' line containing "*" is answered with "c" and moves the progress bar.
    ''' </summary>
    Private Sub SRdownloadStripMenuItem_Click(sender As Object, e As EventArgs) Handles SRdownloadStripMenuItem.Click
        Dim line = ""
        Dim FDline = ""
        Dim i, t As Integer
        Dim sendStar As Boolean
        Dim lby As Integer
        Dim idStr As String
        Dim telemetryStr As String
        Dim Telemetry As UInt32
        Dim telemetryind As UInt32

        Dim readSR As Boolean

        Dim alarm As UInt32

        readSR = False

        Dim headers As String
        headers = "Receiver,Rec#,Time,Date,Freq,Type,ID,Telemetry,Gain"

        Dim swID As String
        swID = ""
        Dim gainstr As String

        If SURstatus <> "Connected" Then
            MsgBox("'Connect' miniSURT before proceding")
            ToolStripStatusSUR.Text = SURstatus
            Exit Sub
        End If

        If MsgBox("Download SR records?", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then readSR = True
        If Not readSR Then Exit Sub

        firsttworecords = 0

        Dim laps As Integer

        Dim outf As StreamWriter

        Dim nline, outfilenm As String

        Dim eof As Boolean

        Dim saveFileDialogOUT As New SaveFileDialog

        saveFileDialogOUT.Filter = "Text Files (*.csv, *.txt)|*.csv;*.txt"
        saveFileDialogOUT.DefaultExt = ".csv"
        ' The default name uses SURid, which Get_mini_info sets from the "v" reply; it stays blank
        ' when that reply was ten characters or fewer.
        saveFileDialogOUT.FileName = "SUR_SR_" & SURid & ".csv"
        saveFileDialogOUT.InitialDirectory = StudyPath
        If saveFileDialogOUT.ShowDialog <> DialogResult.OK Then Exit Sub
        outfilenm = saveFileDialogOUT.FileName

        If outfilenm = "" Then Exit Sub
        Try
            ' If the output file can't be created, the handler ends before anything is sent to the
            ' receiver.
            outf = New StreamWriter(outfilenm)
        Catch
            MsgBox("Error creating temporary file")
            Exit Sub
        End Try
        ToolStripStatusSUR.Text = "downloading..."
        Refresh()
        i = 0
        laps = 0
        Cursor = Cursors.WaitCursor
        Try
            ' Stale input is dropped and a bare CR is sent before the "d" command, so earlier
            ' traffic doesn't reach the first ReadLine.
            serialPort.DiscardInBuffer()
            serialPort.Write(vbCr)
            ToolStripProgressBarDownload.Value = 0


            line = ""
            sendStar = False
            rcount = 0
            outf.WriteLine(headers)
            SURcommand("d")

            Do
                line = ""
                ' Each ReadLine waits at most one second. A timeout sets rcount to -1, which ends
                ' the loop below, so a silent receiver finishes the download instead of blocking
                ' it.
                serialPort.ReadTimeout = 1000
                Try
                    line = serialPort.ReadLine()
                    ' A "*" anywhere in the line calls for a "c" reply and a "q" anywhere marks
                    ' the end; both flags are set from the raw line before it is trimmed or
                    ' parsed.
                    If InStr(line, "*") > 0 Then sendStar = True
                    If InStr(line, "q") > 0 Then eof = True
                Catch ex As Exception
                    rcount = -1
                    sendStar = False
                End Try

                If rcount > -1 Then
                    If sendStar Then
                        serialPort.Write("c")
                        sendStar = False
                    End If
                    line = Replace(line, vbLf, "")
                    line = Replace(line, vbCr, "")
                    If Len(line) > 1 Then
                        ' laps stays 0 until the header line is seen, and lines containing ">>"
                        ' are skipped while waiting for it. After that, laps counts the header
                        ' plus each written row, so the status text shows rows + 1.
                        If laps = 0 Then
                            If InStr(line, ">>") = 0 Then
                                ' The header needs at least two comma fields; with fewer, arr(1)
                                ' throws and the outer Catch sets SURstatus to "Error".
                                Dim arr() As String = Split(line, ",")
                                FDline = arr(0)
                                swID = arr(1)
                                laps = laps + 1
                            End If
                        Else

                            ' The line that carries "q" is never written, even if it also holds
                            ' record characters.
                            If Mid(line, 1, 1) <> "*" And eof = False Then
                                ' Record layout by 1-based position: 1-2 are the hex record
                                ' number, 3-8 the time as hh:mm:ss, 9-14 the date in pairs, 15 the
                                ' gain character, 16 the type digit, 17-18 the hex frequency, and
                                ' 19 onward the ID and telemetry, laid out by type. For example,
                                ' "0A" at 1-2 becomes 10 and "96" at 17-18 becomes "150.0".
                                nline = FDline & ","
                                nline = nline & Val("&h" + Mid(line, 1, 2)) & ","
                                nline = nline & Mid(line, 3, 2) & ":"
                                nline = nline & Mid(line, 5, 2) & ":"
                                nline = nline & Mid(line, 7, 2) & ","
                                nline = nline & Mid(line, 9, 2) & "/"
                                nline = nline & Mid(line, 11, 2) & "/"
                                nline = nline & Mid(line, 13, 2) & ","
                                nline = nline & Val("&h" + Mid(line, 17, 2)) & ".0" & ","
                                nline = nline & Mid(line, 16, 1) & ","

                                lby = Val(Mid(line, 16, 1))
                                ' This is the ID for types not matched below: eight hex digits
                                ' from position 19, with a negative result shifted up by 65536.
                                t = Val("&h" & Mid(line, 19, 8))

                                If t < 0 Then t = 65536 + t
                                idStr = CStr(t)
                                telemetryStr = ""
                                ' Type 7 has no ID; its telemetry is the byte at 25-26.
                                If lby = 7 Then
                                    idStr = ""
                                    telemetryStr = Val("&h" & Mid(line, 25, 2))
                                ElseIf lby = 1 Then
                                    Dim hexstr1 As String
                                    hexstr1 = Mid(line, 23, 4)
                                    ' Both start over for each record, so a word from &HD400 to
                                    ' &HDC00 gives ID 0 and a blank Telemetry column.
                                    telemetryind = 999
                                    alarm = 0
                                    ' Type 1 packs a word at 23-26. Above &HDC00, the ID is the
                                    ' low 9 bits plus &H200 for each 512 step past &HDC00, and
                                    ' there is no telemetry: &HDE05 gives 5 + 512 × (111 - 110) =
                                    ' 517. Below &HD400, the low 9 bits are the ID and the bits
                                    ' above them the telemetry: &H0C07 gives ID 7 and telemetry 6.
                                    ' A non-hex word throws and ends the download through the
                                    ' outer Catch.
                                    Telemetry = Convert.ToUInt32(hexstr1, 16)
                                    If Telemetry > &HDC00 Then
                                        alarm = (Telemetry And &H1FF) + (&H200 * ((Telemetry >> 9) - 110))
                                    ElseIf Telemetry < &HD400 Then
                                        alarm = (Telemetry And &H1FF)
                                        telemetryind = (Telemetry >> 9)



                                    End If
                                    idStr = alarm
                                    If telemetryind = 999 Then
                                        telemetryStr = ""
                                    Else
                                        telemetryStr = telemetryind
                                    End If


                                ElseIf lby = 6 Then
                                    ' Type 6 has a telemetry byte at 23-24 and an ID byte at
                                    ' 25-26.
                                    telemetryStr = Val("&h" & Mid(line, 23, 2))
                                    idStr = Val("&h" & Mid(line, 25, 2))
                                ElseIf lby = 3 Then
                                    ' Type 3 takes telemetry from the four hex digits at 19-22 and
                                    ' the ID from the four at 23-26; a negative ID is shifted by
                                    ' 65536, so -1 becomes 65535.
                                    telemetryStr = Val("&h" & Mid(line, 19, 4))
                                    t = Val("&h" & Mid(line, 23, 4))

                                    If t < 0 Then t = 65536 + t
                                    idStr = CStr(t)
                                ElseIf lby = 0 Then
                                    ' Type 0 takes telemetry from the hex byte at 21-22 less 60,
                                    ' so "5A" (90) gives 30; its ID is the four hex digits at
                                    ' 23-26.
                                    telemetryStr = Val("&h" & Mid(line, 21, 2)) - 60
                                    idStr = CStr(Val("&h" & Mid(line, 23, 4)))

                                End If
                                gainstr = ""
                                ' Only when the header's second field is exactly "$35" are
                                ' positions 27-34 read, as eight hex digits, into an extra column
                                ' that follows the Gain column.
                                If swID = "$35" Then
                                    gainstr = Convert.ToUInt32(Mid(line, 27, 8), 16)

                                End If

                                ' idStr goes in the ID column, telemetryStr in the Telemetry column,
                                ' and character 15 under Gain.
                                nline = nline & idStr

                                nline = nline & "," & telemetryStr & ","
                                nline = nline & Mid(line, 15, 1)
                                If swID = "$35" Then
                                    nline = nline & "," & gainstr


                                End If


                                outf.WriteLine(nline)
                                laps = laps + 1
                            End If

                        End If
                    End If
                Else
                    Exit Do
                End If
                ' Each "*" line moves the bar up by one, wrapping to 0 after 99, and every second
                ' one refreshes the row count in the status strip.
                If InStr(line, "*") > 0 Then
                    ToolStripProgressBarDownload.Value = ToolStripProgressBarDownload.Value + 1
                    i = i + 1
                    If ToolStripProgressBarDownload.Value > 99 Then ToolStripProgressBarDownload.Value = 0
                    If Int(i / 2) = i / 2 Then
                        ToolStripStatusSUR.Text = "downloaded " & Str(laps)
                        Refresh()
                    End If
                End If

            Loop Until eof
        Catch ex As Exception
            ' A serial or parsing failure leaves SURstatus at "Error" and sends an empty command;
            ' the file is still closed below with the rows written so far.
            SURstatus = "Error"
            SURcommand("")
            Cursor = Cursors.Default

        End Try
        outf.Close()

        Cursor = Cursors.Default

        SURoutputText.Text = "Done"
        ToolStripProgressBarDownload.Value = 0
        ToolStripStatusSUR.Text = SURstatus

    End Sub

    ''' <summary>
    ''' Lets the user pick a frequency tolerance and writes it as two hex digits, so 12 is sent as
    ''' "0C". It then reads the slot back, and SURfreqTol, EEimage and the label take the value from
    ''' that reply. Each step after the write runs only while SURstatus is not "Error".
    ''' </summary>
    Private Sub FreqTolLabel_Click(sender As Object, e As EventArgs) Handles FreqTolLabel.Click

        If SURstatus <> "Connected" Then
            MsgBox("'Connect' miniSURT before proceding")
            Exit Sub
        End If

        Try

            ' The dialog opens at the current value; a value outside the control's range throws
            ' and ends up in the Catch.
            FQTOLDialog.FQTOLNumericUpDown.Value = SURfreqTol
            FQTOLDialog.ShowDialog()

            If FQTOLDialog.DialogResult = vbOK Then
                Dim hexStr As String
                hexStr = Hex(Int(FQTOLDialog.FQTOLNumericUpDown.Value))
                If Len(hexStr) = 1 Then hexStr = "0" & hexStr

                Cursor = Cursors.WaitCursor

                WriteEE(Hex(EE_FQTOL), hexStr)

                If SURstatus <> "Error" Then
                    hexStr = ReadEE(Hex(EE_FQTOL))
                    SURoutputText.Text = hexStr
                    If SURstatus <> "Error" Then

                        ' Characters 4-5 of the ReadEE reply hold the stored byte, so the value
                        ' the form keeps is the receiver's, not the dialog's.
                        SURfreqTol = Convert.ToInt16(Mid(hexStr, 4, 2), 16)
                        EEimage(EE_FQTOL) = SURfreqTol
                        FreqTolLabel.Text = Str(SURfreqTol)
                    End If
                End If

            End If
            Cursor = Cursors.Default
            Refresh()
        Catch
            MsgBox("Data Error")

        End Try

    End Sub
 
    ''' <summary>
    ''' A checked box means SR2 records are not ignored. The bSR2 bits are cleared from a copy of
    ''' SURignore and added back only when the box is unchecked, then the whole mask is written and
    ''' read back. Nothing runs while ProgChecking is True. With SURignore = &amp;H0B and a flag of
    ''' &amp;H02, the subtraction gives &amp;H09, and an unchecked box makes it &amp;H0B again.
    ''' </summary>
    Private Sub CB_SR2_CheckedChanged(sender As Object, e As EventArgs) Handles CB_SR2.CheckedChanged
        Dim hexStr As String

        If Not ProgChecking Then

            Dim ignore As Int16

            ' Subtracting the ANDed bits clears just the flag's bits, whether or not they were
            ' set, so adding the flag back can't carry into other bits.
            ignore = SURignore - (SURignore And bSR2)
            If SURstatus <> "Connected" Then
                MsgBox("'Connect' miniSURT before proceding")
                Exit Sub
            End If
            If Not CB_SR2.Checked Then ignore = ignore + bSR2

            Try
                hexStr = Hex(ignore)

                ' Padding keeps the mask at two hex digits, so 9 is sent as "09".
                If Len(hexStr) = 1 Then hexStr = "0" & hexStr

                Cursor = Cursors.WaitCursor
                WriteEE(Hex(EE_IGNOR), hexStr)

                If SURstatus <> "Error" Then
                    hexStr = ReadEE(Hex(EE_IGNOR))
                    SURoutputText.Text = hexStr
                    If SURstatus <> "Error" Then

                        ' The state kept is what the receiver reports back, not what was sent, and
                        ' characters 4-5 of the ReadEE reply hold the byte.
                        SURignore = Convert.ToInt16(Mid(hexStr, 4, 2), 16)
                        EEimage(EE_IGNOR) = SURignore
                    End If
                End If
                Cursor = Cursors.Default
                Refresh()
            Catch
                MsgBox("Data Error")

            End Try
        End If
    End Sub

    ''' <summary>
    ''' This is the same read-modify-write of the ignore mask as CB_SR2_CheckedChanged, applied to
    ''' the bSR6 bits.
    ''' </summary>
    Private Sub CB_SR6_CheckedChanged(sender As Object, e As EventArgs) Handles CB_SR6.CheckedChanged
        Dim hexStr As String

        If Not ProgChecking Then

            Dim ignore As Int16

            ignore = SURignore - (SURignore And bSR6)
            If SURstatus <> "Connected" Then
                MsgBox("'Connect' miniSURT before proceding")
                Exit Sub
            End If
            If Not CB_SR6.Checked Then ignore = ignore + bSR6

            Try
                hexStr = Hex(ignore)

                If Len(hexStr) = 1 Then hexStr = "0" & hexStr

                Cursor = Cursors.WaitCursor
                WriteEE(Hex(EE_IGNOR), hexStr)

                If SURstatus <> "Error" Then
                    hexStr = ReadEE(Hex(EE_IGNOR))
                    SURoutputText.Text = hexStr
                    If SURstatus <> "Error" Then

                        SURignore = Convert.ToInt16(Mid(hexStr, 4, 2), 16)
                        EEimage(EE_IGNOR) = SURignore
                    End If
                End If
                Cursor = Cursors.Default
                Refresh()
            Catch
                MsgBox("Data Error")

            End Try
        End If
    End Sub

    ''' <summary>
    ''' This is the same read-modify-write of the ignore mask as CB_SR2_CheckedChanged, applied to
    ''' the bSR8 bits.
    ''' </summary>
    Private Sub CB_SR8_CheckedChanged(sender As Object, e As EventArgs) Handles CB_SR8.CheckedChanged
        Dim hexStr As String
        If Not ProgChecking Then

            Dim ignore As Int16

            ignore = SURignore - (SURignore And bSR8)
            If SURstatus <> "Connected" Then
                MsgBox("'Connect' miniSURT before proceding")
                Exit Sub
            End If
            If Not CB_SR8.Checked Then ignore = ignore + bSR8

            Try
                hexStr = Hex(ignore)

                If Len(hexStr) = 1 Then hexStr = "0" & hexStr

                Cursor = Cursors.WaitCursor
                WriteEE(Hex(EE_IGNOR), hexStr)

                If SURstatus <> "Error" Then
                    hexStr = ReadEE(Hex(EE_IGNOR))
                    SURoutputText.Text = hexStr
                    If SURstatus <> "Error" Then

                        SURignore = Convert.ToInt16(Mid(hexStr, 4, 2), 16)
                        EEimage(EE_IGNOR) = SURignore
                    End If
                End If
                Cursor = Cursors.Default
                Refresh()
            Catch
                MsgBox("Data Error")

            End Try
        End If
    End Sub

    ''' <summary>
    ''' This is the same read-modify-write of the ignore mask as CB_SR2_CheckedChanged, applied to
    ''' the bOPX bits.
    ''' </summary>
    Private Sub CB_OPx_CheckedChanged(sender As Object, e As EventArgs) Handles CB_OPx.CheckedChanged
        Dim hexStr As String
        If Not ProgChecking Then

            Dim ignore As Int16

            ignore = SURignore - (SURignore And bOPX)
            If SURstatus <> "Connected" Then
                MsgBox("'Connect' miniSURT before proceding")
                Exit Sub
            End If
            If Not CB_OPx.Checked Then ignore = ignore + bOPX

            Try
                hexStr = Hex(ignore)

                If Len(hexStr) = 1 Then hexStr = "0" & hexStr

                Cursor = Cursors.WaitCursor
                WriteEE(Hex(EE_IGNOR), hexStr)

                If SURstatus <> "Error" Then
                    hexStr = ReadEE(Hex(EE_IGNOR))
                    SURoutputText.Text = hexStr
                    If SURstatus <> "Error" Then

                        SURignore = Convert.ToInt16(Mid(hexStr, 4, 2), 16)
                        EEimage(EE_IGNOR) = SURignore
                    End If
                End If
                Cursor = Cursors.Default
                Refresh()
            Catch
                MsgBox("Data Error")

            End Try
        End If
    End Sub

    ''' <summary>
    ''' This is the same read-modify-write of the ignore mask as CB_SR2_CheckedChanged, applied to
    ''' the bACT bits.
    ''' </summary>
    Private Sub CB_ACT_CheckedChanged(sender As Object, e As EventArgs) Handles CB_ACT.CheckedChanged
        Dim hexStr As String
        If Not ProgChecking Then

            Dim ignore As Int16

            ignore = SURignore - (SURignore And bACT)
            If SURstatus <> "Connected" Then
                MsgBox("'Connect' miniSURT before proceding")
                Exit Sub
            End If
            If Not CB_ACT.Checked Then ignore = ignore + bACT

            Try
                hexStr = Hex(ignore)

                If Len(hexStr) = 1 Then hexStr = "0" & hexStr

                Cursor = Cursors.WaitCursor
                WriteEE(Hex(EE_IGNOR), hexStr)

                If SURstatus <> "Error" Then
                    hexStr = ReadEE(Hex(EE_IGNOR))
                    SURoutputText.Text = hexStr
                    If SURstatus <> "Error" Then

                        SURignore = Convert.ToInt16(Mid(hexStr, 4, 2), 16)
                        EEimage(EE_IGNOR) = SURignore
                    End If
                End If
                Cursor = Cursors.Default
                Refresh()
            Catch
                MsgBox("Data Error")

            End Try
        End If
    End Sub

    ''' <summary>
    ''' When already connected, No calls ResetAndRefresh without reconnecting, Yes runs ConnectSync
    ''' again and Cancel does nothing. When not connected, Timer1 is stopped and the debug controls
    ''' are reset before ConnectSync runs.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim ans As Int16


        DebugTB.BackColor = SystemColors.ButtonShadow

        If SURstatus = "Connected" Then

            ans = MsgBox("New connection?", MsgBoxStyle.YesNoCancel)
            If ans = vbCancel Then Exit Sub
            If ans = vbNo Then
                ResetAndRefresh()
            End If
            If ans = vbYes Then
                ConnectSync()
            End If

        Else

            Timer1.Enabled = False
            DebugOnButton.Text = "Debug On"
            DebugTB.BackColor = SystemColors.ButtonShadow
            Refresh()
            ConnectSync()
        End If
        ToolStripStatusSUR.Text = SURstatus
        Refresh()

    End Sub

    ''' <summary>
    ''' Handshake over a port it does not open itself. It waits for the port, sends CR, and takes
    ''' any reply longer than three characters (minus CR, LF and "-") as the receiver's time text;
    ''' that reply is what marks the link "Connected". It then sends "v" to read the identity and
    ''' record count. If connectForm.CB1 is checked, it also sets the receiver clock to the PC's UTC
    ''' time.
    ''' </summary>
    Private Sub Get_mini_info()


        Dim infoText As String
        Dim i As Integer

        infoText = ""
        ' SURstatus starts as "Error", so every early exit and the Catch leave it there; only a
        ' reply to the CR sets "Connected".
        SURstatus = "Error"
        i = 1

        ' Checks IsOpen after each 2-second sleep, up to ten times, so the wait runs 2 to 20
        ' seconds; i reaching 11 means the port never opened.
        Do
            Thread.Sleep(2000)
            If serialPort.IsOpen Then Exit Do
            i = i + 1
        Loop Until i > 10

        If i > 10 Then
            MsgBox("Open Failed")
            Exit Sub

        End If

        Try

            serialPort.Write(vbCr)

        Catch ex As Exception
            SURstatus = "BT Error"
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        Cursor = Cursors.WaitCursor
        Try

            ToolStripStatusSUR.Text = "Trying " & SPname
            serialPort.DiscardInBuffer()
            serialPort.DiscardOutBuffer()


            Thread.Sleep(20)

            SURcommand(vbCr)

            i = 1


            ' Polls every 20 ms, up to 100 times (about 2 s), until more than three bytes are
            ' waiting, then pauses another 20 ms before taking the byte count.
            Do
                Thread.Sleep(20)

                If serialPort.BytesToRead > 3 Then Exit Do

                i = i + 1

            Loop Until i > 100
            Thread.Sleep(20)
            rcount = serialPort.BytesToRead

            If serialPort.BytesToRead > 3 Then

                serialPort.Read(readbuffer, 0, rcount)

            End If
            infoText = ""
            For i = 1 To rcount

                If readbuffer(i - 1) <> vbCr And readbuffer(i - 1) <> vbLf And readbuffer(i - 1) <> "-" Then
                    infoText = infoText & readbuffer(i - 1)
                End If

            Next

            If Len(infoText) > 3 Then
                SURstatus = "Connected"

                SURtimeText.Text = infoText

                serialPort.DiscardInBuffer()
                serialPort.DiscardOutBuffer()
                ' The discarded buffers and the 1.2 s pause keep what is left of the CR reply out
                ' of the "v" reply.
                Thread.Sleep(1200)

                SURcommand("v")
                i = 1

                ' This wait is shorter, 10 polls of 20 ms, followed by a fixed 200 ms before
                ' reading.
                Do
                    Thread.Sleep(20)

                    If serialPort.BytesToRead > 3 Then Exit Do

                    i = i + 1

                Loop Until i > 10
                Thread.Sleep(200)
                rcount = serialPort.BytesToRead

                If serialPort.BytesToRead > 3 Then

                    serialPort.Read(readbuffer, 0, rcount)

                End If

                infoText = ""

                For i = 1 To rcount

                    If readbuffer(i - 1) <> vbCr And readbuffer(i - 1) <> vbLf Then
                        infoText = infoText & readbuffer(i - 1)

                    End If
                Next

                SURid = ""


                ' The reply is split at its first "v" or "V" (text comparison) and at its first
                ' colon. For a reply "ABC12 v1.2 recs:345", SURid becomes "ABC12", the ID box
                ' shows "ABC12 v1.2" and the records box shows "345". With no "v", i is 0 and Mid
                ' gets length -1, which throws into the Catch.
                If infoText.Length > 9 Then
                    i = InStr(1, infoText, "v", CompareMethod.Text)
                    SURid = RTrim(Mid(infoText, 1, i - 1))
                    SURidText.Text = SURid & " " & Mid(infoText, i, 4)
                    i = InStr(1, infoText, ":", CompareMethod.Text)

                    SURrecordsText.Text = Mid(infoText, i + 1)


                End If

                Cursor = Cursors.Default

                ' For the optional clock set, each UTC field becomes two digits, with the year
                ' keeping its last two, and WriteTime receives them as hour, minute, second,
                ' month, day and year.
                If connectForm.CB1.Checked Then

                    PCdatetime = DateTime.UtcNow
                    Dim yr As String
                    Dim mth As String
                    Dim da As String
                    Dim hr As String
                    Dim minute As String
                    Dim sec As String
                    ' Str puts a leading space before positive numbers, so LTrim has to run before
                    ' the length test that decides the zero padding; a month of 7 becomes "07".
                    yr = LTrim(Str(PCdatetime.Year))
                    yr = Mid(yr, 3)
                    mth = LTrim(Str(PCdatetime.Month))

                    If Len(mth) = 1 Then mth = "0" & mth
                    da = LTrim(PCdatetime.Day)
                    If Len(da) = 1 Then da = "0" & da

                    hr = LTrim(Str(PCdatetime.Hour))
                    If Len(hr) = 1 Then hr = "0" & hr


                    minute = LTrim(Str(PCdatetime.Minute))

                    If Len(minute) = 1 Then minute = "0" & minute
                    sec = LTrim(Str(PCdatetime.Second))
                    If Len(sec) = 1 Then sec = "0" & sec

                    Cursor = Cursors.WaitCursor
                    WriteTime(hr, minute, sec, mth, da, yr)
                    Cursor = Cursors.Default

                End If
            Else
                ' A reply of three or fewer characters to the CR counts as no answer.
                infoText = "Timeout"
                SURstatus = "Error"

            End If

        Catch
            MsgBox("GetInfo Error, 'Connect' miniSURT before proceding")

        End Try

        ' The output box shows the last reply text (after a successful connect, the "v" reply), or
        ' "Timeout".
        SURoutputText.Text = infoText
        ToolStripStatusSUR.Text = SURstatus

    End Sub

End Class
