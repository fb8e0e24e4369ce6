''' <summary>
''' A socat pseudo-terminal pair with the unit stand-in (stubs/UnitStandIn) on one end, started as
''' start.sh starts them; the program's end is stored as the port (AppInfo.PortNumber, so also in
''' the INI). Dispose stops both.
''' </summary>
Friend Class UnitLine
    Implements IDisposable

    ReadOnly Property Dir As String = Path.Combine(Path.GetTempPath(), "line-" & Guid.NewGuid().ToString("N").Substring(0, 8))
    Private ReadOnly Procs As New List(Of Process)

    ''' <summary>
    ''' args: the stand-in's options (-system, -node, -delay, -records); Nothing starts the pair
    ''' alone, for a test that acts as the unit. rows: the stand-in's records.
    ''' </summary>
    Sub New(args As String, ParamArray rows As Byte()())
        Directory.CreateDirectory(Dir)
        If rows.Length > 0 Then WriteDat(Dir & "/records.dat", rows) : args &= $" -records {Dir}/records.dat"
        Try
            Start("socat", $"pty,link={Dir}/ttyUnit,raw,echo=0 pty,link={Dir}/ttyProgram,raw,echo=0", Dir & "/ttyProgram")
            If args IsNot Nothing Then Start("mono", $"{Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UnitStandIn.exe")} -port {Dir}/ttyUnit -state {Dir}/state {args}", Dir & "/state")
        Catch
            Dispose() : Throw
        End Try
        AppInfo.PortNumber = Dir & "/ttyProgram"
    End Sub

    ''' <summary>The stand-in's state file (System=, Memory=, Serial=, Records= lines).</summary>
    ReadOnly Property State As String
        Get
            Return File.ReadAllText(Dir & "/state")
        End Get
    End Property

    ''' <summary>Reads one request frame from the unit's end: command, length low/high, data, checksum.</summary>
    Shared Function Request(port As IO.Ports.SerialPort) As Byte()
        Dim f As New List(Of Byte)
        For i As Integer = 0 To 2 : f.Add(CByte(port.ReadByte())) : Next
        For i As Integer = 0 To f(1) : f.Add(CByte(port.ReadByte())) : Next
        Return f.ToArray()
    End Function

    ''' <summary>Writes one answer frame with its checksum from the unit's end.</summary>
    Shared Sub Answer(port As IO.Ports.SerialPort, cmd As Byte, ParamArray data As Byte())
        Dim f = {cmd, CByte(data.Length), CByte(0)}.Concat(data).ToList()
        f.Add(CByte(f.Skip(1).Sum(Function(b) CInt(b)) And &HFF))
        port.Write(f.ToArray(), 0, f.Count)
    End Sub

    Private Sub Start(file As String, args As String, ready As String)
        Procs.Add(Process.Start(New ProcessStartInfo(file, args) With {.UseShellExecute = False}))
        For i As Integer = 1 To 300
            If IO.File.Exists(ready) Then Return
            Thread.Sleep(100)
        Next
        Throw New TimeoutException(file)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p In Procs
            If Not p.HasExited Then p.Kill() : p.WaitForExit()
        Next
        Directory.Delete(Dir, True)
    End Sub
End Class
