''' <summary>
''' Asks for one setting byte, 0 to 255. OK and Cancel set DialogResult and close the dialog.
''' </summary>
Public Class ChDialog

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ChNumericUpDown.Value = ShownValue(ChNumericUpDown)
    End Sub

End Class
