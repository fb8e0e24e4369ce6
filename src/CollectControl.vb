' Runs a request and response exchange with a unit over a serial port on a background thread and
' reports the outcome through the Completed, Failed and Progress events. ExecStart opens the port,
' builds the node lists for log runs and starts WatchCommand. WatchCommand sends REQ_SYS, then the
' command chosen by ExecProcess, and waits on two events: one set by ExecStop to cancel and one
' set by the port's DataReceived handler. ParseCommand assembles received bytes into frames, and
' Sequence judges each complete frame, either sending the next request and returning a new wait
' time or raising a final event and returning 0 to end the thread. Frames in both directions are a
' command byte, a two-byte little-endian length, the data and a one-byte checksum over the length
' and data.
Imports System.ComponentModel
Imports System.Threading
Imports System.IO.Ports

''' <summary>
''' CollectControl Class
''' </summary>
Public Class CollectControl
    ''' <summary>
    ''' ExecStart sets this from its argument. When it is Nothing, or no marshalling is required,
    ''' each event is raised directly on the raising thread, which during a run is the watch thread.
    ''' </summary>
    Public Property SynchronizingObject As ISynchronizeInvoke
    Public Event SelSys(sender As Object, e As SelSysEventArgs)
    ''' <summary>
    ''' Posts SelSys with BeginInvoke when the synchronizing object says the caller is on another
    ''' thread. The post is asynchronous, so the handler may run after this method has returned.
    ''' </summary>
    Public Sub OnSelSys(ByVal e As SelSysEventArgs)
        ' The handler check skips posting when nobody is subscribed, because BeginInvoke needs a
        ' delegate; RaiseEvent with no handler does nothing.
        If SelSysEvent IsNot Nothing AndAlso SynchronizingObject IsNot Nothing AndAlso _
            SynchronizingObject.InvokeRequired Then
            SynchronizingObject.BeginInvoke(SelSysEvent, New Object() {Me, e})
            Return
        End If
        RaiseEvent SelSys(Me, e)
    End Sub
    ''' <summary>
    ''' Completed carries the process and Records, or Nothing after Clear or a stopped transfer.
    ''' Failed carries an ErrorCodes value. Progress carries a value against ProgressTotal.
    ''' </summary>
    Public Event Completed(sender As Object, e As CompletedEventArgs)
    Public Event Failed(sender As Object, e As FailedEventArgs)
    Public Event Progress(sender As Object, e As ProgressEventArgs)

    ''' <summary>
    ''' ExecProcess takes one of these values, and SendCommand builds its request from it. Log,
    ''' LogAll and Returned read sequenced record frames, while the others send one command and
    ''' finish on its single reply. Cancel is the Code of the Completed event after a stop.
    ''' </summary>
    Public Enum Process
        Log
        LogAll
        Returned
        Clear
        Setting
        Information
        Initialize
        Serial
        Cancel
        UserInit
        SetSystem
    End Enum
    ''' <summary>
    ''' Failed reasons: Invalid for a start byte of FC, FD or FF; Differ when a reply's command byte
    ''' or system code does not match; Sequence for a log frame out of order; Failure for exceptions
    ''' and write errors.
    ''' </summary>
    Public Enum ErrorCodes
        NonResponse
        Invalid
        Differ
        Checksum
        Sequence
        Stopped
        Failure
    End Enum

    ''' <summary>
    ''' Tells Sequence what happened. Request starts or restarts the exchange, Response handles one
    ''' complete frame in RecvBuff, and Cancel sends the stop request. None is SendCommand's default
    ''' for an ordinary request.
    ''' </summary>
    Private Enum Cause
        None
        Request
        Response
        Cancel
        Timeout
    End Enum
    Public Class SelSysEventArgs
        Inherits EventArgs
        Private _code As Process
        Private _res As ICommand
        Public ReadOnly Property Code As Process
            Get
                Return Me._code
            End Get
        End Property
        Public ReadOnly Property Results As ICommand
            Get
                Return Me._res
            End Get
        End Property
        Public Sub New(ByVal Code As Process, Optional ByVal Res As ICommand = Nothing)
            Me._code = Code
            Me._res = Res
        End Sub
    End Class
    ''' <summary>
    ''' Results is the Records object after commands whose replies are stored, and Nothing after
    ''' Clear or a cancel.
    ''' </summary>
    Public Class CompletedEventArgs
        Inherits EventArgs
        Private _code As Process
        Private _res As ICommand
        Public ReadOnly Property Code As Process
            Get
                Return Me._code
            End Get
        End Property
        Public ReadOnly Property Results As ICommand
            Get
                Return Me._res
            End Get
        End Property
        Public Sub New(ByVal Code As Process, Optional ByVal Res As ICommand = Nothing)
            Me._code = Code
            Me._res = Res
        End Sub
    End Class
    Public Class FailedEventArgs
        Inherits EventArgs
        Private _code As ErrorCodes
        Public ReadOnly Property Code As ErrorCodes
            Get
                Return Me._code
            End Get
        End Property
        ''' <summary>
        ''' Maps each code to fixed text. Failure, and any value not listed, falls to the generic
        ''' text.
        ''' </summary>
        Public ReadOnly Property Message As String
            Get
                Dim val As String = ""
                Select Case Me._code
                    Case ErrorCodes.NonResponse
                        val = "No response from the unit"
                    Case ErrorCodes.Invalid
                        val = "Invalid unit"
                    Case ErrorCodes.Differ
                        val = "The response from the unit is different"
                    Case ErrorCodes.Checksum
                        val = "Checksum is inconsistent"
                    Case ErrorCodes.Sequence
                        val = "SeqNo is inconsistent"
                    Case ErrorCodes.Stopped
                        val = "Communication has been canceled"
                    Case Else
                        val = "Communication error"
                End Select
                Return val
            End Get
        End Property
        Public Sub New(ByVal Code As ErrorCodes)
            Me._code = Code
        End Sub
    End Class
    Public Class ProgressEventArgs
        Inherits EventArgs
        Private _progress As Integer
        Private _total As Integer
        Public ReadOnly Property Progress As Integer
            Get
                Return Me._progress
            End Get
        End Property
        Public ReadOnly Property Total As Integer
            Get
                Return Me._total
            End Get
        End Property
        ''' <summary>
        ''' Total defaults to 0. Every report from this class passes ProgressTotal, which
        ''' WatchCommand sets to 100.
        ''' </summary>
        Public Sub New(ByVal value As Integer, Optional ByVal base As Integer = 0)
            Me._progress = value
            Me._total = base
        End Sub
    End Class

    ''' <summary>
    ''' Marshals like OnSelSys. With BeginInvoke the handler runs later, so the watch thread may
    ''' already have closed the port by then.
    ''' </summary>
    Private Sub OnCompleted(ByVal e As CompletedEventArgs)
        If CompletedEvent IsNot Nothing AndAlso SynchronizingObject IsNot Nothing AndAlso _
            SynchronizingObject.InvokeRequired = True Then
            SynchronizingObject.BeginInvoke(CompletedEvent, New Object() {Me, e})
            Return
        End If
        RaiseEvent Completed(Me, e)
    End Sub
    Private Sub OnFailed(ByVal e As FailedEventArgs)
        If FailedEvent IsNot Nothing AndAlso SynchronizingObject IsNot Nothing AndAlso _
            SynchronizingObject.InvokeRequired Then
            SynchronizingObject.BeginInvoke(FailedEvent, New Object() {Me, e})
            Return
        End If
        RaiseEvent Failed(Me, e)
    End Sub
    Private Sub OnProgress(ByVal e As ProgressEventArgs)
        If ProgressEvent IsNot Nothing AndAlso SynchronizingObject IsNot Nothing AndAlso _
            SynchronizingObject.InvokeRequired Then
            SynchronizingObject.BeginInvoke(ProgressEvent, New Object() {Me, e})
            Return
        End If
        RaiseEvent Progress(Me, e)
    End Sub

    Private _Records As ICommand
    ''' <summary>
    ''' Set this before ExecStart for the commands that use it. The REQ_SYS reply reads IsNew and
    ''' SystemCode, stored replies are appended with Add, and Setting and Serial take their outgoing
    ''' data from CommandData.
    ''' </summary>
    Public Property Records As ICommand
        Get
            Return Me._Records
        End Get
        Set(value As ICommand)
            Me._Records = value
        End Set
    End Property

    Private _ExecProcess As Process
    ''' <summary>
    ''' ExecStart uses this to choose the node lists and SendCommand uses it to build the request.
    ''' It is also reported back in CompletedEventArgs.
    ''' </summary>
    Public Property ExecProcess As Process
        Get
            Return Me._ExecProcess
        End Get
        Set(value As Process)
            Me._ExecProcess = value
        End Set
    End Property
    Private _ExecCH As Integer
    ''' <summary>
    ''' For Log it picks the channel, as described in ExecStart. For Returned it is sent as the node
    ''' byte. A negative value lets Sequence move on to further nodes after each finished transfer.
    ''' </summary>
    Public Property ExecCH As Integer
        Get
            Return Me._ExecCH
        End Get
        Set(value As Integer)
            Me._ExecCH = value
        End Set
    End Property
    Private _ExecInformation As Integer
    ''' <summary>
    ''' Used only for Process.Information. It is the selector byte of REQ_INF, and when it equals
    ''' INF_DIPSW it can switch the request to REQ_SETINF.
    ''' </summary>
    Public Property ExecInformation As Integer
        Get
            Return Me._ExecInformation
        End Get
        Set(value As Integer)
            Me._ExecInformation = value
        End Set
    End Property
    ''' <summary>
    ''' Values for ExecInformation, sent as the single data byte of REQ_INF.
    ''' </summary>
    Public Const INF_TIME As Integer = 1
    Public Const INF_DIPSW As Integer = 2
    Public Const INF_SERIAL As Integer = 3
    Public Const INF_CONNECTED As Integer = 5

    ''' <summary>
    ''' Connection and Command transmission.
    ''' </summary>
    Public Function ExecStart(ByVal SyncObj As Object) As Boolean
        ' Both events are recreated on each start, so a stop or data signal left from an earlier
        ' run cannot wake the new thread. They exist before Open, so ExecStop can still call Set
        ' after a failed start.
        Me.KillExec = New AutoResetEvent(False)
        Me.RecvExec = New AutoResetEvent(False)
        ' Returns False without starting a thread when no port is configured, the port fails to
        ' open, or an existing port is not open.
        If Me.Open = False Then
            Return False
        End If
        ' CType throws if SyncObj does not implement ISynchronizeInvoke. Nothing stays Nothing,
        ' and events are then raised on the watch thread.
        Me.SynchronizingObject = CType(SyncObj, ISynchronizeInvoke)

        'ExecNodes setting.
        Me.NodeCount = 0
        Me._ExecIndex = 0
        Me._ExecIndexCU = 0
        Me._ExecNodesCH.Clear()
        Me._ExecNodesCU.Clear()
        If Me.ExecProcess = Process.LogAll Then
            'Set LogAll nodes.
            For Each p In ModuleCommon.AppInfo.NodeTypes
                ' Item1 decides the list and Item3 is the node number later sent as one byte.
                ' Nodes are taken in the enumeration order of NodeTypes.
                If p.Value.Item1 = "RC" Then Me._ExecNodesCH.Add(p.Value.Item3)
            Next
            For Each p In ModuleCommon.AppInfo.NodeTypes
                If p.Value.Item1 = "ACT" Then Me._ExecNodesCU.Add(p.Value.Item3)
            Next
            Me.NodeCount = Me._ExecNodesCH.Count + Me._ExecNodesCU.Count
        ElseIf Me.ExecProcess = Process.Log Then
            'Set Log nodes.
            Dim CHid As String
            ' ExecCH 0, 5, 6 and 7 select an ACT channel, 1 to 4 select an RC channel and a
            ' negative value every RC node, as LogAll. For one channel only the first matching
            ' node is taken. Any other value leaves NodeCount at 0.
            If {0, 5, 6, 7}.Contains(Me.ExecCH) Then 'ACT
                Select Case Me.ExecCH
                    Case 0 : CHid = "PORT"
                    Case 5 : CHid = "STBD"
                    Case 6 : CHid = "CP"
                    Case Else : CHid = "CS"
                End Select
                For Each p In ModuleCommon.AppInfo.NodeTypes
                    ' Takes the first ACT node whose Item2 equals the channel name chosen above.
                    If p.Value.Item1 = "ACT" And p.Value.Item2 = CHid Then
                        Me._ExecNodesCU.Add(p.Value.Item3)
                        Exit For
                    End If
                Next
                Me.NodeCount = Me._ExecNodesCU.Count
            ElseIf Me.ExecCH < 0 Or {1, 2, 3, 4}.Contains(Me.ExecCH) Then 'RC
                ' A negative ExecCH also lands in Case Else, but the Item2 test below is bypassed
                ' for it, so CHid does not matter then.
                Select Case Me.ExecCH
                    Case 1 : CHid = "CH1"
                    Case 2 : CHid = "CH2"
                    Case 3 : CHid = "CH3"
                    Case Else : CHid = "CH4"
                End Select
                For Each p In ModuleCommon.AppInfo.NodeTypes
                    If p.Value.Item1 = "RC" And (p.Value.Item2 = CHid Or Me.ExecCH < 0) Then
                        Me._ExecNodesCH.Add(p.Value.Item3)
                        If Me.ExecCH >= 0 Then Exit For
                    End If
                Next
                Me.NodeCount = Me._ExecNodesCH.Count
            End If
        End If
        ' The thread runs until Sequence ends the exchange, the retries run out or an exception
        ' occurs. Its Finally block closes the port.
        Me.WatchThread = New Thread(AddressOf WatchCommand)
        Me.WatchThread.Start()
        Return True
    End Function
    ''' <summary>
    ''' Stop Watching and Close Serial Port
    ''' </summary>
    Public Sub ExecStop()
        ' Wakes WatchCommand, which sends the stop request. Join then blocks the caller until the
        ' watch thread ends, which takes the unit's end frame or the timeouts.
        Me.KillExec.Set()
        If IsNothing(Me.WatchThread) = False Then
            Me.WatchThread.Join()
        End If
        ' The thread's Finally normally has closed the port already, and Close ignores a port that
        ' is not open.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Open Serial Port
    ''' </summary>
    ''' <returns>True:Success/False:Failed</returns>
    Private Function Open() As Boolean
        ' There are three outcomes: a new port is built and opened, an existing open port is
        ' reused, or the result is False.
        Dim ret As Boolean = False
        If IsNothing(Me.Comm) And String.IsNullOrEmpty(ModuleCommon.AppInfo.PortNumber) = False Then
            ' Resets frame assembly so leftover bytes cannot be read as the middle of a frame.
            Me.ClearCommand()
            Me.Comm = New SerialPort
            Me.Comm.PortName = ModuleCommon.AppInfo.PortNumber
            Me.Comm.BaudRate = ModuleCommon.AppInfo.Bps
            Me.Comm.DataBits = 8
            Me.Comm.Parity = Parity.None
            Me.Comm.StopBits = StopBits.One
            Me.Comm.Handshake = Handshake.None
            Me.Comm.RtsEnable = False
            ' The handler is attached before Open, so data arriving right after opening still
            ' signals the watch thread.
            AddHandler Me.Comm.DataReceived, AddressOf Me.DataReceived
            Try
                Me.Comm.Open()
                ret = True
            Catch ex As Exception
                ModuleCommon.LogEntry(Level.ERR, ex.Message, "CollectControl.Open")
                ' Disposing and clearing Comm lets the next Open build a fresh port.
                Me.Comm.Dispose()
                Me.Comm = Nothing
            End Try
        ElseIf IsNothing(Me.Comm) = False AndAlso Me.Comm.IsOpen = True Then
            ret = True
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Close Serial Port
    ''' </summary>
    Private Sub Close()
        ' Only an open port is closed and released.
        If IsNothing(Me.Comm) = False AndAlso Me.Comm.IsOpen = True Then
            Me.Comm.Close()
            Me.Comm.Dispose()
            Me.Comm = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Serial Communication Watching
    ''' </summary>
    Public Sub WatchCommand()
        ' TO_START is only the starting value; Sequence's return replaces Timeout before the first
        ' wait.
        Const TO_START As Integer = 3000
        ' The three retries are shared by the whole run and a reply does not restore them, so the
        ' fourth timeout of a run ends it with NonResponse.
        Dim RetryCount As Integer = 3
        ' The order matters: when both events are signalled, WaitAny reports the lowest index, so
        ' a stop is handled before pending data.
        Dim [handles](1) As WaitHandle
        [handles](0) = Me.KillExec : [handles](1) = Me.RecvExec

        Dim Result As Integer
        Dim Timeout As Integer = TO_START
        ' SystemFlag False makes the first SendCommand send REQ_SYS. ProgressTotal 100 puts all
        ' progress on a 0 to 100 scale.
        Me.CancelMode = 0
        Me.SystemFlag = False
        Me.ProgressTotal = 100
        Me.ProgressNo = 0

        Try
            '--- Communication begins.
            Timeout = Me.Sequence(Cause.Request)
            ' 0 here means the first write failed and SendCommand has raised Failed. Exit Sub
            ' still runs the Finally block.
            If Timeout = 0 Then Exit Sub
            While True
                ' Result is 0 for KillExec, 1 for RecvExec or WaitHandle.WaitTimeout when Timeout
                ' milliseconds pass.
                Result = WaitHandle.WaitAny([handles], Timeout)
                If Result = 0 Then '--- KillExec Event
                    ' For Clear, Sequence sends nothing and returns 3000, so the loop keeps
                    ' waiting for the clear reply.
                    Timeout = Me.Sequence(Cause.Cancel)
                    If Timeout = 0 Then Exit While
                ElseIf Result = 1 Then '--- RecvData Event
                    ' One wake can carry several frames or part of one. Only the first call reads
                    ' the port, and later calls parse the rest of the same bytes until
                    ' ParseCommand returns 0.
                    Dim FirstFlag As Boolean = True
                    Dim Ret As Integer = -1
                    While Ret <> 0
                        Ret = Me.ParseCommand(FirstFlag)
                        ' ParseCommand has already raised Failed for this case.
                        If Ret < 0 Then Exit Sub
                        If Ret > 0 Then
                            ' Sequence must run while RecvBuff still holds the completed frame;
                            ' the next ParseCommand call may overwrite it.
                            Timeout = Me.Sequence(Cause.Response)
                            If Timeout = 0 Then Exit Sub
                        End If
                        FirstFlag = False
                    End While
                Else '--- Timeout
                    ' Clearing SystemFlag makes the retry start again with REQ_SYS.
                    ' Sequence(Request) also resets SeqNo and SeqTotal, so the next accepted log
                    ' frame must be a header with sequence number 0.
                    If RetryCount > 0 Then
                        RetryCount -= 1
                        Me.SystemFlag = False
                        Timeout = Me.Sequence(Cause.Request)
                        If Timeout = 0 Then Exit While
                    Else
                        '--- Communication Failed.
                        Me.OnFailed(New FailedEventArgs(ErrorCodes.NonResponse))
                        Exit While
                    End If
                End If
            End While
        Catch ex As Exception
            ' Covers exceptions not caught lower down, such as building a request in SendCommand
            ' or judging a frame in Sequence. Any of them ends the run with Failure.
            ModuleCommon.LogEntry(Level.ERR, ex.Message, "CollectControl.WatchCommand")
            Me.OnFailed(New FailedEventArgs(ErrorCodes.Failure))
        Finally
            ' Runs on every exit, including the Exit Sub paths inside the loop.
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' RecvData Events.
    ''' </summary>
    Private Sub DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)
        ' Runs on a SerialPort worker thread and only signals; all reading happens on the watch
        ' thread. Several arrivals before the wait collapse into one signal of the AutoResetEvent,
        ' which is why ParseCommand reads everything waiting.
        Me.RecvExec.Set() '--- RecvData Event
    End Sub
    ''' <summary>
    ''' Parse Commands.
    ''' </summary>
    ''' <param name="FirstFlag">Call from DataReceived Events.</param>
    ''' <returns>1:COMPLETED/0:UNCOMPLETED/-1:FAILED</returns>
    Public Function ParseCommand(ByVal FirstFlag As Boolean) As Integer
        Dim b As Byte
        Dim RecvDump As String = ""
        Try
            ' The first call takes at most 4096 bytes, which fits the 4097-byte TempBuff. Any
            ' excess stays in the port's buffer for a later signalled read. Calls with FirstFlag
            ' False continue from TempIndex.
            If FirstFlag = True Then
                Me.TempLength = Math.Min(Me.Comm.BytesToRead, 4096)
                ' The event can fire after its bytes were already read on an earlier wake; nothing
                ' is pending then.
                If Me.TempLength = 0 Then Return 0
                ModuleCommon.LogEntry(Level.DBG, Me.TempLength.ToString, "CollectControl.ParseCommand")
                Me.Comm.Read(Me.TempBuff, 0, Me.TempLength)
                Me.TempIndex = 0
                For shIndex As Integer = 0 To Me.TempLength - 1
                    RecvDump &= Me.TempBuff(shIndex).ToString("X2")
                Next
                ModuleCommon.LogEntry(Level.DBG, "RecvData:" & RecvDump, "")
            End If

            For shIndex As Integer = Me.TempIndex To Me.TempLength - 1
                b = Me.TempBuff(shIndex)
                ' TempIndex moves before any return, so the call after a completed frame resumes
                ' at the following byte.
                Me.TempIndex = shIndex + 1

                If Me.StartFlag = False Then
                    ' Outside a frame, any byte whose high nibble is not F is dropped, so noise
                    ' between frames is skipped.
                    If (b And &HF0) <> &HF0 Then
                        '--- Not ResponseCode.
                    ElseIf (b >= &HF0 And b <= &HFB) Or (b = &HFE) Then
                        '--- StartCode.
                        Me.StartFlag = True
                        Me.RecvBuff(0) = b
                        Me.RecvLength = 1
                    Else
                        '--- Invalid.
                        Me.OnFailed(New FailedEventArgs(ErrorCodes.Invalid))
                        Return -1
                    End If

                Else
                    '--- Setting.
                    Me.RecvBuff(Me.RecvLength) = b : Me.RecvLength += 1
                    ' The count after storing tells which byte this was: 2 is the low length byte
                    ' and 3 the high one. Example: 05 00 gives CommandLength 5, and 00 01 gives
                    ' 256.
                    Select Case Me.RecvLength
                        Case 2
                            Me.CommandLength = b
                        Case 3
                            Me.CommandLength += CInt(b) << BYTE_SHIFT
                        Case Else
                            ' A frame is complete when it holds the command byte, two length
                            ' bytes, CommandLength data bytes and the checksum; for CommandLength
                            ' 5 that is 9 bytes. ClearCommand clears only StartFlag, so RecvBuff
                            ' and CommandLength keep the frame for Sequence.
                            If Me.RecvLength >= (DATA_OFFSET + Me.CommandLength + SUM_SIZE) Then
                                '--- Completed.
                                'Clear.
                                Me.ClearCommand()
                                Return 1
                            End If
                    End Select
                End If
            Next
        Catch ex As Exception
            ' Any exception here, including a declared length that runs past RecvBuff's 4097
            ' bytes, reports Failure and drops the partial frame.
            ModuleCommon.LogEntry(Level.ERR, ex.Message, "CollectControl.ParseCommand")
            Me.OnFailed(New FailedEventArgs(ErrorCodes.Failure))
            Me.ClearCommand() : Return -1
        End Try
        ' All buffered bytes are used. A partial frame keeps StartFlag, RecvLength and RecvBuff
        ' and continues on the next wake.
        Return 0
    End Function
    ''' <summary>
    ''' SeqNo is the next expected log sequence number, with 0 meaning the header frame. SeqTotal is
    ''' the number of data frames that header announced.
    ''' </summary>
    Private SeqNo As Integer
    Private SeqTotal As Integer
    ''' <summary>
    ''' ExecSequence.
    ''' </summary>
    ''' <param name="Code">Request/Response/Cancel</param>
    ''' <returns>>0:Wait and ReSend/0:Completed or Error</returns>
    Private Function Sequence(ByVal Code As Cause) As Long
        ' For Response, the branch follows RequestCode, the last request sent, and each branch
        ' checks that the reply's command byte matches it.
        Select Case Code
            Case Cause.Request
                Me.SeqNo = 0 : Me.SeqTotal = 0
                Return Me.SendCommand()

            Case Cause.Response
                ModuleCommon.LogEntry(Level.DBG, $"{Me.RecvBuff(0):X2}:{Me.RecvBuff(3):X2}", "CollectControl.Sequence")
                Select Case Me.RequestCode
                    Case REQ_SYS
                        ' The reply to REQ_SYS must start with F0.
                        If Me.RecvBuff(0) <> RES_SYS Then
                            '--- Response is different.
                            Me.OnFailed(New FailedEventArgs(ErrorCodes.Differ)) : Return 0
                        End If
                        Dim hsum As Integer = 0
                        ' The checksum is the low byte of the sum of the two length bytes and
                        ' the data, without the command byte. Example: 01 00 05 sums to 6, so
                        ' the checksum byte must be 06.
                        For idx As Integer = 1 To LEN_SIZE + Me.CommandLength
                            hsum += Me.RecvBuff(idx)
                        Next
                        ' GetBytes(hsum)(0) is the low byte on a little-endian host, the same
                        ' value SendCommand gets with And &HFF.
                        If System.BitConverter.GetBytes(hsum)(0) = Me.RecvBuff(DATA_OFFSET + Me.CommandLength) Then
                            ' Data byte 0 is the system code, which must be a key of Systems. A
                            ' new record stores it in Records and in ModuleCommon.SysCode, which
                            ' SendCommand reads for Setting, Information and UserInit. A record
                            ' that is not new must carry the same code.
                            If ModuleCommon.AppInfo.Systems.ContainsKey(Me.RecvBuff(DATA_OFFSET)) = True Then
                                If Me.Records.IsNew = True Then
                                    Me.Records.SystemCode = Me.RecvBuff(DATA_OFFSET)
                                    ModuleCommon.SysCode = Me.RecvBuff(DATA_OFFSET)
                                Else
                                    If Me.Records.SystemCode <> Me.RecvBuff(DATA_OFFSET) Then
                                        '--- Response is different.
                                        Me.OnFailed(New FailedEventArgs(ErrorCodes.Differ)) : Return 0
                                    End If
                                End If
                            Else
                                '--- Response is different.
                                Me.OnFailed(New FailedEventArgs(ErrorCodes.Differ)) : Return 0
                            End If
                            ' SystemFlag is already True, so this sends the request for
                            ' ExecProcess, or for the current node.
                            Return Me.SendCommand()
                        Else
                            '--- Checksum is different.
                            Me.OnFailed(New FailedEventArgs(ErrorCodes.Checksum)) : Return 0
                        End If

                    Case REQ_LOG, REQ_RET
                        ' The expected reply is the request with its high nibble set: 31 gives F1
                        ' and 32 gives F2.
                        If Me.RecvBuff(0) <> (RequestCode Or &HF0) Then
                            ' A keep-alive skips the checksum and sequence checks and only
                            ' restarts the 3000 ms wait.
                            If Me.RecvBuff(0) = RES_KEP Then
                                If Me.RecvBuff(DATA_OFFSET) = 0 Then '--- CH
                                    ' A keep-alive whose data byte 0 is 0 sets the progress
                                    ' step for the current node from data byte 1. Example: 100
                                    ' / 4 nodes = 25 per node, and with data byte 1 = 5 the
                                    ' step is 5. A later keep-alive with data byte 0 = 3 then
                                    ' reports ProgressNo + 15. A Returned run reads one node
                                    ' and leaves NodeCount at 0, which counts as 1 here.
                                    Me.SeqRate = CType((Me.ProgressTotal / Math.Max(Me.NodeCount, 1)), Single) / Me.RecvBuff(DATA_OFFSET + 1)
                                End If
                                Me.OnProgress(New ProgressEventArgs(Me.ProgressNo + (Me.RecvBuff(DATA_OFFSET) * Me.SeqRate), Me.ProgressTotal))
                                Return 3000
                            Else
                                '--- Response(ID) is different.
                                Me.OnFailed(New FailedEventArgs(ErrorCodes.Differ)) : Return 0
                            End If
                        End If
                        Dim hsum As Integer = 0
                        For idx As Integer = 1 To LEN_SIZE + Me.CommandLength
                            hsum += Me.RecvBuff(idx)
                        Next
                        If System.BitConverter.GetBytes(hsum)(0) <> Me.RecvBuff(DATA_OFFSET + Me.CommandLength) Then
                            Me.OnFailed(New FailedEventArgs(ErrorCodes.Checksum)) : Return 0
                        End If

                        '--- SeqNo/SeqTotal check.
                        Select Case Me.RecvBuff(3)
                            Case 0
                                If Me.SeqNo <> 0 Then
                                    '--- Invalid SeqNo.
                                    Me.OnFailed(New FailedEventArgs(ErrorCodes.Sequence)) : Return 0
                                End If
                                ' SeqTotal comes from data bytes 4 and 5, high byte first, unlike
                                ' the length field. Example: 00 0A gives 10 data frames.
                                Me.SeqTotal = (CInt(Me.RecvBuff(7)) << BYTE_SHIFT) + Me.RecvBuff(8)
                                If Me.RequestCode = REQ_LOG Then
                                    Me.OnProgress(New ProgressEventArgs(Me.ProgressNo, Me.ProgressTotal))
                                End If
                                ' The header frame is checked but not stored in Records.
                                Me.SeqNo += 1
                            Case &HFF
                                ' The end marker is accepted only after every announced frame has
                                ' arrived. Example: SeqTotal 2 and header, 1, 2 received leaves
                                ' SeqNo 3, and 3 > 2 completes.
                                If Me.SeqNo <= Me.SeqTotal Then
                                    ' An early end marker counts as success only after a stop was
                                    ' sent. It is then reported as Completed with Process.Cancel
                                    ' and no results.
                                    If Me.CancelMode > 0 Then
                                        '--- Canceled.
                                        Me.OnCompleted(New CompletedEventArgs(Process.Cancel, Nothing)) : Return 0
                                    Else
                                        '--- Invalid SeqNo.
                                        Me.OnFailed(New FailedEventArgs(ErrorCodes.Sequence)) : Return 0
                                    End If
                                Else
                                    '--- SeqCompleted.
                                    If Me.ExecCH < 0 Then
                                        '--- ExecCH -1/-2 Node Continued.
                                        If Me._ExecNodesCU.Count > Me._ExecIndexCU Then Me._ExecIndexCU += 1 Else Me._ExecIndex += 1
                                        If Me._ExecNodesCU.Count > Me._ExecIndexCU Then
                                            ' Progress is the share of nodes whose transfer has
                                            ' ended. Example: NodeCount 6 with 2 nodes read gives
                                            ' 100 / 6 * 2 = 33.3, stored as 33.
                                            Me.ProgressNo = CType((Me.ProgressTotal / Me.NodeCount) * (Me._ExecIndex + Me._ExecIndexCU), Integer)
                                            ' Clearing SystemFlag makes SendCommand send REQ_SYS
                                            ' first. Its reply then sends the request for the next
                                            ' node, and SeqNo and SeqTotal start over for that
                                            ' transfer.
                                            Me.OnProgress(New ProgressEventArgs(Me.ProgressNo, Me.ProgressTotal)) : Me.SystemFlag = False
                                            Me.SeqNo = 0 : Me.SeqTotal = 0
                                            Return Me.SendCommand()
                                        ElseIf Me._ExecNodesCH.Count > Me._ExecIndex Then
                                            ' The same share-of-nodes formula as above, for the
                                            ' move to the next CH node.
                                            Me.ProgressNo = CType((Me.ProgressTotal / Me.NodeCount) * (Me._ExecIndex + Me._ExecIndexCU), Integer)
                                            Me.OnProgress(New ProgressEventArgs(Me.ProgressNo, Me.ProgressTotal)) : Me.SystemFlag = False
                                            Me.SeqNo = 0 : Me.SeqTotal = 0
                                            Return Me.SendCommand()
                                        End If
                                    End If
                                    '--- Completed.
                                    Me.OnCompleted(New CompletedEventArgs(Me.ExecProcess, Me.Records)) : Return 0
                                End If
                            Case Else
                                ' Data frames must arrive with numbers 1, 2, 3 and so on; a gap or
                                ' a repeat fails the run.
                                If Me.RecvBuff(3) <> Me.SeqNo Then
                                    '--- SeqNo Different.
                                    Me.OnFailed(New FailedEventArgs(ErrorCodes.Sequence)) : Return 0
                                End If
                                ' Appends the whole frame, including command byte, length and
                                ' checksum, to Records.
                                Me.Records.Add(Me.RecvBuff, DATA_OFFSET + Me.CommandLength + SUM_SIZE)
                                If Me.ExecProcess = Process.Log And Me.RequestCode = REQ_LOG Then
                                    ' Only in Log with REQ_LOG, each data frame moves progress one
                                    ' step past ProgressNo.
                                    Me.OnProgress(New ProgressEventArgs((Me.ProgressNo + Me.SeqNo), Me.ProgressTotal))
                                End If
                                Me.SeqNo += 1
                        End Select

                    Case REQ_INI
                        If Me.RecvBuff(0) = RES_INI Then
                            Dim hsum As Integer = 0
                            For idx As Integer = 1 To LEN_SIZE + Me.CommandLength
                                hsum += Me.RecvBuff(idx)
                            Next
                            If System.BitConverter.GetBytes(hsum)(0) = Me.RecvBuff(DATA_OFFSET + Me.CommandLength) Then
                                Me.Records.Add(Me.RecvBuff, DATA_OFFSET + Me.CommandLength + SUM_SIZE)
                                Me.OnCompleted(New CompletedEventArgs(Me.ExecProcess, Me.Records)) : Return 0
                            Else
                                '--- Checksum is different.
                                Me.OnFailed(New FailedEventArgs(ErrorCodes.Checksum)) : Return 0
                            End If
                        Else
                            '--- Response is different.
                            Me.OnFailed(New FailedEventArgs(ErrorCodes.Differ)) : Return 0
                        End If

                    Case REQ_CLR
                        If Me.RecvBuff(0) = RES_CLR Then
                            Dim hsum As Integer = 0
                            For idx As Integer = 1 To LEN_SIZE + Me.CommandLength
                                hsum += Me.RecvBuff(idx)
                            Next
                            If System.BitConverter.GetBytes(hsum)(0) = Me.RecvBuff(DATA_OFFSET + Me.CommandLength) Then
                                Me.OnCompleted(New CompletedEventArgs(Me.ExecProcess, Nothing)) : Return 0
                            Else
                                '--- Checksum is different.
                                Me.OnFailed(New FailedEventArgs(ErrorCodes.Checksum)) : Return 0
                            End If
                        Else
                            '--- Response is different.
                            Me.OnFailed(New FailedEventArgs(ErrorCodes.Differ)) : Return 0
                        End If

                    Case REQ_SET
                        If Me.RecvBuff(0) = RES_SET Then
                            Dim hsum As Integer = 0
                            For idx As Integer = 1 To LEN_SIZE + Me.CommandLength
                                hsum += Me.RecvBuff(idx)
                            Next
                            If System.BitConverter.GetBytes(hsum)(0) = Me.RecvBuff(DATA_OFFSET + Me.CommandLength) Then
                                Me.Records.Add(Me.RecvBuff, DATA_OFFSET + Me.CommandLength + SUM_SIZE)
                                Me.OnCompleted(New CompletedEventArgs(Me.ExecProcess, Me.Records)) : Return 0
                            Else
                                '--- Checksum is different.
                                Me.OnFailed(New FailedEventArgs(ErrorCodes.Checksum)) : Return 0
                            End If
                        Else
                            '--- Response is different.
                            Me.OnFailed(New FailedEventArgs(ErrorCodes.Differ)) : Return 0
                        End If

                    Case REQ_INF
                        If Me.RecvBuff(0) = RES_INF Then
                            Dim hsum As Integer = 0
                            For idx As Integer = 1 To LEN_SIZE + Me.CommandLength
                                hsum += Me.RecvBuff(idx)
                            Next
                            If System.BitConverter.GetBytes(hsum)(0) = Me.RecvBuff(DATA_OFFSET + Me.CommandLength) Then
                                Me.Records.Add(Me.RecvBuff, DATA_OFFSET + Me.CommandLength + SUM_SIZE)
                                Me.OnCompleted(New CompletedEventArgs(Me.ExecProcess, Me.Records)) : Return 0
                            Else
                                '--- Checksum is different.
                                Me.OnFailed(New FailedEventArgs(ErrorCodes.Checksum)) : Return 0
                            End If
                        Else
                            '--- Response is different.
                            Me.OnFailed(New FailedEventArgs(ErrorCodes.Differ)) : Return 0
                        End If

                    Case REQ_SER
                        If Me.RecvBuff(0) = RES_SER Then
                            Dim hsum As Integer = 0
                            For idx As Integer = 1 To LEN_SIZE + Me.CommandLength
                                hsum += Me.RecvBuff(idx)
                            Next
                            If System.BitConverter.GetBytes(hsum)(0) = Me.RecvBuff(DATA_OFFSET + Me.CommandLength) Then
                                Me.Records.Add(Me.RecvBuff, DATA_OFFSET + Me.CommandLength + SUM_SIZE)
                                Me.OnCompleted(New CompletedEventArgs(Me.ExecProcess, Me.Records)) : Return 0
                            Else
                                '--- Checksum is different.
                                Me.OnFailed(New FailedEventArgs(ErrorCodes.Checksum)) : Return 0
                            End If
                        Else
                            '--- Response is different.
                            Me.OnFailed(New FailedEventArgs(ErrorCodes.Differ)) : Return 0
                        End If

                    Case REQ_SETVAR
                        If Me.RecvBuff(0) = RES_SETVAR Then
                            Dim hsum As Integer = 0
                            For idx As Integer = 1 To LEN_SIZE + Me.CommandLength
                                hsum += Me.RecvBuff(idx)
                            Next
                            If System.BitConverter.GetBytes(hsum)(0) = Me.RecvBuff(DATA_OFFSET + Me.CommandLength) Then
                                Me.Records.Add(Me.RecvBuff, DATA_OFFSET + Me.CommandLength + SUM_SIZE)
                                Me.OnCompleted(New CompletedEventArgs(Me.ExecProcess, Me.Records)) : Return 0
                            Else
                                '--- Checksum is different.
                                Me.OnFailed(New FailedEventArgs(ErrorCodes.Checksum)) : Return 0
                            End If
                        Else
                            '--- Response is different.
                            Me.OnFailed(New FailedEventArgs(ErrorCodes.Differ)) : Return 0
                        End If

                    Case REQ_SETINF
                        If Me.RecvBuff(0) = RES_SETINF Then
                            Dim hsum As Integer = 0
                            For idx As Integer = 1 To LEN_SIZE + Me.CommandLength
                                hsum += Me.RecvBuff(idx)
                            Next
                            If System.BitConverter.GetBytes(hsum)(0) = Me.RecvBuff(DATA_OFFSET + Me.CommandLength) Then
                                Me.Records.Add(Me.RecvBuff, DATA_OFFSET + Me.CommandLength + SUM_SIZE)
                                Me.OnCompleted(New CompletedEventArgs(Me.ExecProcess, Me.Records)) : Return 0
                            Else
                                '--- Checksum is different.
                                Me.OnFailed(New FailedEventArgs(ErrorCodes.Checksum)) : Return 0
                            End If
                        Else
                            '--- Response is different.
                            Me.OnFailed(New FailedEventArgs(ErrorCodes.Differ)) : Return 0
                        End If

                    Case REQ_USERINI
                        If Me.RecvBuff(0) = RES_USERINI Then
                            Dim hsum As Integer = 0
                            For idx As Integer = 1 To LEN_SIZE + Me.CommandLength
                                hsum += Me.RecvBuff(idx)
                            Next
                            If System.BitConverter.GetBytes(hsum)(0) = Me.RecvBuff(DATA_OFFSET + Me.CommandLength) Then
                                Me.Records.Add(Me.RecvBuff, DATA_OFFSET + Me.CommandLength + SUM_SIZE)
                                Me.OnCompleted(New CompletedEventArgs(Me.ExecProcess, Me.Records)) : Return 0
                            Else
                                '--- Checksum is different.
                                Me.OnFailed(New FailedEventArgs(ErrorCodes.Checksum)) : Return 0
                            End If
                        Else
                            '--- Response is different.
                            Me.OnFailed(New FailedEventArgs(ErrorCodes.Differ)) : Return 0
                        End If

                    Case REQ_SYSSET
                        If Me.RecvBuff(0) = RES_SYSSET Then
                            Dim hsum As Integer = 0
                            For idx As Integer = 1 To LEN_SIZE + Me.CommandLength
                                hsum += Me.RecvBuff(idx)
                            Next
                            If System.BitConverter.GetBytes(hsum)(0) = Me.RecvBuff(DATA_OFFSET + Me.CommandLength) Then
                                Me.Records.Add(Me.RecvBuff, DATA_OFFSET + Me.CommandLength + SUM_SIZE)
                                Me.OnCompleted(New CompletedEventArgs(Me.ExecProcess, Me.Records)) : Return 0
                            Else
                                '--- Checksum is different.
                                Me.OnFailed(New FailedEventArgs(ErrorCodes.Checksum)) : Return 0
                            End If
                        Else
                            '--- Response is different.
                            Me.OnFailed(New FailedEventArgs(ErrorCodes.Differ)) : Return 0
                        End If
                End Select

            Case Cause.Cancel
                If Me.ExecProcess <> Process.Clear Then
                    ' CancelMode tells the end marker handler that an early end is a stop and not
                    ' a sequence error.
                    Me.CancelMode = 1
                    Return Me.SendCommand(Cause.Cancel)
                End If
        End Select

        ' Returned after an accepted header or data frame, to wait for the next frame. It is also
        ' returned for a cancel during Clear and for any RequestCode with no case.
        Return 3000
    End Function
    ''' <summary>
    ''' SystemFlag becomes True once REQ_SYS is sent for the current attempt or node. StartFlag is
    ''' True while a frame is being assembled.
    ''' </summary>
    Private SystemFlag As Boolean
    Private StartFlag As Boolean
    ''' <summary>
    ''' ProgressNo is the progress of finished nodes on the ProgressTotal scale. SeqRate is the
    ''' progress step per keep-alive unit.
    ''' </summary>
    Private ProgressNo As Integer
    Private ProgressTotal As Integer
    Private SeqRate As Single
    Private NodeCount As Integer
    ''' <summary>
    ''' CommandLength is the declared data byte count of the frame being assembled, or of the last
    ''' completed one.
    ''' </summary>
    Private CommandLength As Integer
    ''' <summary>
    ''' CancelMode is 0 during a normal run and 1 once a stop has been sent.
    ''' </summary>
    Private CancelMode As Integer

    ''' <summary>
    ''' Node numbers for the run, read with _ExecIndexCU and _ExecIndex. Each index points at the
    ''' node in progress.
    ''' </summary>
    Private _ExecNodesCU As New List(Of Integer)
    Private _ExecNodesCH As New List(Of Integer)
    Private _ExecIndex As Integer
    Private _ExecIndexCU As Integer
    ''' <summary>
    ''' RequestCode is the command byte last sent, and it decides how Sequence reads the next reply.
    ''' </summary>
    Private RequestCode As Byte
    ''' <summary>
    ''' Each reply code keeps the request's low nibble and sets the high nibble to F: 30 gives F0
    ''' and 3B gives FB.
    ''' </summary>
    Private Const REQ_SYS As Byte = &H30
    Private Const REQ_LOG As Byte = &H31
    Private Const REQ_RET As Byte = &H32
    Private Const REQ_SET As Byte = &H33
    Private Const REQ_INF As Byte = &H34
    Private Const REQ_INI As Byte = &H35
    Private Const REQ_SETVAR As Byte = &H36
    Private Const REQ_SETINF As Byte = &H37
    Private Const REQ_USERINI As Byte = &H38
    Private Const REQ_CLR As Byte = &H39
    Private Const REQ_SER As Byte = &H3A
    Private Const REQ_SYSSET As Byte = &H3B
    Private Const RES_SYS As Byte = &HF0
    Private Const RES_LOG As Byte = &HF1
    Private Const RES_RET As Byte = &HF2
    Private Const RES_SET As Byte = &HF3
    Private Const RES_INF As Byte = &HF4
    Private Const RES_INI As Byte = &HF5
    Public Const RES_SETVAR As Byte = &HF6
    Public Const RES_SETINF As Byte = &HF7
    Public Const RES_USERINI As Byte = &HF8
    Private Const RES_CLR As Byte = &HF9
    Private Const RES_SER As Byte = &HFA
    Public Const RES_SYSSET As Byte = &HFB
    ''' <summary>
    ''' FE is the keep-alive frame sent during a log transfer, not a reply to a request.
    ''' </summary>
    Private Const RES_KEP As Byte = &HFE

    ''' <summary>
    ''' COL_GET and COL_STP are the first data byte of REQ_LOG and REQ_RET, selecting a normal read
    ''' or a stop.
    ''' </summary>
    Private Const COL_GET As Byte = &H0
    Private Const COL_STP As Byte = &H1

    ''' <summary>
    ''' Each value is the low length byte of its request, meaning the data bytes after the length
    ''' field; the high byte is always sent as 0.
    ''' </summary>
    Private Const REQ_SYS_LEN As Short = &H0
    Private Const REQ_LOG_LEN As Short = &H2
    Private Const REQ_RET_LEN As Short = &H3
    Public Const REQ_SET_LEN As Short = &H4
    Private Const REQ_INF_LEN As Short = &H1
    Private Const REQ_INI_LEN As Short = &H0
    Public Const REQ_SETVAR6_LEN As Short = &H6
    Public Const REQ_SETVAR7_LEN As Short = &H4
    Private Const REQ_SETINF_LEN As Short = &H1
    Private Const REQ_USERINI_LEN As Short = &H1
    Private Const REQ_CLR_LEN As Short = &H0
    Public Const REQ_SER_LEN As Short = &H10
    Private Const REQ_SYSSET_LEN As Short = &H1

    ''' <summary>
    ''' Frame layout: command at 0, two length bytes at 1, data from 3, and the checksum right after
    ''' the data.
    ''' </summary>
    Private Const CMND_OFFSET As Integer = 0
    Private Const LEN_OFFSET As Integer = 1
    Private Const DATA_OFFSET As Integer = 3
    Private Const CMND_SIZE As Integer = 1
    Private Const LEN_SIZE As Integer = 2
    Private Const SUM_SIZE As Integer = 1
    Private Const BYTE_SHIFT As Integer = 8
    Private Const SYSCODE_SIZE As Integer = 1
    Private KillExec As AutoResetEvent
    Private RecvExec As AutoResetEvent
    Private WatchThread As Thread
    Private Comm As SerialPort
    ''' <summary>
    ''' RecvBuff holds the frame being assembled and, once ParseCommand returns 1, the complete
    ''' frame until the next start byte arrives.
    ''' </summary>
    Public RecvBuff(4096) As Byte
    Public RecvLength As Integer
    ''' <summary>
    ''' TempBuff holds the raw bytes of the last port read. TempIndex is the first unparsed position
    ''' and TempLength the number of bytes read.
    ''' </summary>
    Private TempBuff(4096) As Byte
    Private TempLength As Integer
    Private TempIndex As Integer
    Public SystemCode As String

    ''' <summary>
    ''' Send Command.
    ''' </summary>
    ''' <param name="Code">None/Cancel</param>
    ''' <returns>>0:Wait for response/0:Error</returns>
    Private Function SendCommand(Optional ByVal Code As Cause = Cause.None) As Long
        ' The whole request, checksum included, must fit in these 256 bytes.
        Dim numSend(255) As Byte
        Dim numLength As Integer = 0
        ' dataLength counts the two length bytes plus the data, but not the command byte or the
        ' checksum.
        Dim dataLength As Integer = 0
        Dim Timeout As Long = 0
        Dim hsum As Integer = 0
        Dim SendDump As String = ""
        ' Each attempt, and each node in a multi-node run, starts with REQ_SYS. Sequence sends the
        ' real request once the REQ_SYS reply passes.
        If Me.SystemFlag = False Then
            '--- CheckSys Command
            Me.SystemFlag = True
            Me.RequestCode = REQ_SYS
            numSend(1) = REQ_SYS_LEN : numSend(2) = 0
            dataLength = 2
        Else
            Select Case Me.ExecProcess
                Case Process.LogAll
                    ' In LogAll every ACT node is requested before any RC node. Each index
                    ' advances when its node's transfer has ended, so a stop or a retry names the
                    ' node in progress.
                    If Me._ExecNodesCU.Count > Me._ExecIndexCU Then
                        Me.RequestCode = REQ_LOG
                        numSend(1) = REQ_LOG_LEN : numSend(2) = 0
                        ' Example: a normal read of node 3 gives 31 02 00 00 03 plus checksum 05,
                        ' since 2+0+0+3 = 5.
                        numSend(3) = If(Code = Cause.Cancel, COL_STP, COL_GET)
                        numSend(4) = Me._ExecNodesCU(Me._ExecIndexCU)
                        dataLength = 4
                    Else
                        Me.RequestCode = REQ_RET
                        numSend(1) = REQ_RET_LEN : numSend(2) = 0
                        numSend(3) = If(Code = Cause.Cancel, COL_STP, COL_GET)
                        numSend(4) = Me._ExecNodesCH(Me._ExecIndex)
                        numSend(5) = 0 '--- Option.
                        dataLength = 5
                    End If

                Case Process.Log
                    '--- {0, 5, 6, 7}Contains(Me.ExecCH) As ACTs else RCs 
                    If New Integer() {0, 5, 6, 7}.Contains(Me.ExecCH) Then
                        Me.RequestCode = REQ_LOG
                        numSend(1) = REQ_LOG_LEN : numSend(2) = 0
                        numSend(3) = If(Code = Cause.Cancel, COL_STP, COL_GET)
                        numSend(4) = Me._ExecNodesCU(Me._ExecIndexCU)
                        dataLength = 4
                    Else
                        Me.RequestCode = REQ_RET
                        numSend(1) = REQ_RET_LEN : numSend(2) = 0
                        numSend(3) = If(Code = Cause.Cancel, COL_STP, COL_GET)
                        numSend(4) = Me._ExecNodesCH(Me._ExecIndex)
                        numSend(5) = 0 '--- Option.
                        dataLength = 5
                    End If

                Case Process.Returned
                    Me.RequestCode = REQ_RET
                    numSend(1) = REQ_RET_LEN : numSend(2) = 0
                    numSend(3) = If(Code = Cause.Cancel, COL_STP, COL_GET)
                    ' Returned sends ExecCH itself as the node byte with option 1 and does not use
                    ' the node lists.
                    numSend(4) = Me.ExecCH
                    numSend(5) = 1 '--- Option.
                    dataLength = 5

                Case Process.Initialize
                    Me.RequestCode = REQ_INI
                    numSend(1) = REQ_INI_LEN : numSend(2) = 0
                    dataLength = 2

                Case Process.Clear
                    Me.RequestCode = REQ_CLR
                    numSend(1) = REQ_CLR_LEN : numSend(2) = 0
                    dataLength = 2

                Case Process.Setting
                    ' SysCode picks the request: 5 or 6 send REQ_SET, while 7 and 8 send
                    ' REQ_SETVAR with the system code ahead of the data from CommandData.
                    If ModuleCommon.SysCode = 5 Or ModuleCommon.SysCode = 6 Then
                        Me.RequestCode = REQ_SET
                        numSend(1) = REQ_SET_LEN : numSend(2) = 0
                        ' CommandData writes the data into numSend from the given offset; its
                        ' return plus the two length bytes gives dataLength.
                        dataLength = Me.Records.CommandData(numSend, DATA_OFFSET) + LEN_SIZE
                    ElseIf ModuleCommon.SysCode = 7 Then
                        Me.RequestCode = REQ_SETVAR
                        numSend(1) = REQ_SETVAR6_LEN : numSend(2) = 0
                        numSend(DATA_OFFSET) = ModuleCommon.SysCode
                        dataLength = Me.Records.CommandData(numSend, DATA_OFFSET + 1) + LEN_SIZE
                    ElseIf ModuleCommon.SysCode = 8 Then
                        Me.RequestCode = REQ_SETVAR
                        numSend(1) = REQ_SETVAR7_LEN : numSend(2) = 0
                        numSend(DATA_OFFSET) = ModuleCommon.SysCode
                        dataLength = Me.Records.CommandData(numSend, DATA_OFFSET + 1) + LEN_SIZE
                    End If

                Case Process.Information
                    ' For a system other than 5 or 6, a DIPSW read goes out as REQ_SETINF carrying
                    ' the system code instead of the selector.
                    If Me.ExecInformation = INF_DIPSW Then
                        If ModuleCommon.SysCode = 5 Or ModuleCommon.SysCode = 6 Then
                            Me.RequestCode = REQ_INF
                            numSend(1) = REQ_INF_LEN : numSend(2) = 0
                            numSend(3) = Me.ExecInformation
                            dataLength = 1 + LEN_SIZE
                        Else
                            Me.RequestCode = REQ_SETINF
                            numSend(1) = REQ_SETINF_LEN : numSend(2) = 0
                            numSend(3) = ModuleCommon.SysCode '--- SysCode
                            dataLength = 1 + LEN_SIZE
                        End If
                    Else
                        Me.RequestCode = REQ_INF
                        numSend(1) = REQ_INF_LEN : numSend(2) = 0
                        numSend(3) = Me.ExecInformation
                        dataLength = 1 + LEN_SIZE
                    End If

                Case Process.Serial
                    Me.RequestCode = REQ_SER
                    numSend(1) = REQ_SER_LEN : numSend(2) = 0
                    dataLength = Me.Records.CommandData(numSend, DATA_OFFSET) + LEN_SIZE

                Case Process.UserInit
                    Me.RequestCode = REQ_USERINI
                    numSend(1) = REQ_USERINI_LEN : numSend(2) = 0
                    numSend(3) = ModuleCommon.SysCode
                    dataLength = 1 + LEN_SIZE

                Case Process.SetSystem
                    Me.RequestCode = REQ_SYSSET
                    numSend(1) = REQ_SYSSET_LEN : numSend(2) = 0
                    ' Sends ModuleCommon.SelSysCode as the single data byte.
                    numSend(3) = ModuleCommon.SelSysCode
                    dataLength = 1 + LEN_SIZE

            End Select
        End If
        numSend(0) = Me.RequestCode
        ' Example: REQ_LOG has dataLength 4, so numLength is 1 + 4 + 1 = 6 bytes.
        numLength = CMND_SIZE + dataLength + SUM_SIZE
        '--- CheckSum
        For idx As Integer = 1 To dataLength
            hsum += numSend(idx)
        Next : numSend(CMND_SIZE + dataLength) = hsum And &HFF
        '--- Write
        ModuleCommon.LogEntry(Level.DBG, Me.RequestCode.ToString("X2"), "CollectControl.SendCommand")
        ' Dumps every byte written, from the command byte through the checksum.
        For whIndex As Integer = 0 To CMND_SIZE + dataLength
            SendDump &= numSend(whIndex).ToString("X2")
        Next
        ModuleCommon.LogEntry(Level.DBG, "SendData:" & SendDump, "")
        Try
            ' On a write error the timeout stays 0, which ends the watch loop, and Failed is
            ' raised.
            Me.Comm.Write(numSend, 0, numLength)
            ' A successful write asks the watch loop to wait 3000 ms for the reply.
            Timeout = 3000
        Catch ex As Exception
            ModuleCommon.LogEntry(Level.ERR, ex.Message, "CollectControl.SendCommand")
            Me.OnFailed(New FailedEventArgs(ErrorCodes.Failure))
        End Try
        Return Timeout
    End Function
    ''' <summary>
    ''' ClearCommand.
    ''' </summary>
    Private Sub ClearCommand()
        ' Only StartFlag is reset. RecvLength is set again at the next start byte, so RecvBuff
        ' keeps the last frame until then.
        Me.StartFlag = False
    End Sub

End Class
