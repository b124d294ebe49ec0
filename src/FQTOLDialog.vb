''' <summary>
''' Asks for one setting byte, 0 to 255. OK and Cancel set DialogResult and close the dialog.
''' </summary>
Public Class FQTOLDialog

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        FQTOLNumericUpDown.Value = ShownValue(FQTOLNumericUpDown)
    End Sub

End Class
