<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives mainSUR as its user does, against the stand-in unit: clicks its menus, labels and
''' buttons, and answers the dialogs that a click opens.
''' </summary>
Friend Module Driver
    ''' <summary>The texts of the message boxes answered since StartForm.</summary>
    Friend ReadOnly Messages As New List(Of String)
    Friend MainWindow As mainSUR
    Private ReadOnly pending As New Queue(Of Action(Of Form))
    Private ticker As Timer
    Private answered As Form

    ''' <summary>
    ''' Lays a new unit, from unitText or else the shipped unit.txt, and opens a new main window.
    ''' </summary>
    Friend Function StartForm(Optional unitText As String = Nothing) As mainSUR
        Dim unitFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "unit.txt")
        If unitText IsNot Nothing Then
            unitFile = Path.GetTempFileName()
            File.WriteAllText(unitFile, unitText)
        End If
        SimulatedUnit.Load(unitFile)
        If MainWindow IsNot Nothing Then MainWindow.Dispose()
        If ticker IsNot Nothing Then ticker.Dispose()
        Messages.Clear()
        pending.Clear()
        ticker = New Timer With {.Interval = 50}
        AddHandler ticker.Tick, AddressOf AnswerDialog
        ticker.Start()
        MainWindow = New mainSUR
        MainWindow.Show()
        Return MainWindow
    End Function

    ''' <summary>StartForm, then Connect.</summary>
    Friend Function Connected(Optional unitText As String = Nothing) As mainSUR
        StartForm(unitText)
        Return Connect()
    End Function

    ''' <summary>File > Connect, with CB1 as given, to the unit in reach.</summary>
    Friend Function Connect(Optional utc As Boolean = False) As mainSUR
        Answer(Sub(dialog As connectForm)
                   dialog.CB1.Checked = utc
                   dialog.ConnectButton.PerformClick()
               End Sub)
        MainWindow.ConnectToolStripMenuItem.PerformClick()
        Return MainWindow
    End Function

    ''' <summary>Queues the answer to the next dialog that opens; answers are used in order.</summary>
    Friend Sub Answer(Of T As Form)(respond As Action(Of T))
        pending.Enqueue(Sub(dialog) respond(CType(dialog, T)))
        answered = Nothing
    End Sub

    ''' <summary>Queues a press of the button with this text on the next dialog.</summary>
    Friend Sub Press(buttonText As String)
        Answer(Of Form)(Sub(dialog) Press(dialog, buttonText))
    End Sub

    Friend Sub Press(dialog As Form, buttonText As String)
        AllControls(dialog).OfType(Of Button)().First(Function(b) b.Text = buttonText).PerformClick()
    End Sub

    ''' <summary>Types into the next file dialog's file name box and presses Save or Open.</summary>
    Friend Sub ChooseFile(fileName As String)
        Answer(Of Form)(Sub(dialog)
                            AllControls(dialog).OfType(Of ComboBox)().Last(Function(c) c.GetType() Is GetType(ComboBox)).Text = fileName
                            Press(dialog, If(dialog.Text = "Open", "Open", "Save"))
                        End Sub)
    End Sub

    ''' <summary>Opens the next folder dialog's tree down to folder, selects it and presses OK.</summary>
    Friend Sub ChooseFolder(folder As String)
        Answer(Of Form)(Sub(dialog)
                            Dim tree As TreeView = AllControls(dialog).OfType(Of TreeView)().Single()
                            tree.Nodes(0).Expand()
                            tree.SelectedNode = TreeNodeOf(tree.Nodes(0).Nodes, folder)
                            Press(dialog, "OK")
                        End Sub)
    End Sub

    ''' <summary>Mono's folder tree: each node's RealPath is its folder, or MyComputer:// above "/".</summary>
    Private Function TreeNodeOf(nodes As TreeNodeCollection, folder As String) As TreeNode
        For Each node As TreeNode In nodes
            Dim real As String = node.GetType().GetProperty("RealPath").GetValue(node)
            If real = folder Then Return node
            If real = "MyComputer://" OrElse folder.StartsWith(real.TrimEnd("/"c) & "/") Then
                node.Expand()
                Dim found As TreeNode = TreeNodeOf(node.Nodes, folder)
                If found IsNot Nothing Then Return found
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>Types into the input box that opens next and presses OK.</summary>
    Friend Sub TypeIntoInputBox(text As String)
        Answer(Of Form)(Sub(dialog)
                            AllControls(dialog).OfType(Of TextBox)().Single().Text = text
                            Press(dialog, "OK")
                        End Sub)
    End Sub

    ''' <summary>
    ''' Answers the newest open modal dialog with the next queued answer, or cancels it when none is
    ''' queued. Mono keeps a dialog's DialogResult from one showing to the next, so the dialog last
    ''' answered is skipped until a new answer is queued; its message box keeps its text in the
    ''' field msgbox_text.
    ''' </summary>
    Private Sub AnswerDialog(sender As Object, e As EventArgs)
        Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f.Modal)
        If dialog Is Nothing OrElse dialog Is answered Then Return
        answered = dialog
        Dim text As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If text IsNot Nothing Then Messages.Add(text.GetValue(dialog))
        If pending.Count > 0 Then
            pending.Dequeue()(dialog)
        Else
            dialog.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Friend Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>The F, G or T label of a channel, such as G3Label.</summary>
    Friend Function ChannelLabel(kind As String, ch As Integer) As Label
        Return AllControls(MainWindow).First(Function(c) c.Name = kind & ch & "Label")
    End Function

    ''' <summary>A mouse click on a control, such as a label.</summary>
    Friend Sub ClickOn(target As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    ''' <summary>The port that the main window talks to the unit on.</summary>
    Friend Function ProgramPort() As BtlePort
        Return GetType(mainSUR).GetProperty("serialPort", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(MainWindow)
    End Function

    ''' <summary>What the unit answers to a command sent on a port of the test's own.</summary>
    Friend Function UnitSays(command As String) As String
        Dim port As New BtlePort With {.PortName = BtlePort.GetPortNames()(0)}
        port.Open()
        port.Write(command)
        Dim reply(port.BytesToRead - 1) As Char
        port.Read(reply, 0, reply.Length)
        port.Close()
        Return New String(reply).TrimEnd()
    End Function

    ''' <summary>The byte that the unit holds at an EEPROM address.</summary>
    Friend Function UnitByte(address As Integer) As Integer
        Return Convert.ToInt32(UnitSays("w" & address.ToString("X2") & "?").Substring(3, 2), 16)
    End Function
End Module
