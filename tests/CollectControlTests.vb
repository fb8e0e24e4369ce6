''' <summary>
''' CollectControl's sessions, error paths and stop, run as DialogProgress runs them, with the test
''' as the unit (or the stand-in, or no unit) on a socat pair that each test starts and stops.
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
                UnitLine.Request(port)
                port.Write(a, 0, a.Length)
            Next
            Return CType(session.Result, CollectControl.FailedEventArgs).Code
        End Using
    End Function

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
                UnitLine.Request(port) : UnitLine.Answer(port, &HF0, 5)
                Dim req = UnitLine.Request(port)
                Assert.Equal(nodes(n), CInt(req(4)))
                UnitLine.Answer(port, req(0) Or &HF0, 0, 0, 0, nodes(n), 0, If(n < nodes.Length - 1, 0, 1))
                If n < nodes.Length - 1 Then UnitLine.Answer(port, req(0) Or &HF0, &HFF)
            Next
            Tasks.Task.Run(AddressOf cc.ExecStop)
            Assert.Equal(New Byte() {&H32, 3, 0, 1, 4, 0, 8}, UnitLine.Request(port))
            UnitLine.Answer(port, &HF2, &HFF)
            Assert.Equal(CollectControl.Process.Cancel, CType(session.Result, CollectControl.CompletedEventArgs).Code)
        End Using
    End Sub

    ''' <summary>A second LogAll on the same control asks each node once, as the first did.</summary>
    <Fact>
    Public Sub SecondLogAllReadsEachNodeOnce()
        Using unit As New UnitLine("-system 5", Act(5, 0, &HB4, 60, 0, 0), Rc(1, &HC1, 60, 0))
            Dim cc As New CollectControl
            For i As Integer = 1 To 2
                Dim recs As New FailRecords
                Assert.IsType(Of CollectControl.CompletedEventArgs)(Run(recs, CollectControl.Process.LogAll, -1, cc:=cc))
                Assert.Equal(2, recs.TotalCount(True))
            Next
        End Using
    End Sub

    ''' <summary>The line is lost after the system check: the retry cannot be written and the session fails.</summary>
    <Fact>
    Public Sub LostLineFails()
        Using port As New IO.Ports.SerialPort(Line.Dir & "/ttyUnit") With {.ReadTimeout = 5000}
            port.Open()
            Dim session = Tasks.Task.Run(Function() Run(New FailRecords, CollectControl.Process.LogAll, -1))
            UnitLine.Request(port)
            Line.Dispose() : Line = New UnitLine(Nothing)
            Assert.Equal(CollectControl.ErrorCodes.Failure, CType(session.Result, CollectControl.FailedEventArgs).Code)
        End Using
    End Sub

    ''' <summary>Keep-alives during a Returned run, which reads one node, move the progress on.</summary>
    <Fact>
    Public Sub KeepAliveInAReturnedRunReportsProgress()
        Using port As New IO.Ports.SerialPort(Line.Dir & "/ttyUnit") With {.ReadTimeout = 5000}
            port.Open()
            Dim cc As New CollectControl, progress As New List(Of Integer)
            AddHandler cc.Progress, Sub(s, e) progress.Add(e.Progress)
            Dim session = Tasks.Task.Run(Function() Run(New FailRecords, CollectControl.Process.Returned, 3, cc:=cc))
            UnitLine.Request(port) : UnitLine.Answer(port, &HF0, 5)
            UnitLine.Request(port) : UnitLine.Answer(port, &HFE, 0, 4) : UnitLine.Answer(port, &HFE, 2, 4)
            UnitLine.Answer(port, &HF2, 0, 0, 0, 3, 0, 0) : UnitLine.Answer(port, &HF2, &HFF)
            Assert.IsType(Of CollectControl.CompletedEventArgs)(session.Result)
            Assert.Equal({0, 50}, progress)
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
