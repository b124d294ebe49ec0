Imports System.ComponentModel
Imports System.IO
Imports System.Threading
Imports SonoBtleLibrary
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class mainSUR
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SURrecordsText As TextBox
    Friend WithEvents SURidText As TextBox
    Friend WithEvents SURtimeText As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ConSyncButton As Button
    Friend WithEvents RestoreFactoryDefaultsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripProgressBarDownload As ToolStripProgressBar
    Friend WithEvents DownloadStripMenuItem As ToolStripMenuItem
    Friend WithEvents SUReraseStripMenuItem As ToolStripMenuItem
    Friend WithEvents ZuluToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ReadWritePanel As Panel
    Friend WithEvents MenuItemSetFolder As ToolStripMenuItem
    Friend WithEvents ReProgramSURToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SRdownloadStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label1 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents CB_ACT As CheckBox
    Friend WithEvents CB_OPx As CheckBox
    Friend WithEvents CB_SR8 As CheckBox
    Friend WithEvents CB_SR6 As CheckBox
    Friend WithEvents CB_SR2 As CheckBox
    Friend WithEvents Label14 As Label
    Friend WithEvents FreqTolLabel As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents Button1 As Button
    Friend WithEvents DebugTB As TextBox

    ''' <summary>
    ''' WithEvents lets handlers that name serialPort with Handles attach to this instance. The
    ''' field initializer runs before the constructor body, so the port already exists when
    ''' InitializeComponent runs. Assigning a new BtlePort moves those handlers to the new object.
    ''' </summary>
    Private WithEvents serialPort As BtlePort = New BtlePort
    Dim port_list() As Byte
    Dim instring As String                              ' serial input
    Dim firsttworecords As Short                        ' number of user records
    Dim SURid As String                                 ' SUR hardware ID
    Dim SURstatus As String                             ' SUR enabled (YES/NO)
    Dim DebugOff As String = ""
    Dim ESCdelay As Short = 900
    Dim ChrDelay As Short = 200
    Dim SURversion As Short                             ' version
    ''' <summary>
    ''' VB array bounds are upper indexes, so Freq, Gain and lTime each hold six entries, 0 to 5.
    ''' The form shows five channels, F0 to T4, which use indexes 0 to 4.
    ''' </summary>
    Dim Freq(5) As Short                                ' channel frequency
    Dim Gain(5) As Short                                ' channel gain
    Dim lTime(5) As Short                               ' channel time tag
    Dim SURchannels As Short                            ' number of channels
    Dim SURflags As Short                               ' enabled EE flags
    Dim SURfilter As Short                              ' enabled filters
    Dim SURignore As Short                              ' ignore ACT interval
    Dim SURfreqTol As Short                             ' frequency tolerance
    Dim comsel As Short = -1
    ''' <summary>
    ''' These locations are typed Byte, so every EEprom address kept here lies between 0 and 255.
    ''' </summary>
    Dim EE_FLAGS As Byte = &H1A      ' EEprom locations of the flags
    Dim EE_FQTOL As Byte = &H12      ' EEprom locations of the Fq Tolerance
    Dim EE_IGNOR As Byte = &H1B      ' EEprom location of the ignore data
    Dim EE_CHANNELS As Byte = &H18      ' EEprom location of channels
    ''' <summary>
    ''' These are the standard ASCII flow-control codes: 17 is DC1 (ctrl-Q), which resumes sending,
    ''' and 19 is DC3 (ctrl-S), which pauses it.
    ''' </summary>
    Public Const XON As Byte = 17
    Public Const XOFF As Byte = 19   ' definitions and XON/XOFF 
    Public Const XACK As Byte = 6    ' ASCII Ack = ctrl-F
    ''' <summary>
    ''' Holds 4001 characters, indexes 0 to 4000.
    ''' </summary>
    Dim readbuffer(4000) As Char     ' download read buffer

    ''' <summary>
    ''' Each flag is a single bit, so flags combine with Or and are tested with And. For example,
    ''' bACT Or bSR6 = &amp;H11, and (&amp;H11 And bSR6) &lt;&gt; 0 shows that SR6 is set.
    ''' </summary>
    Public Const bACT As Byte = &H1  ' definitions of filter enable flags
    Public Const bSR2 As Byte = &H4
    Public Const bSR4 As Byte = &H8
    Public Const bSR6 As Byte = &H10
    Public Const bSR8 As Byte = &H20
    Public Const bOPX As Byte = &H40

    Public Const IGNDDEFAULT As Byte = 10 ' default ignore minutes

    Dim tick2 As Integer = 0         ' unix time
    Dim rcount As Integer                  ' for reading
    Dim inbyte As Byte                  ' serial byte input
    ''' <summary>
    ''' Upper bound 256 gives 257 entries, 0 to 256. The Byte EEprom addresses above can only reach
    ''' 0 to 255.
    ''' </summary>
    Dim EEimage(256) As Short            ' EEprom program image
    ''' <summary>
    ''' Holds 601 entries, indexes 0 to 600.
    ''' </summary>
    Dim ACTinterval(600) As Short       ' ACT test interval
    Dim PCdatetime As Date              ' laptop date/time
    Public StudyPath As String        ' default path for data files
    Dim oldEEmap As Boolean = True   ' EEprom mapping version
    Dim isMiniSURT As Boolean = False
    Dim SR2ignore As Boolean = False          ' ignore SR2
    Dim SR4ignore As Boolean = False          ' ignore SR4
    Dim SR6ignore As Boolean = False          ' ignore SR6
    Dim SR8ignore As Boolean = False          ' ignore SR8
    Dim OPxignore As Boolean = False          ' ignore OPx
    Dim ACTignore As Boolean = False           ' ignore ACT
    Public SPname As String              ' siren protector file name
    Dim ProgChecking As Boolean = True
    Dim FirstTimeDevice As Boolean = True

    ''' <summary>
    ''' InitializeComponent must run first. Until it does, every control field above is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Dispose(False) comes from the finalizer, where other managed objects may already be
        ' gone, so the component list is released only when disposing is True.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Dispose is in Finally so the form's own handle and resources are released
            ' even if disposing a component throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
