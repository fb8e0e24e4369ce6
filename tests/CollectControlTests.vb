''' <summary>
''' CollectControl's error paths and its stop, run as DialogProgress runs them, with the test as the
''' unit (or no unit) on a socat pair that each test starts and stops.
''' </summary>
Public Class CollectControlTests
    Implements IDisposable

    Private Line As New UnitLine(Nothing)

    Public Sub New()
        AppInfo.LoadSettings()
        AppInfo.PortNumber = Line.Dir & "/ttyProgram"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Line.Dispose()
        AppInfo.PortNumber = ""
    End Sub

    ''' <summary>Runs one session with no synchronizing object and returns the event it ended in.</summary>
    Private Function Run(records As ICommand, process As CollectControl.Process, Optional ch As Integer = 0,
                         Optional information As Integer = 0, Optional cc As CollectControl = Nothing) As EventArgs
        cc = If(cc, New CollectControl)
        cc.Records = records : cc.ExecProcess = process : cc.ExecCH = ch : cc.ExecInformation = information
        Dim result As EventArgs = Nothing
        Dim done As New ManualResetEvent(False)
        Dim finish = Sub(e As EventArgs)
                         result = e
                         done.Set()
                     End Sub
        AddHandler cc.Completed, Sub(s, e) finish(e)
        AddHandler cc.Failed, Sub(s, e) finish(e)
        Assert.True(cc.ExecStart(Nothing))
        Assert.True(done.WaitOne(30000))
        Return result
    End Function

    <Fact>
    Public Sub NoAnswerEndsInNonResponseAfterTheRetries()
        Dim e = CType(Run(New InfoRecord, CollectControl.Process.Information, information:=CollectControl.INF_CONNECTED), CollectControl.FailedEventArgs)
        Assert.Equal("No response from the unit", e.Message)
    End Sub

    ''' <summary>The test is the unit: each request gets the next crafted frames.</summary>
    Private Function Crafted(process As CollectControl.Process, ParamArray answers As Byte()()) As CollectControl.ErrorCodes
        Using port As New IO.Ports.SerialPort(Line.Dir & "/ttyUnit") With {.ReadTimeout = 5000}
            port.Open()
            Dim session = Tasks.Task.Run(Function() Run(New FailRecords, process))
            For Each a In answers
                Request(port)
                port.Write(a, 0, a.Length)
            Next
            Return CType(session.Result, CollectControl.FailedEventArgs).Code
        End Using
    End Function

    ''' <summary>Reads one request frame: command, length low/high, data, checksum.</summary>
    Private Shared Function Request(port As IO.Ports.SerialPort) As Byte()
        Dim f As New List(Of Byte)
        For i As Integer = 0 To 2 : f.Add(CByte(port.ReadByte())) : Next
        For i As Integer = 0 To f(1) : f.Add(CByte(port.ReadByte())) : Next
        Return f.ToArray()
    End Function

    ''' <summary>Writes one answer frame with its checksum.</summary>
    Private Shared Sub Answer(port As IO.Ports.SerialPort, cmd As Byte, ParamArray data As Byte())
        Dim f = {cmd, CByte(data.Length), CByte(0)}.Concat(data).ToList()
        f.Add(CByte(f.Skip(1).Sum(Function(b) CInt(b)) And &HFF))
        port.Write(f.ToArray(), 0, f.Count)
    End Sub

    ''' <summary>
    ''' The test is the unit for a whole LogAll: each node's request names that node and gets an
    ''' empty log, until the last node, whose transfer is cancelled: the stop request names it too.
    ''' </summary>
    <Fact>
    Public Sub CancelDuringTheLastNodeStopsThatNode()
        Dim cc As New CollectControl, nodes = {0, 5, 6, 7, 1, 2, 3, 4}
        Using port As New IO.Ports.SerialPort(Line.Dir & "/ttyUnit") With {.ReadTimeout = 5000}
            port.Open()
            Dim session = Tasks.Task.Run(Function() Run(New FailRecords, CollectControl.Process.LogAll, -1, cc:=cc))
            For n As Integer = 0 To nodes.Length - 1
                Request(port) : Answer(port, &HF0, 5)
                Dim req = Request(port)
                Assert.Equal(nodes(n), CInt(req(4)))
                Answer(port, req(0) Or &HF0, 0, 0, 0, nodes(n), 0, If(n < nodes.Length - 1, 0, 1))
                If n < nodes.Length - 1 Then Answer(port, req(0) Or &HF0, &HFF)
            Next
            Tasks.Task.Run(AddressOf cc.ExecStop)
            Assert.Equal(New Byte() {&H32, 3, 0, 1, 4, 0, 8}, Request(port))
            Answer(port, &HF2, &HFF)
            Assert.Equal(CollectControl.Process.Cancel, CType(session.Result, CollectControl.CompletedEventArgs).Code)
        End Using
    End Sub

    <Fact>
    Public Sub WrongChecksumFails()
        Assert.Equal(CollectControl.ErrorCodes.Checksum, Crafted(CollectControl.Process.LogAll, {&HF0, 1, 0, 5, 7}))
    End Sub

    <Fact>
    Public Sub WrongSequenceFails()
        Assert.Equal(CollectControl.ErrorCodes.Sequence, Crafted(CollectControl.Process.LogAll, {&HF0, 1, 0, 5, 6},
            {&HF1, 6, 0, 0, 0, 0, 0, 0, 1, 7, &HF1, 1, 0, 2, 3}))
    End Sub
End Class
