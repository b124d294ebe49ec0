Partial Public Class mainSUR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Drops whatever unread input is waiting, then sends cmd. Callers read the reply themselves.
    ''' </summary>
    Private Sub SURcommand(ByVal cmd As String)
        Try
            serialPort.DiscardInBuffer()
            serialPort.Write(cmd)
        Catch ex As Exception
            SURstatus = "Error"
        End Try
    End Sub

    ''' <summary>
    ''' Stores data at address: both two hex digits, so WriteEE("1B", "24") sends "w1B24".
    ''' </summary>
    Private Sub WriteEE(ByVal address As String, ByVal data As String)
        SURcommand("w" & address & data)
    End Sub

    ''' <summary>
    ''' Returns the unit's "AA:DD" line for address without CR and LF, or "" with SURstatus "Error"
    ''' when no line comes within a second.
    ''' </summary>
    Private Function ReadEE(ByVal address As String) As String
        SURcommand("w" & address & "?")
        Try
            serialPort.ReadTimeout = 1000
            Return Replace(Replace(serialPort.ReadLine(), vbCr, ""), vbLf, "")
        Catch ex As Exception
            SURstatus = "Error"
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Sets the unit's clock; every field is two digits. The unit's reply is left unread.
    ''' </summary>
    Private Sub WriteTime(ByVal hr As String, ByVal min As String, ByVal sec As String, ByVal mon As String, ByVal day As String, ByVal yr As String)
        SURcommand("t" & hr & min & sec & mon & day & yr)
    End Sub

    ''' <summary>
    ''' Lets the user pick a unit in reach, opens a new port on it and reads the unit.
    ''' </summary>
    Private Sub ConnectSync()
        connectForm.PortComboBox.DataSource = BtlePort.GetPortNames()
        If connectForm.ShowDialog() <> DialogResult.OK Then Exit Sub
        SPname = connectForm.PortComboBox.Text
        Try
            serialPort.Close()
            serialPort = New BtlePort
            serialPort.PortName = SPname
            serialPort.Open()
        Catch ex As Exception
            SURstatus = "BT Error"
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        ResetAndRefresh()
    End Sub

    ''' <summary>
    ''' Reads the unit's time, ID and record count, then EEPROM 00 to 1C into EEimage, and shows
    ''' the settings. Channel ch keeps frequency, gain and time tag at 1+3ch, 2+3ch and 3+3ch.
    ''' </summary>
    Private Sub ResetAndRefresh()
        Dim k As Integer
        Dim address As String
        Dim rxbuffer As String
        Dim FLabels() As Label = {F0Label, F1Label, F2Label, F3Label, F4Label}
        Dim GLabels() As Label = {G0Label, G1Label, G2Label, G3Label, G4Label}
        Dim TLabels() As Label = {T0Label, T1Label, T2Label, T3Label, T4Label}

        Get_mini_info()
        If SURstatus = "Connected" Then
            Me.Cursor = Cursors.WaitCursor
            For k = 0 To &H1C
                address = Hex(k)
                If Len(address) = 1 Then address = "0" + address
                rxbuffer = ReadEE(address)
                If SURstatus = "Error" Then Exit For
                EEimage(k) = Convert.ToInt16(Mid(rxbuffer, 4, 2), 16)
            Next
            Me.Cursor = Cursors.Default
        End If

        If SURstatus = "Connected" Then
            For k = 0 To 4
                Freq(k) = EEimage(1 + 3 * k)
                Gain(k) = EEimage(2 + 3 * k)
                lTime(k) = EEimage(3 + 3 * k)
                FLabels(k).Text = Str(Freq(k))
                GLabels(k).Text = Str(Gain(k))
                TLabels(k).Text = Str(lTime(k))
            Next
            SURversion = EEimage(0)
            SURchannels = EEimage(EE_CHANNELS)
            SURfreqTol = EEimage(EE_FQTOL)
            SURflags = EEimage(EE_FLAGS)
            SURignore = EEimage(EE_IGNOR)
            LastChLabel.Text = SURchannels
            FreqTolLabel.Text = Str(SURfreqTol)

            ' A code type is in use, and its box checked, while its ignore bit is clear. The
            ' boxes' handlers write nothing while ProgChecking is set.
            ProgChecking = True
            CB_ACT.Checked = (SURignore And bACT) = 0
            CB_SR2.Checked = (SURignore And bSR2) = 0
            CB_SR6.Checked = (SURignore And bSR6) = 0
            CB_SR8.Checked = (SURignore And bSR8) = 0
            CB_OPx.Checked = (SURignore And bOPX) = 0
            ProgChecking = False
        End If
        ToolStripStatusSUR.Text = SURstatus
        Me.Refresh()
    End Sub

    Private Sub DebugOnButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DebugOnButton.Click
        If SURstatus = "Connected" Then
            If DebugOnButton.Text = "Debug On" Then
                DebugOnButton.Text = "Debug Off"
                DebugTB.BackColor = Color.White
                Timer1.Enabled = True
            Else
                Timer1.Enabled = False
                DebugOnButton.Text = "Debug On"
                DebugTB.BackColor = SystemColors.ButtonShadow
            End If
        Else
            MsgBox("'Connect' miniSURT before proceding")
        End If
    End Sub

    ''' <summary>
    ''' While debug is on, shows what the unit sent and nobody read, such as a set-time reply.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            rcount = serialPort.BytesToRead
            If rcount > 0 Then
                serialPort.Read(readbuffer, 0, rcount)
                DebugTB.AppendText(New String(readbuffer, 0, rcount))
            End If
        Catch ex As Exception
            SURstatus = "Error"
        End Try
    End Sub

    ''' <summary>
    ''' Reads the byte at the Address box's address: the reply goes to SURoutputText and the byte
    ''' into the Data box.
    ''' </summary>
    Private Sub ReadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadButton.Click
        If SURstatus = "Connected" Then
            Try
                Dim address As String = Hex(Int(ShownValue(AddressNumericUpDown)))
                If Len(address) = 1 Then address = "0" + address
                Me.Cursor = Cursors.WaitCursor
                Dim rxbuffer As String = ReadEE(address)
                SURoutputText.Text = rxbuffer
                If SURstatus <> "Error" Then
                    DataNumericUpDown.Value = Convert.ToInt16(Mid(rxbuffer, 4, 2), 16)
                End If
                Me.Cursor = Cursors.Default
                Me.Refresh()
            Catch
                MsgBox("Data Error")
            End Try
        Else
            MsgBox("'Connect' miniSURT before proceding")
        End If
        ToolStripStatusSUR.Text = SURstatus
    End Sub

    ''' <summary>
    ''' Writes the Data box's byte at the Address box's address, then reads it back and shows it.
    ''' </summary>
    Private Sub WriteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WriteButton.Click
        If SURstatus = "Connected" Then
            Dim address As String = Hex(Int(ShownValue(AddressNumericUpDown)))
            Dim txbuffer As String = Hex(Int(ShownValue(DataNumericUpDown)))
            If Len(address) = 1 Then address = "0" + address
            If Len(txbuffer) = 1 Then txbuffer = "0" + txbuffer
            WriteEE(address, txbuffer)
            If SURstatus <> "Error" Then ReadButton_Click(sender, e)
        Else
            MsgBox("'Connect' miniSURT before proceding")
        End If
        ToolStripStatusSUR.Text = SURstatus
    End Sub

    Private Sub MenuItemSetFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSetFolder.Click
        Dim folderBrowserDialog1 As New FolderBrowserDialog()
        folderBrowserDialog1.SelectedPath = StudyPath
        If folderBrowserDialog1.ShowDialog() = DialogResult.OK Then StudyPath = folderBrowserDialog1.SelectedPath
    End Sub

End Class
