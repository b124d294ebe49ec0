Imports SonoBtleLibrary
Imports System.ComponentModel
Imports System.IO
Imports System.Threading


Partial Class mainSUR
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mainSUR))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SURoutputText = New System.Windows.Forms.Label()
        Me.DebugOnButton = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.F0Label = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.G0Label = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.T0Label = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.F1Label = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.G1Label = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.T1Label = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.F2Label = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.G2Label = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.T2Label = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.F3Label = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.G3Label = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.T3Label = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.F4Label = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.G4Label = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.T4Label = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.LastChLabel = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FreqTolLabel = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CB_ACT = New System.Windows.Forms.CheckBox()
        Me.CB_OPx = New System.Windows.Forms.CheckBox()
        Me.CB_SR8 = New System.Windows.Forms.CheckBox()
        Me.CB_SR6 = New System.Windows.Forms.CheckBox()
        Me.CB_SR2 = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripProgressBarDownload = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusSUR = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemSetFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DownloadStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SRdownloadStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReProgramSURToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetSURTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZuluToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SUReraseStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestoreFactoryDefaultsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LaunchHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReadButton = New System.Windows.Forms.Button()
        Me.WriteButton = New System.Windows.Forms.Button()
        Me.AddressNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.DataNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SURrecordsText = New System.Windows.Forms.TextBox()
        Me.SURidText = New System.Windows.Forms.TextBox()
        Me.SURtimeText = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ConSyncButton = New System.Windows.Forms.Button()
        Me.ReadWritePanel = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DebugTB = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.AddressNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ReadWritePanel.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(267, 222)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 169
        Me.Label2.Text = "miniSURT Output:"
        '
        'SURoutputText
        '
        Me.SURoutputText.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.SURoutputText.AutoEllipsis = True
        Me.SURoutputText.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SURoutputText.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SURoutputText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SURoutputText.Location = New System.Drawing.Point(264, 247)
        Me.SURoutputText.Name = "SURoutputText"
        Me.SURoutputText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SURoutputText.Size = New System.Drawing.Size(294, 45)
        Me.SURoutputText.TabIndex = 168
        '
        'DebugOnButton
        '
        Me.DebugOnButton.Location = New System.Drawing.Point(475, 308)
        Me.DebugOnButton.Name = "DebugOnButton"
        Me.DebugOnButton.Size = New System.Drawing.Size(83, 27)
        Me.DebugOnButton.TabIndex = 167
        Me.DebugOnButton.Text = "Debug On"
        Me.DebugOnButton.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 155)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 231
        Me.Label5.Text = "Last Channel:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(10, 30)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(33, 13)
        Me.Label25.TabIndex = 196
        Me.Label25.Text = "Ch0:"
        '
        'F0Label
        '
        Me.F0Label.AutoSize = True
        Me.F0Label.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.F0Label.Location = New System.Drawing.Point(70, 30)
        Me.F0Label.Name = "F0Label"
        Me.F0Label.Size = New System.Drawing.Size(19, 13)
        Me.F0Label.TabIndex = 197
        Me.F0Label.Text = "----"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(95, 30)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(24, 13)
        Me.Label27.TabIndex = 198
        Me.Label27.Text = "G0:"
        '
        'G0Label
        '
        Me.G0Label.AutoSize = True
        Me.G0Label.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.G0Label.Location = New System.Drawing.Point(115, 30)
        Me.G0Label.Name = "G0Label"
        Me.G0Label.Size = New System.Drawing.Size(19, 13)
        Me.G0Label.TabIndex = 199
        Me.G0Label.Text = "----"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(140, 30)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(23, 13)
        Me.Label29.TabIndex = 200
        Me.Label29.Text = "T0:"
        '
        'T0Label
        '
        Me.T0Label.AutoSize = True
        Me.T0Label.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.T0Label.Location = New System.Drawing.Point(160, 30)
        Me.T0Label.Name = "T0Label"
        Me.T0Label.Size = New System.Drawing.Size(19, 13)
        Me.T0Label.TabIndex = 201
        Me.T0Label.Text = "----"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(10, 55)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(33, 13)
        Me.Label35.TabIndex = 202
        Me.Label35.Text = "Ch1:"
        '
        'F1Label
        '
        Me.F1Label.AutoSize = True
        Me.F1Label.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.F1Label.Location = New System.Drawing.Point(70, 55)
        Me.F1Label.Name = "F1Label"
        Me.F1Label.Size = New System.Drawing.Size(19, 13)
        Me.F1Label.TabIndex = 203
        Me.F1Label.Text = "----"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(95, 55)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(24, 13)
        Me.Label33.TabIndex = 204
        Me.Label33.Text = "G1:"
        '
        'G1Label
        '
        Me.G1Label.AutoSize = True
        Me.G1Label.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.G1Label.Location = New System.Drawing.Point(115, 55)
        Me.G1Label.Name = "G1Label"
        Me.G1Label.Size = New System.Drawing.Size(19, 13)
        Me.G1Label.TabIndex = 205
        Me.G1Label.Text = "----"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(140, 55)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(23, 13)
        Me.Label31.TabIndex = 206
        Me.Label31.Text = "T1:"
        '
        'T1Label
        '
        Me.T1Label.AutoSize = True
        Me.T1Label.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.T1Label.Location = New System.Drawing.Point(160, 55)
        Me.T1Label.Name = "T1Label"
        Me.T1Label.Size = New System.Drawing.Size(19, 13)
        Me.T1Label.TabIndex = 207
        Me.T1Label.Text = "----"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(10, 80)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(33, 13)
        Me.Label41.TabIndex = 208
        Me.Label41.Text = "Ch2:"
        '
        'F2Label
        '
        Me.F2Label.AutoSize = True
        Me.F2Label.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.F2Label.Location = New System.Drawing.Point(70, 80)
        Me.F2Label.Name = "F2Label"
        Me.F2Label.Size = New System.Drawing.Size(19, 13)
        Me.F2Label.TabIndex = 209
        Me.F2Label.Text = "----"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(95, 80)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(24, 13)
        Me.Label39.TabIndex = 210
        Me.Label39.Text = "G2:"
        '
        'G2Label
        '
        Me.G2Label.AutoSize = True
        Me.G2Label.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.G2Label.Location = New System.Drawing.Point(115, 80)
        Me.G2Label.Name = "G2Label"
        Me.G2Label.Size = New System.Drawing.Size(19, 13)
        Me.G2Label.TabIndex = 211
        Me.G2Label.Text = "----"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(140, 80)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(23, 13)
        Me.Label37.TabIndex = 212
        Me.Label37.Text = "T2:"
        '
        'T2Label
        '
        Me.T2Label.AutoSize = True
        Me.T2Label.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.T2Label.Location = New System.Drawing.Point(160, 80)
        Me.T2Label.Name = "T2Label"
        Me.T2Label.Size = New System.Drawing.Size(19, 13)
        Me.T2Label.TabIndex = 213
        Me.T2Label.Text = "----"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(10, 105)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(33, 13)
        Me.Label47.TabIndex = 214
        Me.Label47.Text = "Ch3:"
        '
        'F3Label
        '
        Me.F3Label.AutoSize = True
        Me.F3Label.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.F3Label.Location = New System.Drawing.Point(70, 105)
        Me.F3Label.Name = "F3Label"
        Me.F3Label.Size = New System.Drawing.Size(19, 13)
        Me.F3Label.TabIndex = 215
        Me.F3Label.Text = "----"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(95, 105)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(24, 13)
        Me.Label45.TabIndex = 216
        Me.Label45.Text = "G3:"
        '
        'G3Label
        '
        Me.G3Label.AutoSize = True
        Me.G3Label.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.G3Label.Location = New System.Drawing.Point(115, 105)
        Me.G3Label.Name = "G3Label"
        Me.G3Label.Size = New System.Drawing.Size(19, 13)
        Me.G3Label.TabIndex = 217
        Me.G3Label.Text = "----"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(140, 105)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(23, 13)
        Me.Label43.TabIndex = 218
        Me.Label43.Text = "T3:"
        '
        'T3Label
        '
        Me.T3Label.AutoSize = True
        Me.T3Label.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.T3Label.Location = New System.Drawing.Point(160, 105)
        Me.T3Label.Name = "T3Label"
        Me.T3Label.Size = New System.Drawing.Size(19, 13)
        Me.T3Label.TabIndex = 219
        Me.T3Label.Text = "----"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(10, 130)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(33, 13)
        Me.Label53.TabIndex = 220
        Me.Label53.Text = "Ch4:"
        '
        'F4Label
        '
        Me.F4Label.AutoSize = True
        Me.F4Label.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.F4Label.Location = New System.Drawing.Point(70, 130)
        Me.F4Label.Name = "F4Label"
        Me.F4Label.Size = New System.Drawing.Size(19, 13)
        Me.F4Label.TabIndex = 221
        Me.F4Label.Text = "----"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(95, 130)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(24, 13)
        Me.Label51.TabIndex = 222
        Me.Label51.Text = "G4:"
        '
        'G4Label
        '
        Me.G4Label.AutoSize = True
        Me.G4Label.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.G4Label.Location = New System.Drawing.Point(115, 130)
        Me.G4Label.Name = "G4Label"
        Me.G4Label.Size = New System.Drawing.Size(19, 13)
        Me.G4Label.TabIndex = 223
        Me.G4Label.Text = "----"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(140, 130)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(23, 13)
        Me.Label49.TabIndex = 224
        Me.Label49.Text = "T4:"
        '
        'T4Label
        '
        Me.T4Label.AutoSize = True
        Me.T4Label.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.T4Label.Location = New System.Drawing.Point(160, 130)
        Me.T4Label.Name = "T4Label"
        Me.T4Label.Size = New System.Drawing.Size(19, 13)
        Me.T4Label.TabIndex = 225
        Me.T4Label.Text = "----"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(3, 5)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(96, 15)
        Me.Label58.TabIndex = 230
        Me.Label58.Text = "Channel Map:"
        '
        'LastChLabel
        '
        Me.LastChLabel.AutoSize = True
        Me.LastChLabel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.LastChLabel.Location = New System.Drawing.Point(85, 155)
        Me.LastChLabel.Name = "LastChLabel"
        Me.LastChLabel.Size = New System.Drawing.Size(13, 13)
        Me.LastChLabel.TabIndex = 232
        Me.LastChLabel.Text = "--"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.FreqTolLabel)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.CB_ACT)
        Me.Panel1.Controls.Add(Me.CB_OPx)
        Me.Panel1.Controls.Add(Me.CB_SR8)
        Me.Panel1.Controls.Add(Me.CB_SR6)
        Me.Panel1.Controls.Add(Me.CB_SR2)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.LastChLabel)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label58)
        Me.Panel1.Controls.Add(Me.T4Label)
        Me.Panel1.Controls.Add(Me.Label49)
        Me.Panel1.Controls.Add(Me.G4Label)
        Me.Panel1.Controls.Add(Me.Label51)
        Me.Panel1.Controls.Add(Me.F4Label)
        Me.Panel1.Controls.Add(Me.Label53)
        Me.Panel1.Controls.Add(Me.T3Label)
        Me.Panel1.Controls.Add(Me.Label43)
        Me.Panel1.Controls.Add(Me.G3Label)
        Me.Panel1.Controls.Add(Me.Label45)
        Me.Panel1.Controls.Add(Me.F3Label)
        Me.Panel1.Controls.Add(Me.Label47)
        Me.Panel1.Controls.Add(Me.T2Label)
        Me.Panel1.Controls.Add(Me.Label37)
        Me.Panel1.Controls.Add(Me.G2Label)
        Me.Panel1.Controls.Add(Me.Label39)
        Me.Panel1.Controls.Add(Me.F2Label)
        Me.Panel1.Controls.Add(Me.Label41)
        Me.Panel1.Controls.Add(Me.T1Label)
        Me.Panel1.Controls.Add(Me.Label31)
        Me.Panel1.Controls.Add(Me.G1Label)
        Me.Panel1.Controls.Add(Me.Label33)
        Me.Panel1.Controls.Add(Me.F1Label)
        Me.Panel1.Controls.Add(Me.Label35)
        Me.Panel1.Controls.Add(Me.T0Label)
        Me.Panel1.Controls.Add(Me.Label29)
        Me.Panel1.Controls.Add(Me.G0Label)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.F0Label)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Location = New System.Drawing.Point(264, 27)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(294, 183)
        Me.Panel1.TabIndex = 233
        '
        'FreqTolLabel
        '
        Me.FreqTolLabel.AutoSize = True
        Me.FreqTolLabel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.FreqTolLabel.Location = New System.Drawing.Point(200, 155)
        Me.FreqTolLabel.Name = "FreqTolLabel"
        Me.FreqTolLabel.Size = New System.Drawing.Size(13, 13)
        Me.FreqTolLabel.TabIndex = 245
        Me.FreqTolLabel.Text = "--"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(115, 155)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 13)
        Me.Label4.TabIndex = 244
        Me.Label4.Text = "Freq Tolerance:"
        '
        'CB_ACT
        '
        Me.CB_ACT.AutoSize = True
        Me.CB_ACT.Location = New System.Drawing.Point(215, 120)
        Me.CB_ACT.Name = "CB_ACT"
        Me.CB_ACT.Size = New System.Drawing.Size(47, 17)
        Me.CB_ACT.TabIndex = 243
        Me.CB_ACT.Text = "ACT"
        Me.CB_ACT.UseVisualStyleBackColor = True
        '
        'CB_OPx
        '
        Me.CB_OPx.AutoSize = True
        Me.CB_OPx.Location = New System.Drawing.Point(215, 100)
        Me.CB_OPx.Name = "CB_OPx"
        Me.CB_OPx.Size = New System.Drawing.Size(46, 17)
        Me.CB_OPx.TabIndex = 242
        Me.CB_OPx.Text = "OPx"
        Me.CB_OPx.UseVisualStyleBackColor = True
        '
        'CB_SR8
        '
        Me.CB_SR8.AutoSize = True
        Me.CB_SR8.Location = New System.Drawing.Point(215, 80)
        Me.CB_SR8.Name = "CB_SR8"
        Me.CB_SR8.Size = New System.Drawing.Size(47, 17)
        Me.CB_SR8.TabIndex = 241
        Me.CB_SR8.Text = "SR8"
        Me.CB_SR8.UseVisualStyleBackColor = True
        '
        'CB_SR6
        '
        Me.CB_SR6.AutoSize = True
        Me.CB_SR6.Location = New System.Drawing.Point(215, 60)
        Me.CB_SR6.Name = "CB_SR6"
        Me.CB_SR6.Size = New System.Drawing.Size(47, 17)
        Me.CB_SR6.TabIndex = 240
        Me.CB_SR6.Text = "SR6"
        Me.CB_SR6.UseVisualStyleBackColor = True
        '
        'CB_SR2
        '
        Me.CB_SR2.AutoSize = True
        Me.CB_SR2.Location = New System.Drawing.Point(215, 40)
        Me.CB_SR2.Name = "CB_SR2"
        Me.CB_SR2.Size = New System.Drawing.Size(47, 17)
        Me.CB_SR2.TabIndex = 239
        Me.CB_SR2.Text = "SR2"
        Me.CB_SR2.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(208, 17)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(63, 13)
        Me.Label14.TabIndex = 238
        Me.Label14.Text = "Code types:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(50, 130)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(22, 13)
        Me.Label1.TabIndex = 237
        Me.Label1.Text = "F4:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(50, 105)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(22, 13)
        Me.Label9.TabIndex = 236
        Me.Label9.Text = "F3:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(50, 80)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(22, 13)
        Me.Label12.TabIndex = 235
        Me.Label12.Text = "F2:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(50, 55)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(22, 13)
        Me.Label13.TabIndex = 234
        Me.Label13.Text = "F1:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(50, 30)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(22, 13)
        Me.Label15.TabIndex = 233
        Me.Label15.Text = "F0:"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBarDownload, Me.ToolStripStatusSUR, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 414)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(584, 22)
        Me.StatusStrip1.TabIndex = 235
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripProgressBarDownload
        '
        Me.ToolStripProgressBarDownload.Margin = New System.Windows.Forms.Padding(10, 3, 1, 3)
        Me.ToolStripProgressBarDownload.Name = "ToolStripProgressBarDownload"
        Me.ToolStripProgressBarDownload.Size = New System.Drawing.Size(100, 16)
        '
        'ToolStripStatusSUR
        '
        Me.ToolStripStatusSUR.Margin = New System.Windows.Forms.Padding(250, 3, 0, 2)
        Me.ToolStripStatusSUR.Name = "ToolStripStatusSUR"
        Me.ToolStripStatusSUR.Size = New System.Drawing.Size(22, 17)
        Me.ToolStripStatusSUR.Text = "     "
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(584, 24)
        Me.MenuStrip1.TabIndex = 236
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemSetFolder, Me.ConnectToolStripMenuItem, Me.ToolStripSeparator1, Me.DownloadStripMenuItem, Me.SRdownloadStripMenuItem, Me.OpenToolStripMenuItem, Me.SaveToolStripMenuItem, Me.ExitToolStripMenuItem, Me.ReProgramSURToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'MenuItemSetFolder
        '
        Me.MenuItemSetFolder.Name = "MenuItemSetFolder"
        Me.MenuItemSetFolder.Size = New System.Drawing.Size(191, 22)
        Me.MenuItemSetFolder.Text = "Set Project Folder"
        '
        'ConnectToolStripMenuItem
        '
        Me.ConnectToolStripMenuItem.Name = "ConnectToolStripMenuItem"
        Me.ConnectToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.ConnectToolStripMenuItem.Text = "&Connect"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(188, 6)
        '
        'DownloadStripMenuItem
        '
        Me.DownloadStripMenuItem.Name = "DownloadStripMenuItem"
        Me.DownloadStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.DownloadStripMenuItem.Text = "&Download Data"
        '
        'SRdownloadStripMenuItem
        '
        Me.SRdownloadStripMenuItem.Name = "SRdownloadStripMenuItem"
        Me.SRdownloadStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.SRdownloadStripMenuItem.Text = "SR Download"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.ShowShortcutKeys = False
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.OpenToolStripMenuItem.Text = "Clone from EE file"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShowShortcutKeys = False
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.SaveToolStripMenuItem.Text = "&Save EE image"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ReProgramSURToolStripMenuItem
        '
        Me.ReProgramSURToolStripMenuItem.Name = "ReProgramSURToolStripMenuItem"
        Me.ReProgramSURToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.ReProgramSURToolStripMenuItem.Text = "Re-Program miniSURT"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetSURTimeToolStripMenuItem, Me.ZuluToolStripMenuItem, Me.SUReraseStripMenuItem, Me.RestoreFactoryDefaultsToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        '
        'SetSURTimeToolStripMenuItem
        '
        Me.SetSURTimeToolStripMenuItem.Name = "SetSURTimeToolStripMenuItem"
        Me.SetSURTimeToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.SetSURTimeToolStripMenuItem.Text = "Set miniSURT time (local)"
        '
        'ZuluToolStripMenuItem
        '
        Me.ZuluToolStripMenuItem.AutoSize = False
        Me.ZuluToolStripMenuItem.Name = "ZuluToolStripMenuItem"
        Me.ZuluToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.ZuluToolStripMenuItem.Text = "Set miniSURT time (UTC)"
        '
        'SUReraseStripMenuItem
        '
        Me.SUReraseStripMenuItem.Name = "SUReraseStripMenuItem"
        Me.SUReraseStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.SUReraseStripMenuItem.Text = "Erase miniSURT Memory"
        '
        'RestoreFactoryDefaultsToolStripMenuItem
        '
        Me.RestoreFactoryDefaultsToolStripMenuItem.Name = "RestoreFactoryDefaultsToolStripMenuItem"
        Me.RestoreFactoryDefaultsToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.RestoreFactoryDefaultsToolStripMenuItem.Text = "Restore Factory Defaults"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.LaunchHelpToolStripMenuItem, Me.toolStripSeparator5})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'LaunchHelpToolStripMenuItem
        '
        Me.LaunchHelpToolStripMenuItem.Name = "LaunchHelpToolStripMenuItem"
        Me.LaunchHelpToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.LaunchHelpToolStripMenuItem.Text = "Help"
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(113, 6)
        '
        'ReadButton
        '
        Me.ReadButton.Location = New System.Drawing.Point(18, 20)
        Me.ReadButton.Name = "ReadButton"
        Me.ReadButton.Size = New System.Drawing.Size(49, 27)
        Me.ReadButton.TabIndex = 237
        Me.ReadButton.Text = "Read"
        Me.ReadButton.UseVisualStyleBackColor = True
        '
        'WriteButton
        '
        Me.WriteButton.Location = New System.Drawing.Point(115, 20)
        Me.WriteButton.Name = "WriteButton"
        Me.WriteButton.Size = New System.Drawing.Size(48, 27)
        Me.WriteButton.TabIndex = 238
        Me.WriteButton.Text = "Write"
        Me.WriteButton.UseVisualStyleBackColor = True
        '
        'AddressNumericUpDown
        '
        Me.AddressNumericUpDown.Hexadecimal = True
        Me.AddressNumericUpDown.Location = New System.Drawing.Point(22, 53)
        Me.AddressNumericUpDown.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.AddressNumericUpDown.Name = "AddressNumericUpDown"
        Me.AddressNumericUpDown.Size = New System.Drawing.Size(45, 20)
        Me.AddressNumericUpDown.TabIndex = 239
        '
        'DataNumericUpDown
        '
        Me.DataNumericUpDown.Hexadecimal = True
        Me.DataNumericUpDown.Location = New System.Drawing.Point(118, 53)
        Me.DataNumericUpDown.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.DataNumericUpDown.Name = "DataNumericUpDown"
        Me.DataNumericUpDown.Size = New System.Drawing.Size(45, 20)
        Me.DataNumericUpDown.TabIndex = 240
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 80)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 241
        Me.Label6.Text = "Address"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(112, 80)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(30, 13)
        Me.Label8.TabIndex = 242
        Me.Label8.Text = "Data"
        '
        'SURrecordsText
        '
        Me.SURrecordsText.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SURrecordsText.Location = New System.Drawing.Point(80, 285)
        Me.SURrecordsText.Name = "SURrecordsText"
        Me.SURrecordsText.Size = New System.Drawing.Size(66, 20)
        Me.SURrecordsText.TabIndex = 249
        '
        'SURidText
        '
        Me.SURidText.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SURidText.Location = New System.Drawing.Point(80, 259)
        Me.SURidText.Name = "SURidText"
        Me.SURidText.Size = New System.Drawing.Size(84, 20)
        Me.SURidText.TabIndex = 248
        '
        'SURtimeText
        '
        Me.SURtimeText.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SURtimeText.Location = New System.Drawing.Point(80, 233)
        Me.SURtimeText.Name = "SURtimeText"
        Me.SURtimeText.Size = New System.Drawing.Size(111, 20)
        Me.SURtimeText.TabIndex = 247
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(12, 288)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 20)
        Me.Label11.TabIndex = 246
        Me.Label11.Text = "Records:"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(12, 236)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 20)
        Me.Label10.TabIndex = 245
        Me.Label10.Text = "SURT time:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 263)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 20)
        Me.Label3.TabIndex = 244
        Me.Label3.Text = "SURT ID:"
        '
        'Timer1
        '
        Me.Timer1.Interval = 20
        '
        'ConSyncButton
        '
        Me.ConSyncButton.Location = New System.Drawing.Point(34, 182)
        Me.ConSyncButton.Name = "ConSyncButton"
        Me.ConSyncButton.Size = New System.Drawing.Size(96, 27)
        Me.ConSyncButton.TabIndex = 250
        Me.ConSyncButton.Text = "Connect/Sync"
        Me.ConSyncButton.UseVisualStyleBackColor = True
        '
        'ReadWritePanel
        '
        Me.ReadWritePanel.Controls.Add(Me.Label8)
        Me.ReadWritePanel.Controls.Add(Me.Label6)
        Me.ReadWritePanel.Controls.Add(Me.DataNumericUpDown)
        Me.ReadWritePanel.Controls.Add(Me.AddressNumericUpDown)
        Me.ReadWritePanel.Controls.Add(Me.WriteButton)
        Me.ReadWritePanel.Controls.Add(Me.ReadButton)
        Me.ReadWritePanel.Location = New System.Drawing.Point(14, 317)
        Me.ReadWritePanel.Name = "ReadWritePanel"
        Me.ReadWritePanel.Size = New System.Drawing.Size(177, 97)
        Me.ReadWritePanel.TabIndex = 252
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(15, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(143, 183)
        Me.PictureBox1.TabIndex = 259
        Me.PictureBox1.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(170, 185)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 25)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Connect/Sync"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DebugTB
        '
        Me.DebugTB.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.DebugTB.Location = New System.Drawing.Point(264, 341)
        Me.DebugTB.Multiline = True
        Me.DebugTB.Name = "DebugTB"
        Me.DebugTB.Size = New System.Drawing.Size(294, 69)
        Me.DebugTB.TabIndex = 260
        '
        'mainSUR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(584, 436)
        Me.Controls.Add(Me.DebugTB)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.DebugOnButton)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ReadWritePanel)
        Me.Controls.Add(Me.ConSyncButton)
        Me.Controls.Add(Me.SURrecordsText)
        Me.Controls.Add(Me.SURidText)
        Me.Controls.Add(Me.SURtimeText)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.SURoutputText)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximumSize = New System.Drawing.Size(600, 475)
        Me.MinimumSize = New System.Drawing.Size(600, 475)
        Me.Name = "mainSUR"
        Me.Text = "miniSURTsoft (Bluetooth LE)"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.AddressNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ReadWritePanel.ResumeLayout(False)
        Me.ReadWritePanel.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
