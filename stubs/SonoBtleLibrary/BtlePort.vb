' Stand-in for the maker's SonoBtleLibrary and for the miniSURT receiver behind it, which can't be
' had here. BtlePort holds only the members that miniSURsoft calls; SimulatedUnit is the one unit in
' reach and computes every reply from its own state.

''' <summary>
''' A serial-port-like link to a unit. A reply is in the input buffer as soon as Write returns.
''' </summary>
Public Class BtlePort
    Private ReadOnly input As New StringBuilder
    Private portOpen As Boolean

    Public Property PortName As String = ""
    Public Property ReadTimeout As Integer = -1

    ''' <summary>The units in reach: the simulated unit's ID.</summary>
    Public Shared Function GetPortNames() As String()
        Return {SimulatedUnit.Current.ID}
    End Function

    Public ReadOnly Property IsOpen As Boolean
        Get
            Return portOpen
        End Get
    End Property

    Public Sub Open()
        If PortName <> SimulatedUnit.Current.ID Then Throw New IOException("No miniSURT '" & PortName & "' in reach.")
        portOpen = True
    End Sub

    Public Sub Close()
        portOpen = False
    End Sub

    Public Sub Write(text As String)
        CheckOpen()
        input.Append(SimulatedUnit.Current.Answer(text))
    End Sub

    Public ReadOnly Property BytesToRead As Integer
        Get
            CheckOpen()
            Return input.Length
        End Get
    End Property

    Public Function Read(buffer As Char(), offset As Integer, count As Integer) As Integer
        CheckOpen()
        count = Math.Min(count, input.Length)
        input.CopyTo(0, buffer, offset, count)
        input.Remove(0, count)
        Return count
    End Function

    ''' <summary>Returns the input up to the next LF, without it; waits ReadTimeout ms for none.</summary>
    Public Function ReadLine() As String
        CheckOpen()
        Dim lf As Integer = input.ToString().IndexOf(vbLf)
        If lf < 0 Then
            Thread.Sleep(Math.Max(ReadTimeout, 0))
            Throw New TimeoutException("The operation has timed out.")
        End If
        Dim line As String = input.ToString(0, lf)
        input.Remove(0, lf + 1)
        Return line
    End Function

    Public Sub DiscardInBuffer()
        CheckOpen()
        input.Clear()
    End Sub

    ''' <summary>Writes reach the unit at once, so there is never anything to discard.</summary>
    Public Sub DiscardOutBuffer()
        CheckOpen()
    End Sub

    Private Sub CheckOpen()
        If Not portOpen Then Throw New InvalidOperationException("The port is closed.")
    End Sub
End Class

''' <summary>
''' The simulated miniSURT: a 256-byte EEPROM, a clock (the PC's plus an offset) and the stored
''' records, kept for the whole process whichever BtlePort is open on it.
''' </summary>
Public Class SimulatedUnit
    Private Shared unit As SimulatedUnit

    Public ReadOnly ID As String
    Private ReadOnly version As String
    Private ReadOnly softwareId As String
    Private ReadOnly eeprom(255) As Byte
    Private ReadOnly records As New List(Of String)
    Private clockOffset As TimeSpan
    Private nextRecord As Integer = -1          ' first record of the next group; -1 outside a download

    ''' <summary>The unit, loaded at first use from BTLE_UNIT_FILE, else unit.txt beside this library.</summary>
    Public Shared ReadOnly Property Current As SimulatedUnit
        Get
            If unit Is Nothing Then
                Dim unitFile As String = Environment.GetEnvironmentVariable("BTLE_UNIT_FILE")
                If String.IsNullOrEmpty(unitFile) Then unitFile = Path.Combine(Path.GetDirectoryName(GetType(SimulatedUnit).Assembly.Location), "unit.txt")
                Load(unitFile)
            End If
            Return unit
        End Get
    End Property

    ''' <summary>
    ''' Lays a new unit from a unit file: first line "ID version softwareId", then one record a line.
    ''' </summary>
    Public Shared Sub Load(unitFile As String)
        unit = New SimulatedUnit(File.ReadAllLines(unitFile))
    End Sub

    Private Sub New(lines As String())
        Dim head As String() = lines(0).Split(" "c)
        ID = head(0)
        version = head(1)
        softwareId = head(2)
        records.AddRange(lines.Skip(1).Where(Function(line) line.Trim() <> ""))
        RestoreDefaults()
    End Sub

    ''' <summary>Every byte 00 but the version byte at 00: the version's first two digits, so v2.10 gives 21.</summary>
    Private Sub RestoreDefaults()
        Array.Clear(eeprom, 0, eeprom.Length)
        eeprom(0) = Convert.ToByte(New String(version.Where(AddressOf Char.IsDigit).Take(2).ToArray()), 16)
    End Sub

    ''' <summary>The reply to one command; "" for anything the unit ignores.</summary>
    Friend Function Answer(command As String) As String
        Dim setTo As DateTime
        If command = vbCr Then Return Clock()
        If command = "v" Then Return ID & " " & version & " Records:" & records.Count & vbCrLf
        If command = "w?" Then Return Dump()
        If Regex.IsMatch(command, "^w[0-9A-Fa-f]{2}\?$") Then Return Cell(Convert.ToInt32(command.Substring(1, 2), 16))
        If Regex.IsMatch(command, "^w[0-9A-Fa-f]{4}$") Then
            Dim address As Integer = Convert.ToInt32(command.Substring(1, 2), 16)
            If address = 0 Then
                RestoreDefaults()
            Else
                eeprom(address) = Convert.ToByte(command.Substring(3, 2), 16)
            End If
            Return Cell(address)
        End If
        If command.StartsWith("t") AndAlso DateTime.TryParseExact(command.Substring(1), "HHmmssMMddyy", CultureInfo.InvariantCulture, DateTimeStyles.None, setTo) Then
            clockOffset = setTo - DateTime.Now
            Return Clock()
        End If
        If command = "s" Then
            records.Clear()
            Return "Records:0" & vbCrLf
        End If
        If command = "d" Then
            nextRecord = 0
            Return ID & "," & softwareId & vbCrLf & NextGroup()
        End If
        If command = "c" AndAlso nextRecord >= 0 Then Return NextGroup()
        Return ""
    End Function

    Private Function Clock() As String
        Return (DateTime.Now + clockOffset).ToString("HH:mm:ss MM/dd/yy", CultureInfo.InvariantCulture) & vbCrLf
    End Function

    Private Function Cell(address As Integer) As String
        Return address.ToString("X2") & ":" & eeprom(address).ToString("X2") & vbCrLf
    End Function

    ''' <summary>CR LF, then 16 rows: "000: " and that row's 16 bytes, each two hex digits and a space.</summary>
    Private Function Dump() As String
        Dim text As New StringBuilder(vbCrLf)
        For row As Integer = 0 To 15
            text.Append((row * 16).ToString("X3")).Append(": ")
            For k As Integer = 0 To 15
                text.Append(eeprom(row * 16 + k).ToString("X2")).Append(" ")
            Next
            text.Append(vbCrLf)
        Next
        Return text.ToString()
    End Function

    ''' <summary>Up to 16 records and a "*" line, or "q" when none is left, which ends the download.</summary>
    Private Function NextGroup() As String
        If nextRecord >= records.Count Then
            nextRecord = -1
            Return "q" & vbCrLf
        End If
        Dim group As List(Of String) = records.Skip(nextRecord).Take(16).ToList()
        nextRecord += group.Count
        Return String.Join(vbCrLf, group) & vbCrLf & "*" & vbCrLf
    End Function
End Class
