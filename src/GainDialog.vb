''' <summary>
''' Asks for one setting byte, 0 to 255. OK and Cancel set DialogResult and close the dialog.
''' </summary>
Public Class GainDialog

End Class
