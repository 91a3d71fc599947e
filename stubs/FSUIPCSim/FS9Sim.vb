' Stands in for a running FS9 (Flight Simulator 2004) with FSUIPC loaded: its main window "FS98MAIN", which
' answers the "FSASMLIB:IPC" message by carrying out the read and write blocks queued in the caller's mapping,
' and FSUIPC's 64 KB offset table behind them. The table is seeded from FSUIPCSim.ini beside this assembly.
Imports System.Globalization
Imports System.IO

Public Module FS9Sim

    ''' <summary>While False the simulator window does not exist, so FindWindowEx finds nothing.</summary>
    Public Running As Boolean
    ''' <summary>FSUIPC's offset table: what reads return and where writes land.</summary>
    Public ReadOnly Offsets(65535) As Byte

    Friend Const WindowHandle As Integer = &H10010

    Sub New()
        Dim ini As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FSUIPCSim.ini")
        For Each line As String In File.ReadAllLines(ini)
            Dim eq As Integer = line.IndexOf("="c)
            If Not line.StartsWith("#") AndAlso eq > 0 Then Seed(line.Substring(0, eq).Trim(), line.Substring(eq + 1).Trim())
        Next
    End Sub

    ''' <summary>Sets one named simulator value, as the settings file names it, in its offset's encoding.</summary>
    Public Sub Seed(ByVal name As String, ByVal value As String)
        Dim inv As CultureInfo = CultureInfo.InvariantCulture
        Select Case name
            Case "Running" : Running = Boolean.Parse(value)
            Case "FSUIPCVersion" : Put(&H3304, BitConverter.GetBytes(Convert.ToInt32(value, 16)))
            Case "FSVersion" : Put(&H3308, BitConverter.GetBytes(&HFADE0000 Or Integer.Parse(value, inv)))
            Case "Latitude" : Put(&H560, BitConverter.GetBytes(CLng(Double.Parse(value, inv) * 10001750.0 * 65536.0 * 65536.0 / 90.0)))
            Case "Longitude" : Put(&H568, BitConverter.GetBytes(CLng(Double.Parse(value, inv) * 65536.0 * 65536.0 * 65536.0 * 65536.0 / 360.0)))
            Case "Altitude" : Put(&H570, BitConverter.GetBytes(CLng(Double.Parse(value, inv) * 65536.0 * 65536.0)))
            Case "Heading" : Put(&H580, BitConverter.GetBytes(CUInt(Double.Parse(value, inv) * 65536.0 * 65536.0 / 360.0)))
            Case "GroundAltitude" : Put(&H20, BitConverter.GetBytes(CInt(Double.Parse(value, inv) * 256)))
            Case "SimTime"
                Dim t As TimeSpan = TimeSpan.Parse(value, inv)
                Put(&H238, New Byte() {CByte(t.Hours), CByte(t.Minutes), CByte(t.Seconds), CByte(t.Hours), CByte(t.Minutes)})
            Case "SimDate"
                Dim d As Date = Date.ParseExact(value, "yyyy-MM-dd", inv)
                Put(&H23E, BitConverter.GetBytes(CShort(d.DayOfYear)))
                Put(&H240, BitConverter.GetBytes(CShort(d.Year)))
        End Select
    End Sub

    Private Sub Put(ByVal offset As Integer, ByVal bytes As Byte())
        Array.Copy(bytes, 0, Offsets, offset, bytes.Length)
    End Sub

    Friend Function FindWindow(ByVal className As String) As Integer
        If Running AndAlso className = "FS98MAIN" Then Return WindowHandle
        Return 0
    End Function

    ''' <summary>
    ''' The window's answer to "FSASMLIB:IPC": walks the blocks in the mapping (read id 1: offset, size, token,
    ''' then room for the data; write id 2: offset, size, then the data; id 0 ends). Returns 1 (success) or 0.
    ''' A weather command written at C800 is taken at once, which FSUIPC shows by moving the stamp at C024.
    ''' </summary>
    Friend Function HandleIPC(ByVal view As Byte()) As Integer
        Dim pos As Integer = 0
        Do
            Dim id As Integer = BitConverter.ToInt32(view, pos)
            If id = 0 Then Return 1
            Dim offset As Integer = BitConverter.ToInt32(view, pos + 4)
            Dim size As Integer = BitConverter.ToInt32(view, pos + 8)
            If offset < 0 OrElse size < 0 OrElse offset + size > Offsets.Length Then Return 0
            Select Case id
                Case 1
                    Array.Copy(Offsets, offset, view, pos + 16, size)
                    pos += 16 + size
                Case 2
                    Array.Copy(view, pos + 12, Offsets, offset, size)
                    ' The client library writes its version at 330A; FSUIPC notes it and keeps reading back FADE there.
                    If offset < &H330C AndAlso offset + size > &H330A Then Put(&H330A, BitConverter.GetBytes(&HFADEUS))
                    If offset <= &HC800 AndAlso offset + size > &HC800 Then
                        Put(&HC024, BitConverter.GetBytes(BitConverter.ToUInt32(Offsets, &HC024) + 1UI))
                    End If
                    pos += 12 + size
                Case Else
                    Return 0
            End Select
        Loop
    End Function

End Module
