''' <summary>
''' Picks the miniSURT to connect to from the units in reach. CB1 asks for the unit's clock to be
''' set to UTC on connect. Connect and Cancel set DialogResult and close the form.
''' </summary>
Public Class connectForm

End Class
