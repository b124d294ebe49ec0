Partial Public Class mainSUR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Changes Freq(0): presets the dialog with the current value, writes the choice to address 01,
    ''' reads it back and shows the result.
    ''' </summary>
    Private Sub F0Label_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F0Label.Click
        ' Exact, case-sensitive match. Any other status, including "Error", only shows the connect
        ' prompt.
        If SURstatus = "Connected" Then
            ' A single Try wraps the preset, the dialog, both device calls and the parse, so an
            ' exception from any of them ends at the one "Data Error" box below.
            Try

                ' Setting Value outside the control's Minimum..Maximum throws
                ' ArgumentOutOfRangeException, caught below as "Data Error", and the dialog never
                ' opens.
                ChDialog.ChNumericUpDown.Value = Freq(0)
                ' ChDialog is the default form instance, so one dialog and one NumericUpDown serve
                ' all five frequency labels. Its OK handler swaps Value for the clamped number the
                ' box shows, and that is the number that gets sent.
                ChDialog.ShowDialog()

                ' Any result other than OK skips the write and read; the cursor reset below still
                ' runs.
                If ChDialog.DialogResult() = Windows.Forms.DialogResult.OK Then

                    ' Int drops any fraction before Hex, so 12.7 is sent as "0C". Hex writes no
                    ' leading zero, so a single digit is padded to keep the two-character form.
                    ' Values 16..255 already have two digits.
                    Dim txbuffer As String = Hex(Int(ChDialog.ChNumericUpDown.Value))
                    If Len(txbuffer) = 1 Then txbuffer = "0" + txbuffer

                    ' WriteEE and ReadEE are called synchronously on the UI thread; the wait
                    ' cursor spans both calls.
                    Me.Cursor = Cursors.WaitCursor
                    ' The write comes first, then the same address is read back. The label shows
                    ' what the device returned, not what the dialog held.
                    WriteEE("01", txbuffer)

                    ' SURstatus is tested again after each device call. On "Error", the array,
                    ' EEimage and the label keep their old values.
                    If SURstatus <> "Error" Then
                        ' ReadEE sends "w01?" and waits up to one second for a line. On timeout it
                        ' returns an empty string and sets SURstatus to "Error", so the output box
                        ' is cleared and the parse below is skipped.
                        Dim rxbuffer As String = ReadEE("01")
                        ' The raw reply is shown before the second status check, so it appears
                        ' even when the value is not then parsed.
                        SURoutputText.Text = rxbuffer

                        If SURstatus <> "Error" Then
                            ' Mid is 1-based, so characters 4 and 5 of the reply are read as one
                            ' hex byte; "1A" there stores 26. Two hex digits always fit Int16
                            ' (0..255). Non-hex characters make Convert throw, which lands in the
                            ' Catch.
                            Freq(0) = Convert.ToInt16(Mid(rxbuffer, 4, 2), 16)
                            ' EEimage is indexed by EEPROM address, so address 01 lands in index
                            ' 1, the slot that ResetAndRefresh copies into Freq(0) as 1+3*0.
                            EEimage(1) = Freq(0)
                            ' Str puts a leading space before a non-negative number, so a stored
                            ' 26 shows as " 26", the same form ResetAndRefresh gives the label.
                            F0Label.Text = Str(Freq(0))
                        End If

                    End If

                End If

                ' Runs whether or not OK was chosen, so a cancelled dialog also ends with the
                ' default cursor and a repainted form.
                Me.Cursor = Cursors.Default
                ' Repaints at once so the new label and raw reply show without waiting for the
                ' next paint message.
                Me.Refresh()

            Catch
                ' This box covers an out-of-range preset, a non-hex reply or any other exception
                ' raised in the block; SURstatus is not changed here, so a "Connected" unit still
                ' passes the gate on the next click.
                MsgBox("Data Error")
            End Try
        Else
            ' Any status other than the exact "Connected", for example "Error" or "BT Error",
            ' lands here with no traffic to the unit.
            MsgBox("'Connect' miniSURT before proceding")
        End If

    End Sub

    ''' <summary>
    ''' Same sequence as F0Label_Click for Freq(1), address 04, EEimage(4).
    ''' </summary>
    Private Sub F1Label_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F1Label.Click
        ' Same exact-match gate as F0Label_Click; an "Error" left by an earlier failed call blocks
        ' every label here until SURstatus is set back to "Connected".
        If SURstatus = "Connected" Then
            Try

                ' The shared ChDialog box is preset with Freq(1), replacing whatever value the
                ' previous frequency click left in it.
                ChDialog.ChNumericUpDown.Value = Freq(1)
                ChDialog.ShowDialog()

                If ChDialog.DialogResult() = Windows.Forms.DialogResult.OK Then

                    ' A value of 200 gives "C8", already two digits, so the padding line below
                    ' leaves it unchanged.
                    Dim txbuffer As String = Hex(Int(ChDialog.ChNumericUpDown.Value))
                    If Len(txbuffer) = 1 Then txbuffer = "0" + txbuffer

                    Me.Cursor = Cursors.WaitCursor
                    ' Address 04 is 1+3*1, channel 1's frequency slot in the layout
                    ' ResetAndRefresh reads, so 200 goes out as "w04C8".
                    WriteEE("04", txbuffer)

                    If SURstatus <> "Error" Then
                        Dim rxbuffer As String = ReadEE("04")
                        ' The reply is shown even when it is empty after a timed-out read.
                        SURoutputText.Text = rxbuffer

                        If SURstatus <> "Error" Then
                            ' A reply such as "04:C8" yields "C8" at positions 4 and 5, which
                            ' parses to 200.
                            Freq(1) = Convert.ToInt16(Mid(rxbuffer, 4, 2), 16)
                            EEimage(4) = Freq(1)
                            F1Label.Text = Str(Freq(1))
                        End If

                    End If

                End If

                Me.Cursor = Cursors.Default
                Me.Refresh()

            Catch
                ' One message for every failure in this handler; the user is not told which step
                ' failed.
                MsgBox("Data Error")
            End Try

        Else
            MsgBox("'Connect' miniSURT before proceding")
        End If
    End Sub

    ''' <summary>
    ''' Same sequence for Freq(2), address 07, EEimage(7).
    ''' </summary>
    Private Sub F2Label_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2Label.Click
        If SURstatus = "Connected" Then
            Try

                ' Preset with Freq(2), so the dialog opens on the value last read back for channel
                ' 2.
                ChDialog.ChNumericUpDown.Value = Freq(2)
                ChDialog.ShowDialog()

                If ChDialog.DialogResult() = Windows.Forms.DialogResult.OK Then

                    ' A value of 5 gives the single digit "5", which the next line pads to "05".
                    Dim txbuffer As String = Hex(Int(ChDialog.ChNumericUpDown.Value))
                    If Len(txbuffer) = 1 Then txbuffer = "0" + txbuffer

                    Me.Cursor = Cursors.WaitCursor
                    ' Address 07 is 1+3*2, so the padded 5 goes out as "w0705".
                    WriteEE("07", txbuffer)

                    If SURstatus <> "Error" Then
                        Dim rxbuffer As String = ReadEE("07")
                        ' The raw line stays in the output box as a record of what the unit
                        ' returned for address 07.
                        SURoutputText.Text = rxbuffer

                        If SURstatus <> "Error" Then
                            Freq(2) = Convert.ToInt16(Mid(rxbuffer, 4, 2), 16)
                            ' Index 7 matches address 07, keeping EEimage aligned with the unit's
                            ' EEPROM.
                            EEimage(7) = Freq(2)
                            F2Label.Text = Str(Freq(2))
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
    ''' Same sequence for Freq(3), address 0a, EEimage(10).
    ''' </summary>
    Private Sub F3Label_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F3Label.Click
        If SURstatus = "Connected" Then
            Try

                ' Preset with Freq(3), so the dialog opens on the value last read back for channel
                ' 3.
                ChDialog.ChNumericUpDown.Value = Freq(3)
                ChDialog.ShowDialog()

                If ChDialog.DialogResult() = Windows.Forms.DialogResult.OK Then

                    Dim txbuffer As String = Hex(Int(ChDialog.ChNumericUpDown.Value))
                    If Len(txbuffer) = 1 Then txbuffer = "0" + txbuffer

                    Me.Cursor = Cursors.WaitCursor
                    ' The address text is lower case, "0a" for 10 = 1+3*3; the read-back below
                    ' passes the same text, so write and read name one slot.
                    WriteEE("0a", txbuffer)

                    If SURstatus <> "Error" Then

                        Dim rxbuffer As String = ReadEE("0a")
                        SURoutputText.Text = rxbuffer

                        If SURstatus <> "Error" Then

                            ' From a reply whose fourth and fifth characters are "3F", Freq(3)
                            ' becomes 63.
                            Freq(3) = Convert.ToInt16(Mid(rxbuffer, 4, 2), 16)
                            ' Index 10 is address 0a written in decimal.
                            EEimage(10) = Freq(3)
                            F3Label.Text = Str(Freq(3))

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
    ''' Same sequence for Freq(4), address 0d, EEimage(13).
    ''' </summary>
    Private Sub F4Label_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F4Label.Click
        If SURstatus = "Connected" Then
            Try

                ' Preset with Freq(4), the last of the five frequency entries Freq(0) to Freq(4).
                ChDialog.ChNumericUpDown.Value = Freq(4)
                ChDialog.ShowDialog()

                If ChDialog.DialogResult() = Windows.Forms.DialogResult.OK Then

                    Dim txbuffer As String = Hex(Int(ChDialog.ChNumericUpDown.Value))
                    ' The top value 255 gives "FF" and is not padded; 0 gives "0", which is sent
                    ' as "00".
                    If Len(txbuffer) = 1 Then txbuffer = "0" + txbuffer

                    Me.Cursor = Cursors.WaitCursor
                    ' Address 0d is 13 = 1+3*4, the last frequency slot; the top value 255 goes
                    ' out as "w0dFF".
                    WriteEE("0d", txbuffer)
                    If SURstatus <> "Error" Then
                        Dim rxbuffer As String = ReadEE("0d")

                        SURoutputText.Text = rxbuffer
                        If SURstatus <> "Error" Then
                            Freq(4) = Convert.ToInt16(Mid(rxbuffer, 4, 2), 16)
                            ' Index 13 is address 0d in decimal.
                            EEimage(13) = Freq(4)
                            F4Label.Text = Str(Freq(4))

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
    ''' Same sequence for Gain(0) through GainDialog, address 02, EEimage(2).
    ''' </summary>
    Private Sub G0Label_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles G0Label.Click
        If SURstatus = "Connected" Then
            Try

                ' GainDialog is a separate default form instance shared by the five gain labels,
                ' so this preset replaces whatever gain value it last held.
                GainDialog.GainNumericUpDown.Value = Gain(0)
                GainDialog.ShowDialog()

                If GainDialog.DialogResult() = Windows.Forms.DialogResult.OK Then

                    ' Same conversion as in the frequency handlers: 12 becomes "C", then "0C"
                    ' after padding.
                    Dim txbuffer As String = Hex(Int(GainDialog.GainNumericUpDown.Value))
                    If Len(txbuffer) = 1 Then txbuffer = "0" + txbuffer
                    Me.Cursor = Cursors.WaitCursor
                    ' Address 02 is 2+3*0, the gain slot of channel 0, between its frequency at 01
                    ' and its time tag at 03.
                    WriteEE("02", txbuffer)
                    If SURstatus <> "Error" Then
                        Dim rxbuffer As String = ReadEE("02")
                        SURoutputText.Text = rxbuffer
                        If SURstatus <> "Error" Then
                            Gain(0) = Convert.ToInt16(Mid(rxbuffer, 4, 2), 16)
                            ' Index 2 matches address 02, the slot ResetAndRefresh copies into
                            ' Gain(0).
                            EEimage(2) = Gain(0)
                            G0Label.Text = Str(Gain(0))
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
    ''' Same sequence for Gain(1), address 05, EEimage(5).
    ''' </summary>
    Private Sub G1Label_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles G1Label.Click
        If SURstatus = "Connected" Then
            Try

                GainDialog.GainNumericUpDown.Value = Gain(1)
                GainDialog.ShowDialog()

                If GainDialog.DialogResult() = Windows.Forms.DialogResult.OK Then

                    Dim txbuffer As String = Hex(Int(GainDialog.GainNumericUpDown.Value))
                    ' Here the wait cursor is set before the padding step; the order makes no
                    ' difference because padding changes only the local string.
                    Me.Cursor = Cursors.WaitCursor
                    If Len(txbuffer) = 1 Then txbuffer = "0" + txbuffer
                    ' Address 05 is 2+3*1; a gain of 7 goes out as "w0507".
                    WriteEE("05", txbuffer)

                    If SURstatus <> "Error" Then

                        Dim rxbuffer As String = ReadEE("05")
                        SURoutputText.Text = rxbuffer
                        If SURstatus <> "Error" Then
                            Gain(1) = Convert.ToInt16(Mid(rxbuffer, 4, 2), 16)
                            EEimage(5) = Gain(1)
                            G1Label.Text = Str(Gain(1))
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
    ''' Same sequence for Gain(2), address 08, EEimage(8).
    ''' </summary>
    Private Sub G2Label_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles G2Label.Click
        If SURstatus = "Connected" Then
            Try

                ' Preset with Gain(2), the value last read back for channel 2.
                GainDialog.GainNumericUpDown.Value = Gain(2)
                GainDialog.ShowDialog()

                If GainDialog.DialogResult() = Windows.Forms.DialogResult.OK Then

                    ' A gain of 160 becomes "A0"; a gain of 9 becomes "09" after padding.
                    Dim txbuffer As String = Hex(Int(GainDialog.GainNumericUpDown.Value))
                    If Len(txbuffer) = 1 Then txbuffer = "0" + txbuffer

                    Me.Cursor = Cursors.WaitCursor
                    ' Address 08 is 2+3*2; a gain of 160 is sent as "w08A0".
                    WriteEE("08", txbuffer)
                    If SURstatus <> "Error" Then

                        Dim rxbuffer As String = ReadEE("08")
                        SURoutputText.Text = rxbuffer
                        If SURstatus <> "Error" Then
                            ' A reply carrying "A0" at positions 4 and 5 sets Gain(2) to 160.
                            Gain(2) = Convert.ToInt16(Mid(rxbuffer, 4, 2), 16)
                            EEimage(8) = Gain(2)
                            G2Label.Text = Str(Gain(2))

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
    ''' Same sequence for Gain(3), address 0b, EEimage(11).
    ''' </summary>
    Private Sub G3Label_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles G3Label.Click
        If SURstatus = "Connected" Then
            Try

                ' Preset with Gain(3) from the last read-back.
                GainDialog.GainNumericUpDown.Value = Gain(3)
                GainDialog.ShowDialog()

                If GainDialog.DialogResult() = Windows.Forms.DialogResult.OK Then
                    Dim txbuffer As String = Hex(Int(GainDialog.GainNumericUpDown.Value))
                    If Len(txbuffer) = 1 Then txbuffer = "0" + txbuffer

                    Me.Cursor = Cursors.WaitCursor
                    ' Lower-case "0b" is 11 = 2+3*3; the same text is used for both the write and
                    ' the read-back.
                    WriteEE("0b", txbuffer)

                    If SURstatus <> "Error" Then

                        Dim rxbuffer As String = ReadEE("0b")
                        SURoutputText.Text = rxbuffer
                        If SURstatus <> "Error" Then
                            Gain(3) = Convert.ToInt16(Mid(rxbuffer, 4, 2), 16)
                            ' Index 11 is address 0b in decimal.
                            EEimage(11) = Gain(3)
                            G3Label.Text = Str(Gain(3))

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
    ''' Same sequence for Gain(4), address 0e, EEimage(14).
    ''' </summary>
    Private Sub G4Label_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles G4Label.Click
        If SURstatus = "Connected" Then
            Try
                ' Preset with Gain(4), the fifth and last gain entry.
                GainDialog.GainNumericUpDown.Value = Gain(4)
                GainDialog.ShowDialog()

                If GainDialog.DialogResult() = Windows.Forms.DialogResult.OK Then

                    Dim txbuffer As String = Hex(Int(GainDialog.GainNumericUpDown.Value))
                    If Len(txbuffer) = 1 Then txbuffer = "0" + txbuffer

                    Me.Cursor = Cursors.WaitCursor
                    ' Address 0e is 14 = 2+3*4, the last gain slot, between frequency 0d and time
                    ' tag 0f.
                    WriteEE("0e", txbuffer)

                    If SURstatus <> "Error" Then
                        Dim rxbuffer As String = ReadEE("0e")

                        SURoutputText.Text = rxbuffer
                        If SURstatus <> "Error" Then
                            Gain(4) = Convert.ToInt16(Mid(rxbuffer, 4, 2), 16)
                            ' Index 14 is address 0e in decimal.
                            EEimage(14) = Gain(4)
                            G4Label.Text = Str(Gain(4))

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
    ''' Same sequence for lTime(0) through lTimeDialog, address 03, EEimage(3).
    ''' </summary>
    Private Sub T0Label_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles T0Label.Click
        If SURstatus = "Connected" Then
            Try

                ' lTimeDialog is the default instance shared by all five time-tag labels,
                ' including T3Label and T4Label, whose handlers are in the Menus part of this
                ' class.
                lTimeDialog.LTNumericUpDown.Value = lTime(0)
                lTimeDialog.ShowDialog()
                If lTimeDialog.DialogResult() = Windows.Forms.DialogResult.OK Then
                    ' A time tag of 30 becomes "1E"; values under 16 are padded to two digits on
                    ' the next line.
                    Dim txbuffer As String = Hex(Int(lTimeDialog.LTNumericUpDown.Value))
                    If Len(txbuffer) = 1 Then txbuffer = "0" + txbuffer

                    Me.Cursor = Cursors.WaitCursor
                    ' Address 03 is 3+3*0, channel 0's time-tag slot and the third byte of its
                    ' three-byte group.
                    WriteEE("03", txbuffer)

                    If SURstatus <> "Error" Then

                        Dim rxbuffer As String = ReadEE("03")
                        SURoutputText.Text = rxbuffer
                        If SURstatus <> "Error" Then
                            lTime(0) = Convert.ToInt16(Mid(rxbuffer, 4, 2), 16)
                            ' Index 3 matches address 03, the slot ResetAndRefresh copies into
                            ' lTime(0).
                            EEimage(3) = lTime(0)
                            T0Label.Text = Str(lTime(0))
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
    ''' Same sequence for lTime(1), address 06, EEimage(6).
    ''' </summary>
    Private Sub T1Label_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles T1Label.Click
        If SURstatus = "Connected" Then
            Try

                ' Preset with lTime(1), the value last read back for channel 1's time tag.
                lTimeDialog.LTNumericUpDown.Value = lTime(1)
                lTimeDialog.ShowDialog()

                If lTimeDialog.DialogResult() = Windows.Forms.DialogResult.OK Then
                    Dim txbuffer As String = Hex(Int(lTimeDialog.LTNumericUpDown.Value))
                    If Len(txbuffer) = 1 Then txbuffer = "0" + txbuffer

                    Me.Cursor = Cursors.WaitCursor
                    ' Address 06 is 3+3*1; a value of 30 goes out as "w061E".
                    WriteEE("06", txbuffer)
                    If SURstatus <> "Error" Then

                        Dim rxbuffer As String = ReadEE("06")
                        SURoutputText.Text = rxbuffer
                        If SURstatus <> "Error" Then
                            ' A reply with "1E" at positions 4 and 5 sets lTime(1) to 30.
                            lTime(1) = Convert.ToInt16(Mid(rxbuffer, 4, 2), 16)
                            EEimage(6) = lTime(1)
                            T1Label.Text = Str(lTime(1))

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
    ''' Same sequence for lTime(2), address 09, EEimage(9).
    ''' </summary>
    Private Sub T2Label_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles T2Label.Click
        If SURstatus = "Connected" Then
            Try

                ' Preset with lTime(2), the last value read back for channel 2's time tag.
                lTimeDialog.LTNumericUpDown.Value = lTime(2)
                lTimeDialog.ShowDialog()

                If lTimeDialog.DialogResult() = Windows.Forms.DialogResult.OK Then

                    Dim txbuffer As String = Hex(Int(lTimeDialog.LTNumericUpDown.Value))
                    If Len(txbuffer) = 1 Then txbuffer = "0" + txbuffer

                    Me.Cursor = Cursors.WaitCursor
                    ' Address 09 is 3+3*2; the same pattern continues at 0c and 0f for the other
                    ' two time tags.
                    WriteEE("09", txbuffer)

                    If SURstatus <> "Error" Then

                        Dim rxbuffer As String = ReadEE("09")
                        SURoutputText.Text = rxbuffer
                        If SURstatus <> "Error" Then
                            lTime(2) = Convert.ToInt16(Mid(rxbuffer, 4, 2), 16)
                            ' Index 9 matches address 09, keeping the rule that every label here
                            ' updates the EEimage index equal to its address.
                            EEimage(9) = lTime(2)
                            T2Label.Text = Str(lTime(2))
                        End If
                    End If
                End If
                Me.Cursor = Cursors.Default
                Me.Refresh()

            Catch
                ' One message for every failure, as in the other label handlers.
                MsgBox("Data Error")
            End Try
        Else
            ' Shown without contacting the unit, as in every handler here.
            MsgBox("'Connect' miniSURT before proceding")
        End If
    End Sub


End Class
