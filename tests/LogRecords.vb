''' <summary>
''' Fault records in the unit's own format, one 256-byte row per record: the whole F1 (ACT) or F2
''' (RC) frame as the unit sends it and as FormLog saves it in a .dat (command, length low/high,
''' sequence, number, node, record, checksum). The current snapshot carries the given error
''' bytes, the half snapshot is zero and the one snapshot is empty (all FF).
''' </summary>
Friend Module LogRecords
    ''' <summary>ACT record. System 5/6: 38-byte head and 63-byte snapshots; 7/8: 40 and 68 (model
    ''' byte 14 = system). Versions CU1 "0110", RC1 "0220"; serial "KE" + system + "AB-012345".</summary>
    Function Act(sys As Integer, node As Byte, sa As Byte, upTime As Integer, err0 As Byte, err1 As Byte) As Byte()
        Dim k As Integer = If(sys <= 6, 0, 2), head As Integer = 38 + k, size As Integer = If(sys <= 6, 63, 68)
        Dim r = Frame(&HF1, node, head + 3 * size, upTime, sa)
        If k > 0 Then r(7 + 14) = CByte(sys)
        r(7 + 13 + k) = 1 : r(7 + 14 + k) = &H10
        r(7 + 21 + k) = 2 : r(7 + 22 + k) = &H20
        BitConverter.GetBytes(12345).CopyTo(r, 7 + 29 + k)
        Text.Encoding.ASCII.GetBytes("KE" & sys & "AB").CopyTo(r, 7 + 33 + k)
        r(7 + head) = err0 : r(7 + head + 1) = err1
        Return Close(r, head, size)
    End Function

    ''' <summary>RC record (32-byte head and snapshots): version "0330", serial "RC0AB-042".</summary>
    Function Rc(node As Byte, device As Byte, upTime As Integer, err0 As Byte) As Byte()
        Dim r = Frame(&HF2, node, 32 + 3 * 32, upTime, device)
        r(7 + 9) = 0
        BitConverter.GetBytes(42).CopyTo(r, 7 + 10)
        r(7 + 14) = 3 : r(7 + 15) = &H30
        Text.Encoding.ASCII.GetBytes("RC0AB").CopyTo(r, 7 + &H18)
        r(7 + 32) = err0
        Return Close(r, 32, 32)
    End Function

    Private Function Frame(cmd As Byte, node As Byte, size As Integer, upTime As Integer, sa As Byte) As Byte()
        Dim r(255) As Byte
        Dim len = 4 + size
        r(0) = cmd : r(1) = CByte(len And &HFF) : r(2) = CByte(len >> 8) : r(3) = 1 : r(4) = 1 : r(6) = node
        BitConverter.GetBytes(upTime).CopyTo(r, 7)
        BitConverter.GetBytes(upTime \ 2).CopyTo(r, 11)
        r(7 + 8) = sa
        Return r
    End Function

    Private Function Close(r As Byte(), head As Integer, size As Integer) As Byte()
        For i As Integer = 7 + head + 2 * size To 6 + head + 3 * size
            r(i) = &HFF
        Next
        Dim len = r(1) + (CInt(r(2)) << 8), sum = 0
        For i As Integer = 1 To len + 2
            sum += r(i)
        Next
        r(len + 3) = CByte(sum And &HFF)
        Return r
    End Function

    ''' <summary>Writes rows as a .dat file (the stand-in's -records and FormLog's saved format).</summary>
    Sub WriteDat(path As String, ParamArray rows As Byte()())
        File.WriteAllBytes(path, rows.SelectMany(Function(x) x).ToArray())
    End Sub
End Module
