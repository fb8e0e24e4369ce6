''' <summary>
''' Stand-in for the KE control unit: run with mono on one end of a socat pty pair, it answers
''' the frames that CollectControl.SendCommand writes (command, length low/high, data, checksum
''' = low byte of the sum of the length bytes and the data) from a small state given at start.
''' Options: -port PATH (required), -system CODE (5), -records FILE.dat (256-byte rows, each a
''' whole F1/F2 frame; byte 6 the node code, which is also the node number that requests name),
''' -node CODE (connected node, 0), -delay MS (pause before each log frame, 0),
''' -state FILE (system, memory bytes, serial code and record count, written after each change),
''' -usage SEC and -operation SEC (the usage and operation meters at start, 0; both count the
''' seconds since the stand-in started and are what Information 1 answers).
''' </summary>
Module UnitStandIn
    Private Port As IO.Ports.SerialPort
    Private SysCode As Byte = 5
    Private Rows As New List(Of Byte())
    Private ConnectedNode As Byte = 0
    Private Delay As Integer = 0
    Private StatePath As String = ""
    Private ReadOnly Defaults As Byte() = {2, 0, 0, 0, 0}
    Private Operate As Byte() = CType(Defaults.Clone(), Byte())
    Private Memory As Byte() = CType(Defaults.Clone(), Byte())
    Private Serial As String = ""
    Private Pending As New Queue(Of Byte())
    Private ReadOnly Started As Date = Now
    Private UsageStart As UInteger = 0
    Private OperationStart As UInteger = 0

    Sub Main(args As String())
        Dim opt As New Dictionary(Of String, String)
        For i As Integer = 0 To args.Length - 2 Step 2
            opt(args(i).TrimStart("-"c)) = args(i + 1)
        Next
        If opt.ContainsKey("system") Then SysCode = CByte(opt("system"))
        If opt.ContainsKey("node") Then ConnectedNode = CByte(opt("node"))
        If opt.ContainsKey("delay") Then Delay = CInt(opt("delay"))
        If opt.ContainsKey("state") Then StatePath = opt("state")
        If opt.ContainsKey("usage") Then UsageStart = CUInt(opt("usage"))
        If opt.ContainsKey("operation") Then OperationStart = CUInt(opt("operation"))
        If opt.ContainsKey("records") Then
            Dim all As Byte() = File.ReadAllBytes(opt("records"))
            For p As Integer = 0 To all.Length - 256 Step 256
                Rows.Add(all.Skip(p).Take(256).ToArray())
            Next
        End If
        Port = New IO.Ports.SerialPort(opt("port"))
        Port.Open()
        WriteState()
        Console.WriteLine("UnitStandIn on {0}: system {1}, {2} records", opt("port"), SysCode, Rows.Count)
        Dim frame As New List(Of Byte)
        Dim need As Integer = 0
        While True
            If Port.BytesToRead > 0 Then
                Dim b As Byte = CByte(Port.ReadByte())
                If frame.Count = 0 And (b < &H30 Or b > &H3B) Then Continue While
                frame.Add(b)
                If frame.Count = 3 Then need = 4 + frame(1) + (CInt(frame(2)) << 8)
                If frame.Count >= 3 AndAlso frame.Count = need Then
                    Dim sum As Integer = 0
                    For i As Integer = 1 To need - 2
                        sum += frame(i)
                    Next
                    If (sum And &HFF) = frame(need - 1) Then Answer(frame.ToArray())
                    frame.Clear()
                End If
            ElseIf Pending.Count > 0 Then
                Threading.Thread.Sleep(Delay)
                If Port.BytesToRead = 0 Then Send(Pending.Dequeue())
            Else
                Threading.Thread.Sleep(5)
            End If
        End While
    End Sub

    ''' <summary>Writes a frame: command, length low/high, data, checksum.</summary>
    Private Sub Send(cmd As Byte, ParamArray data As Byte())
        Dim f As New List(Of Byte) From {cmd, CByte(data.Length And &HFF), CByte(data.Length >> 8)}
        f.AddRange(data)
        f.Add(CByte(f.Skip(1).Sum(Function(x) CInt(x)) And &HFF))
        Send(f.ToArray())
    End Sub
    Private Sub Send(f As Byte())
        Port.Write(f, 0, f.Length)
    End Sub

    Private Sub Answer(f As Byte())
        Dim n As Integer = If(SysCode = 7, 5, If(SysCode = 8, 3, 4))
        Select Case f(0)
            Case &H30
                Send(&HF0, SysCode)
            Case &H31, &H32
                Dim res As Byte = f(0) Or &HF0
                Pending.Clear()
                If f(3) = 1 Then Send(res, &HFF) : Return
                Dim node As Integer = f(4)
                Dim mine = Rows.Where(Function(r) r(6) = node).ToList()
                Send(res, 0, 0, 0, node, CByte(mine.Count >> 8), CByte(mine.Count And &HFF))
                For i As Integer = 0 To mine.Count - 1
                    Dim r As Byte() = CType(mine(i).Clone(), Byte())
                    Dim len As Integer = r(1) + (CInt(r(2)) << 8)
                    r(0) = res : r(3) = CByte(i + 1)
                    Dim sum As Integer = 0
                    For k As Integer = 1 To len + 2
                        sum += r(k)
                    Next
                    r(len + 3) = CByte(sum And &HFF)
                    Pending.Enqueue(r.Take(len + 4).ToArray())
                Next
                Pending.Enqueue(New Byte() {res, 1, 0, &HFF, 0})
            Case &H39
                Rows.Clear()
                Send(&HF9, 0)
            Case &H34
                If f(3) = 1 Then
                    Dim up As UInteger = CUInt(Math.Floor((Now - Started).TotalSeconds))
                    Send(&HF4, {CByte(1)}.Concat(BitConverter.GetBytes(UsageStart + up)).Concat(BitConverter.GetBytes(OperationStart + up)).ToArray())
                ElseIf f(3) = 2 Then
                    Send(&HF4, {CByte(2)}.Concat(Operate.Take(4)).Concat(Memory.Take(4)).ToArray())
                Else
                    Send(&HF4, f(3), ConnectedNode)
                End If
            Case &H37
                Send(&HF7, {SysCode}.Concat(Operate.Take(n)).Concat(Memory.Take(n)).ToArray())
            Case &H33
                Array.Copy(f, 3, Memory, 0, 4)
                Send(&HF3, 0)
            Case &H36
                Array.Copy(f, 4, Memory, 0, n)
                Send(&HF6, SysCode, 0)
            Case &H35, &H38
                Memory = CType(Defaults.Clone(), Byte())
                If f(0) = &H35 Then Send(&HF5, 0) Else Send(&HF8, SysCode, 0)
            Case &H3A
                Serial = Text.Encoding.ASCII.GetString(f, 3, 16).TrimEnd(ChrW(0))
                Send(&HFA, 0)
            Case &H3B
                SysCode = f(3)
                Send(&HFB, SysCode, 0)
        End Select
        WriteState()
    End Sub

    Private Sub WriteState()
        If StatePath = "" Then Return
        File.WriteAllText(StatePath, String.Format("System={0}{4}Memory={1}{4}Serial={2}{4}Records={3}{4}",
            SysCode, BitConverter.ToString(Memory), Serial, Rows.Count, vbLf))
    End Sub
End Module
