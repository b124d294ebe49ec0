Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.miniSURsoft.mainSUR
        End Sub

    End Class

End Namespace
