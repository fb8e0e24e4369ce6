''' <summary>The rules the settings screen rests on: LogTools' settings bytes and InfoRecord's answers and requests.</summary>
<Collection("UI")>
Public Class SettingRulesTests

    ' System code -> (suffix of the LogTools names, number of settings bytes)
    Private Shared ReadOnly Gens As New Dictionary(Of Integer, Tuple(Of String, String, Integer)) From {
        {5, Tuple.Create("4XG", "", 4)}, {6, Tuple.Create("5XG", "_5XG", 4)}, {7, Tuple.Create("6XG", "_6XG", 5)}, {8, Tuple.Create("7XG", "_7XG", 3)}}

    ''' <summary>
    ''' Finds the public LogTools method whose name is the given name plus the system's suffix and
    ''' which takes the system's settings enum, so overloads that share a name are told apart by
    ''' that enum type; First throws if no method matches.
    ''' </summary>
    Private Shared Function Fn(name As String, sfx As String, enumType As Type) As Reflection.MethodInfo
        Return GetType(LogTools).GetMethods().First(Function(m) m.Name = name & sfx AndAlso m.GetParameters().Any(Function(p) p.ParameterType Is enumType))
    End Function

    ''' <summary>For each item of each system, one offered value that differs from the one already set.</summary>
    <Fact>
    Public Sub AnOfferedValueOfEachItemEncodesAndDecodesAlikeForEverySystem()
        ' The flag and system code are shared state, saved here and put back in Finally; n counts
        ' the items checked.
        Dim saved = AppInfo.ProcessingFlag, savedSys = SysCode, n = 0
        Try
            AppInfo.ProcessingFlag = 8              ' bit 8 adds the inspection-only values to the lists
            For Each g In Gens
                SysCode = g.Key
                Dim et = GetType(LogTools).GetNestedType("ConfigType_" & g.Value.Item1)
                Dim ana = Fn("AnalizeConfig", g.Value.Item2, et), setc = Fn("SetConfig", g.Value.Item2, et), lst = Fn("ConfigDataList", g.Value.Item2, et)
                ' Every settings byte starts as 0x5A, one byte per index for as many bytes as the
                ' system uses: system 7 gets keys 0 to 4.
                Dim base = Enumerable.Range(0, g.Value.Item3).ToDictionary(Function(i) i, Function(i) CByte(&H5A))
                For Each t In [Enum].GetValues(et)
                    Dim offered As List(Of KeyValuePair(Of Integer, String)) = lst.Invoke(Nothing, {t})
                    ' Takes the first offered value whose key differs from what base decodes to
                    ' now, so the write must actually change the item; First throws if only the
                    ' current value is offered.
                    Dim kv = offered.First(Function(v) v.Key <> CInt(ana.Invoke(Nothing, {base, t})))
                    Dim cfg As Dictionary(Of Integer, Byte) = setc.Invoke(Nothing, {base, t, kv.Key})
                    Assert.Equal(g.Value.Item3, cfg.Count)
                    For Each o In [Enum].GetValues(et)      ' the value reads back; no other setting moves
                        Assert.Equal(If(o.Equals(t), kv.Key, ana.Invoke(Nothing, {base, o})), ana.Invoke(Nothing, {cfg, o}))
                    Next
                    ' The untyped AnalizeConfig decodes according to the SysCode set above, and
                    ' its row for the item, indexed by the enum's integer value, must show the
                    ' text paired with the chosen key.
                    Dim row = LogTools.AnalizeConfig(cfg).Rows(CInt(t))
                    Assert.Equal(kv.Value, row("value")) : n += 1
                Next
            Next
            ' n rises once per enum member, so 45 is the total member count of the four settings
            ' enums.
            Assert.Equal(45, n)
            SysCode = 7 : AppInfo.ProcessingFlag = 0    ' without bit 8 the 40 mm value is not offered and decodes to "-"
            ' Five zero bytes for system 7, with BackingShift set to 8.
            Dim c40 = LogTools.SetConfig_6XG(New Dictionary(Of Integer, Byte) From {{0, 0}, {1, 0}, {2, 0}, {3, 0}, {4, 0}}, LogTools.ConfigType_6XG.BackingShift, 8)
            Assert.Equal("-", LogTools.AnalizeConfig(c40).Rows(LogTools.ConfigType_6XG.BackingShift)("value"))
        Finally
            ' Restored even when an assertion fails, so later tests in the collection see the
            ' original flag and system.
            AppInfo.ProcessingFlag = saved : SysCode = savedSys
        End Try
    End Sub

    ''' <summary>
    ''' Returns the ParamArray itself, so a frame can be written as a plain list of bytes.
    ''' </summary>
    Private Shared Function Frame(ParamArray b() As Byte) As Byte()
        Return b
    End Function

    <Fact>
    Public Sub InfoRecordReadsEachAnswer()
        Dim r As New InfoRecord
        ' The frame is command, length low, length high, the data, and a closing byte. Here the
        ' length is 9 (type 2 plus eight settings bytes), so the whole frame is 3 + 9 + 1 = 13
        ' bytes, which is the count passed.
        r.Add(Frame(&HF4, 9, 0, 2, 1, 2, 3, 4, 5, 6, 7, 8, 0), 13)                      ' Information 2 (systems 5, 6)
        Assert.Equal({1, 2, 3, 4}, r.OperateConfig.Values.Select(Function(v) CInt(v)))
        Assert.Equal({5, 6, 7, 8}, r.MemoryConfig.Values.Select(Function(v) CInt(v)))
        ' A length of 11 is the code byte 7 plus ten bytes, split into five and five.
        r.Add(Frame(&HF7, 11, 0, 7, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 0), 15)              ' SETINF of system 7: five bytes each
        Assert.Equal({1, 2, 3, 4, 5}, r.OperateConfig.Values.Select(Function(v) CInt(v)))
        Assert.Equal({6, 7, 8, 9, 10}, r.MemoryConfig.Values.Select(Function(v) CInt(v)))
        r.Add(Frame(&HF7, 7, 0, 8, 1, 2, 3, 4, 5, 6, 0), 11)                            ' SETINF of system 8 (and 0): three each
        Assert.Equal({1, 2, 3}, r.OperateConfig.Values.Select(Function(v) CInt(v)))
        Assert.Equal({4, 5, 6}, r.MemoryConfig.Values.Select(Function(v) CInt(v)))
        ' Little-endian, 0x10, 0x27, 0, 0 reads as 0x2710 = 10000, and 1, 0, 0, 1 reads as
        ' 0x01000001.
        r.Add(Frame(&HF4, 9, 0, 1, &H10, &H27, 0, 0, 1, 0, 0, 1, 0), 13)                ' Information 1: two little-endian times
        Assert.Equal(10000UI, r.UsageTime) : Assert.Equal(&H1000001UI, r.OperationTime)
        r.Add(Frame(&HF4, 2, 0, 5, 3, 0), 6)                                            ' Information 5: connected node
        Assert.Equal(3, r.ConnectedNode) : Assert.Equal(5, r.InformationType)
        r.SettingFlag = True                                                            ' answers to writes: the result byte
        ' The first three answers carry the result as their only data byte, the last three after a
        ' code byte of 7.
        For Each a In {New Byte() {&HF3, 1, 0, 9, 0}, New Byte() {&HF5, 1, 0, 9, 0}, New Byte() {&HFA, 1, 0, 9, 0},
                       New Byte() {&HF6, 2, 0, 7, 9, 0}, New Byte() {&HF8, 2, 0, 7, 9, 0}, New Byte() {&HFB, 2, 0, 7, 9, 0}}
            ' Reset to -1 so that each answer must set the result anew.
            r.SettingResults = -1 : r.Add(a, a.Length)
            Assert.Equal(9, r.SettingResults)
        Next
    End Sub

    <Fact>
    Public Sub InfoRecordBuildsEachRequest()
        Dim savedSys = SysCode
        Try
            Dim r As New InfoRecord
            ' Operate bytes are 0 and memory bytes are 1 to 5, so the expected bytes 1..n below
            ' can only come from the first n memory bytes.
            r.Add(Frame(&HF7, 11, 0, 7, 0, 0, 0, 0, 0, 1, 2, 3, 4, 5, 0), 15)
            r.ExecProcess = CollectControl.Process.Setting
            For Each c In {Tuple.Create(5, 4, 4), Tuple.Create(6, 4, 4), Tuple.Create(7, 5, 6), Tuple.Create(8, 3, 4)}
                SysCode = c.Item1                                   ' bytes written, length returned (7 and 8 count the code byte)
                ' 21 zeroed bytes. Writing starts at offset 3, and the 0 checked after the data
                ' shows nothing nonzero was written past the count.
                Dim d(20) As Byte
                Assert.Equal(c.Item3, r.CommandData(d, 3))
                Assert.Equal(Enumerable.Range(1, c.Item2).Select(Function(i) CByte(i)).Concat({CByte(0)}), d.Skip(3).Take(c.Item2 + 1))
            Next
            r.ExecProcess = CollectControl.Process.Serial
            For Each s In {"AB12", "0123456789ABCDEFXYZ"}                     ' 16 bytes: padded with 0 or cut
                r.SerialCode = s
                Dim d(20) As Byte
                Assert.Equal(16, r.CommandData(d, 3))
                ' "AB12" is followed by 12 NULs; the 19-character string keeps only its first 16.
                Assert.Equal(s.PadRight(16, Chr(0)).Substring(0, 16), Text.Encoding.ASCII.GetString(d, 3, 16))
            Next
            r.ExecProcess = CollectControl.Process.Information
            ' An information request writes no data, so its length is 0.
            Assert.Equal(0, r.CommandData(New Byte(20) {}, 3))
        Finally
            SysCode = savedSys
        End Try
    End Sub
End Class
