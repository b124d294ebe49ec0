<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class connectForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.PortComboBox = New System.Windows.Forms.ComboBox()
        Me.CB1 = New System.Windows.Forms.CheckBox()
        Me.ConnectButton = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'UnitLabel
        '
        Me.UnitLabel.AutoSize = True
        Me.UnitLabel.Location = New System.Drawing.Point(12, 16)
        Me.UnitLabel.Name = "UnitLabel"
        Me.UnitLabel.Text = "miniSURT:"
        '
        'PortComboBox
        '
        Me.PortComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PortComboBox.Location = New System.Drawing.Point(80, 13)
        Me.PortComboBox.Name = "PortComboBox"
        Me.PortComboBox.Size = New System.Drawing.Size(150, 21)
        Me.PortComboBox.TabIndex = 0
        '
        'CB1
        '
        Me.CB1.AutoSize = True
        Me.CB1.Location = New System.Drawing.Point(15, 45)
        Me.CB1.Name = "CB1"
        Me.CB1.TabIndex = 1
        Me.CB1.Text = "Set miniSURT clock to UTC"
        '
        'ConnectButton
        '
        Me.ConnectButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ConnectButton.Location = New System.Drawing.Point(80, 75)
        Me.ConnectButton.Name = "ConnectButton"
        Me.ConnectButton.Size = New System.Drawing.Size(70, 23)
        Me.ConnectButton.TabIndex = 2
        Me.ConnectButton.Text = "Connect"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(160, 75)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(70, 23)
        Me.Cancel_Button.TabIndex = 3
        Me.Cancel_Button.Text = "Cancel"
        '
        'connectForm
        '
        Me.AcceptButton = Me.ConnectButton
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(244, 111)
        Me.Controls.Add(Me.UnitLabel)
        Me.Controls.Add(Me.PortComboBox)
        Me.Controls.Add(Me.CB1)
        Me.Controls.Add(Me.ConnectButton)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "connectForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Connect miniSURT"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents UnitLabel As Label
    Friend WithEvents PortComboBox As ComboBox
    Friend WithEvents CB1 As CheckBox
    Friend WithEvents ConnectButton As Button
    Friend WithEvents Cancel_Button As Button
End Class
