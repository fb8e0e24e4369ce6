''' <summary>
''' The rules the log screen rests on: FailRecords' node lists and moves, and what
''' FailRecordACT/FailRecordRC read from a record of each layout (nodes and SA codes from the INI).
''' </summary>
Public Class FailRecordsTests
    ''' <summary>
    ''' LoadSettings reads the INI that names the nodes and SA codes; system 5 is the layout used by
    ''' the tests that do not set their own.
    ''' </summary>
    Public Sub New()
        AppInfo.LoadSettings()
        ModuleCommon.SysCode = 5
    End Sub

    ''' <summary>PORT: keys 1 (SA B4), 2 (B5), 3 (B4); STBD: 1 (B6); CH1: 1, 2.</summary>
    Private Shared Function Filled() As FailRecords
        Dim recs As New FailRecords With {.SystemCode = 5}
        For Each r In {Act(5, 0, &HB4, 60, 0, 1), Act(5, 0, &HB5, 120, 0, 0), Act(5, 0, &HB4, 180, 0, 0), Act(5, 5, &HB6, 60, 0, 0), Rc(1, &HC1, 60, &H10), Rc(1, &HC1, 120, 0)}
            recs.Add(r, 256)
        Next
        recs.SelectedNode = -1
        Return recs
    End Function

    <Fact>
    Public Sub NodeListsKeepArrivalOrderAndCountRecords()
        Dim recs = Filled()
        Assert.Equal({1, 2, 3}, recs(0).Keys)
        Assert.Equal({60UI, 120UI, 180UI}, recs(0).Values.Select(Function(r) r.UsageTime))
        ' Node 0 holds three records, node 5 one and node 6 none; CH1 holds two and CH2 none.
        Assert.Equal({3, 1, 0, 2, 0}, {recs(0).Count, recs(5).Count, recs(6).Count, recs.CHRecords(1).Count, recs.CHRecords(2).Count})
        ' The four ACT records count without channels, and the two RC records are added on top,
        ' giving 6.
        Assert.Equal({4, 6}, {recs.TotalCount(False), recs.TotalCount(True)})
        recs.ClearRecords(0)
        recs.ClearCHRecords()
        ' After node 0 and the channels are cleared, only the STBD record is left, so both counts
        ' are 1.
        Assert.Equal({1, 1}, {recs.TotalCount(False), recs.TotalCount(True)})
    End Sub

    <Fact>
    Public Sub MovesStopAtEitherEnd()
        Dim recs = Filled()
        recs.CurrentNode = 0 : recs.CurrentKey = 2
        ' Traced from the asserts: Latest moves to key 1 and a second call reports False; Next
        ' then walks to 2 and 3, and the third Next returns 0 and leaves the key at 3.
        Assert.Equal({True, False, True, True, False}, {recs.CurrentLatest(), recs.CurrentLatest(), recs.CurrentNext() <> 0, recs.CurrentNext() <> 0, recs.CurrentNext() <> 0})
        Assert.Equal(3, recs.CurrentKey)
        ' From key 3, Previous reaches 2 and then 1, and a third call returns 0 at the start.
        Assert.Equal({True, True, False}, {recs.CurrentPrevious() <> 0, recs.CurrentPrevious() <> 0, recs.CurrentPrevious() <> 0})
        recs.CurrentNode = 1 : recs.CurrentKey = 2
        ' On node 1 from key 2, Latest succeeds, Previous then finds nothing before it, and Next
        ' still moves on.
        Assert.Equal({True, False, True}, {recs.CurrentLatest(), recs.CurrentPrevious() <> 0, recs.CurrentNext() <> 0})
    End Sub

    ''' <summary>The one-second snapshot is empty (all FF); the byte after it, the frame's checksum, is not part of it.</summary>
    <Theory, InlineData(5), InlineData(7)>
    Public Sub ActRecordOfEachLayout(sys As Integer)
        ModuleCommon.SysCode = sys
        Dim raw = Act(sys, 0, &HB5, 3725, 0, 1)
        ' Data starts at index 3 after the two length bytes, so raw(1) + 3 is the index just past
        ' the data; only the low length byte is used.
        Assert.NotEqual(&HFF, raw(raw(1) + 3))
        Dim rec = CType(FailRecord.Create(raw, 256), FailRecordACT)
        Assert.Equal({3725UI, 1862UI, &HB5UI}, {rec.UsageTime, rec.OperationTime, CUInt(rec.NodeSA)})
        Assert.Equal($"KE{sys}AB-12345", rec.Serial)
        Assert.Equal({"0110", "----", "----", "----"}, rec.CUVersions.Select(Function(v) v.Item2))
        Assert.Equal({"0220", "----", "----", "----"}, rec.Versions.Select(Function(v) v.Item2))
        Dim rows = rec.ContentsTable(sys).Rows.Cast(Of DataRow)().ToArray()
        Assert.Equal({"030-5", "-"}, {rows(0)("current"), rows(0)("harf")})
        Assert.All(rows, Sub(r) Assert.Equal("-", r("one")))
        ' The setting table has 11 rows for system 5 and 12 for system 7.
        Assert.Equal(If(sys = 5, 11, 12), rec.SettingTable.Rows.Count)
    End Sub

    <Fact>
    Public Sub RcRecord()
        Dim rec = CType(FailRecord.Create(Rc(3, &HC3, 1800, &H12), 256), FailRecordRC)
        Assert.Equal({"5330", "RC0AB-042"}, {rec.Version, rec.Serial})
        Assert.Equal({1800UI, &HC3UI}, {rec.UsageTime, CUInt(rec.Device)})
        Dim rows = rec.ContentsTable(5).Rows.Cast(Of DataRow)().ToArray()
        ' An RC contents row fills only "current"; the "harf" and "one" columns show "-".
        Assert.Equal({"120-3", "-", "-"}, {rows(0)("current"), rows(0)("harf"), rows(0)("one")})
    End Sub
End Class
