''' <summary>
''' Holds one device's information record, filled from response frames by Add and serialised back
''' into request frames by CommandData. Add reads the frame type from byte 0 and the information
''' type from byte 3, then stores times, configuration bytes, the connected node or a setting
''' result. The configuration dictionaries filled by Add are what CommandData later copies out, so a
''' setting request needs a prior response that filled the memory configuration. While SettingFlag
''' is set, Add stores only the result code.
''' </summary>
Public Class InfoRecord : Implements ICommand
    Public Property SystemCode As Integer Implements ICommand.SystemCode
    Public Property ExecProcess As CollectControl.Process Implements ICommand.ExecProcess
    Public Property UsageTime As UInteger
    Public Property OperationTime As UInteger

    Private _OperateDipSW As Dictionary(Of Integer, Byte)
    ''' <summary>
    ''' Pos is 1-based: Pos 3 tests mask 1 &lt;&lt; 2 = 4, so a stored byte of &amp;H05 returns
    ''' True. An unknown SW, or an unset dictionary, reads as False.
    ''' </summary>
    Default Public ReadOnly Property OperateDipSW(ByVal SW As Integer, ByVal Pos As Integer) As Boolean
        Get
            If IsNothing(_OperateDipSW) = False AndAlso _OperateDipSW.ContainsKey(SW) = True Then
                Dim bit As Integer = &H1
                bit = bit << (Pos - 1)
                Return ((_OperateDipSW(SW) And bit) = bit)
            Else
                Return False
            End If
        End Get
    End Property

    Private _MemoryDipSW As Dictionary(Of Integer, Byte)
    Public Property MemoryDipSW(ByVal SW As Integer, ByVal Pos As Integer) As Boolean
        Get
            If IsNothing(_MemoryDipSW) = False AndAlso _MemoryDipSW.ContainsKey(SW) = True Then
                Dim bit As Integer = &H1
                bit = bit << (Pos - 1)
                Return ((_MemoryDipSW(SW) And bit) = bit)
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            ' A set on an SW that has no stored byte is silently ignored, because no entry is
            ' created here.
            If IsNothing(_MemoryDipSW) = False AndAlso _MemoryDipSW.ContainsKey(SW) = True Then
                Dim bit As Integer = 1
                bit = bit << (Pos - 1)
                If value = True Then
                    _MemoryDipSW(SW) = CByte(_MemoryDipSW(SW) Or bit)
                Else
                    ' Not bit clears only that bit. For Pos 1, a stored byte of &H07 becomes &H06.
                    _MemoryDipSW(SW) = CByte(_MemoryDipSW(SW) And Not bit)
                End If
            End If
        End Set
    End Property

    Private _OperateConfig As Dictionary(Of Integer, Byte)
    Public ReadOnly Property OperateConfig As Dictionary(Of Integer, Byte)
        Get
            ' An unset dictionary yields a fresh empty one, so changes made to the returned value
            ' are not kept.
            If IsNothing(_OperateConfig) Then
                Return New Dictionary(Of Integer, Byte)
            Else
                Return _OperateConfig
            End If
        End Get
    End Property

    Private _MemoryConfig As Dictionary(Of Integer, Byte)
    Public Property MemoryConfig As Dictionary(Of Integer, Byte)
        Get
            ' As with OperateConfig, changes to the empty dictionary returned here are lost until
            ' a dictionary is assigned through the setter.
            If IsNothing(_MemoryConfig) Then
                Return New Dictionary(Of Integer, Byte)
            Else
                Return _MemoryConfig
            End If
        End Get
        Set(ByVal value As Dictionary(Of Integer, Byte))
            _MemoryConfig = value
        End Set
    End Property

    Public Property ConnectedNode As Integer
    Public Property InformationType As Integer

    Public Property SettingFlag As Boolean
    Public Property SettingResults As Integer
    Public Property SerialCode As String

    Public Sub New()
        SystemCode = 0
    End Sub

    ''' <summary>
    ''' A SystemCode of 0, which the constructor sets, marks a record that has not yet been filled.
    ''' </summary>
    Public Function IsNew() As Boolean Implements ICommand.IsNew
        Return (SystemCode = 0)
    End Function

    Public Sub Add(Data() As Byte, Len As Integer) Implements ICommand.Add
        ' In setting mode every frame is read as a reply to a setting request, and the
        ' configuration data in it is ignored.
        If SettingFlag = True Then
            ' These three response types carry their result code one byte later, at index 4, than
            ' other responses, which carry it at index 3.
            If Data(0) = CollectControl.RES_SETVAR Or Data(0) = CollectControl.RES_USERINI Or Data(0) = CollectControl.RES_SYSSET Then
                SettingResults = Data(4)
            Else
                SettingResults = Data(3)
            End If
            Exit Sub
        End If

        If Data(0) = CollectControl.RES_SETINF Then
            ' An information type of 7 carries five operate bytes followed by five memory bytes,
            ' at indices 4 to 13. Any other type carries three of each, at indices 4 to 9.
            If Data(3) = 7 Then
                _OperateConfig = New Dictionary(Of Integer, Byte)
                _OperateConfig.Add(0, Data(4))
                _OperateConfig.Add(1, Data(5))
                _OperateConfig.Add(2, Data(6))
                _OperateConfig.Add(3, Data(7))
                _OperateConfig.Add(4, Data(8))

                _MemoryConfig = New Dictionary(Of Integer, Byte)
                _MemoryConfig.Add(0, Data(9))
                _MemoryConfig.Add(1, Data(10))
                _MemoryConfig.Add(2, Data(11))
                _MemoryConfig.Add(3, Data(12))
                _MemoryConfig.Add(4, Data(13))
            Else
                _OperateConfig = New Dictionary(Of Integer, Byte)
                _OperateConfig.Add(0, Data(4))
                _OperateConfig.Add(1, Data(5))
                _OperateConfig.Add(2, Data(6))

                _MemoryConfig = New Dictionary(Of Integer, Byte)
                _MemoryConfig.Add(0, Data(7))
                _MemoryConfig.Add(1, Data(8))
                _MemoryConfig.Add(2, Data(9))
            End If
        Else
            ' The frame's byte 3 is kept as InformationType for this branch only; frames of the
            ' RES_SETINF type leave it unchanged.
            Me.InformationType = Data(3)
            If Data(3) = CollectControl.INF_TIME Then
                ' Both counters are little-endian 32-bit values. If bytes 4 to 7 are 01 02 00 00,
                ' UsageTime becomes &H0201 = 513.
                UsageTime = Data(7)
                UsageTime = (UsageTime << 8) + Data(6)
                UsageTime = (UsageTime << 8) + Data(5)
                UsageTime = (UsageTime << 8) + Data(4)
                OperationTime = Data(11)
                OperationTime = (OperationTime << 8) + Data(10)
                OperationTime = (OperationTime << 8) + Data(9)
                OperationTime = (OperationTime << 8) + Data(8)
            ElseIf Data(3) = CollectControl.INF_DIPSW Then
                _OperateConfig = New Dictionary(Of Integer, Byte)
                _OperateConfig.Add(0, Data(4))
                _OperateConfig.Add(1, Data(5))
                _OperateConfig.Add(2, Data(6))
                _OperateConfig.Add(3, Data(7))

                _MemoryConfig = New Dictionary(Of Integer, Byte)
                _MemoryConfig.Add(0, Data(8))
                _MemoryConfig.Add(1, Data(9))
                _MemoryConfig.Add(2, Data(10))
                _MemoryConfig.Add(3, Data(11))
            ElseIf Data(3) = CollectControl.INF_CONNECTED Then
                ConnectedNode = Data(4)
            End If
        End If
    End Sub

    Public Function CommandData(Data() As Byte, Pos As Integer) As Integer Implements ICommand.CommandData
        CommandData = 0

        ' Writes the request payload into Data from index Pos and returns its length. It returns 0
        ' if neither process matches, or if the system code is not 5 to 8.
        If ExecProcess = CollectControl.Process.Setting Then
            ' The system code sets how many memory bytes are sent: 4 for codes 5 and 6, 5 for code
            ' 7 and 3 for code 8. _MemoryConfig must already hold those keys, starting at 0.
            If ModuleCommon.SysCode = 5 Or ModuleCommon.SysCode = 6 Then
                Data(Pos) = _MemoryConfig(0)
                Data(Pos + 1) = _MemoryConfig(1)
                Data(Pos + 2) = _MemoryConfig(2)
                Data(Pos + 3) = _MemoryConfig(3)
                Return CollectControl.REQ_SET_LEN
            ElseIf ModuleCommon.SysCode = 7 Then
                Data(Pos) = _MemoryConfig(0)
                Data(Pos + 1) = _MemoryConfig(1)
                Data(Pos + 2) = _MemoryConfig(2)
                Data(Pos + 3) = _MemoryConfig(3)
                Data(Pos + 4) = _MemoryConfig(4)
                Return CollectControl.REQ_SETVAR6_LEN
            ElseIf ModuleCommon.SysCode = 8 Then
                Data(Pos) = _MemoryConfig(0)
                Data(Pos + 1) = _MemoryConfig(1)
                Data(Pos + 2) = _MemoryConfig(2)
                Return CollectControl.REQ_SETVAR7_LEN
            End If
        ElseIf ExecProcess = CollectControl.Process.Serial Then
            Dim SerialBytes() As Byte
            ' The serial code is encoded as Shift_JIS, then cut to REQ_SER_LEN bytes or padded
            ' with zero bytes up to that length, so the field is always full width.
            SerialBytes = System.Text.Encoding.GetEncoding("shift_jis").GetBytes(SerialCode)
            Dim i As Integer
            For i = 0 To CollectControl.REQ_SER_LEN - 1
                If i < SerialBytes.Length Then
                    Data(Pos + i) = SerialBytes(i)
                Else
                    Data(Pos + i) = &H0
                End If
            Next
            Return CollectControl.REQ_SER_LEN
        End If
    End Function
End Class
