''' <summary>
''' Collects failure records parsed from raw byte messages and serves them to a viewer as DataTables
''' built around a movable cursor. Add routes each record by node: nodes whose NodeTypes entry is
''' "ACT" (_CUNodes) go into _Records, and all others go into _CHRecords as FailRecordRC, each keyed
''' 1, 2, 3… in arrival order. Assigning SelectedNode builds _SelectedRecords, a view of the ACT
''' records filtered by NodeSA. The cursor is CurrentNode plus a private CurrentIndex into either
''' that view or the channel list. ListTable lists a whole node, while the System, DipSW, Setting
''' and Contents tables read the record under the cursor, and CurrentLatest, CurrentPrevious,
''' CurrentNext and CurrentKey move it. _SelectedRecords stays Nothing until SelectedNode is
''' assigned, so that assignment has to come before the cursor members are used on an ACT node.
''' </summary>
Public Class FailRecords
    Implements ICommand

    ''' <summary>
    ''' 0 means no system is set; IsNew tests for it and SystemTable shows T_NotSet for it.
    ''' </summary>
    Private _SystemCode As Integer
    Public Property SystemCode As Integer Implements ICommand.SystemCode
        Get
            Return _SystemCode
        End Get
        Set(value As Integer)
            _SystemCode = value
        End Set
    End Property
    Private _ExecProcess As CollectControl.Process
    Public Property ExecProcess As CollectControl.Process Implements ICommand.ExecProcess
        Get
            Return _ExecProcess
        End Get
        Set(value As CollectControl.Process)
            _ExecProcess = value
        End Set
    End Property
    Private _SelectedNode As Integer
    ''' <summary>
    ''' Filter compared against each ACT record's NodeSA, where a negative value selects every
    ''' record. Setting it rebuilds _SelectedRecords from scratch and puts the cursor at index 0.
    ''' </summary>
    Public Property SelectedNode As Integer
        Get
            Return _SelectedNode
        End Get
        Set(value As Integer)
            _SelectedNode = value
            Me.CurrentIndex = 0
            _SelectedRecords = New Dictionary(Of Integer, SortedList(Of Integer, FailRecord))
            For Each key As Integer In _CUNodes
                ' The negative branch stores the same list objects as _Records, so later Add calls
                ' show up in the selection. The filtered branch builds new lists that stay a
                ' snapshot until SelectedNode is set again.
                If (_SelectedNode < 0) Then
                    If (_Records.ContainsKey(key)) Then
                        _SelectedRecords.Add(key, _Records(key))
                    End If
                Else
                    ' Filtered lists keep the original keys, so they can have gaps: records 1, 2,
                    ' 3 with NodeSA 5, 7, 5 filtered by 5 give keys 1 and 3. A node with no match
                    ' gets no entry, which is why other members check ContainsKey.
                    For Each rec As KeyValuePair(Of Integer, FailRecord) In Me.Records(key)
                        ' The cast expects every record stored under an ACT node to be a
                        ' FailRecordACT.
                        If (CType(rec.Value, FailRecordACT).NodeSA = _SelectedNode) Then
                            If (_SelectedRecords.ContainsKey(key)) Then
                                _SelectedRecords(key).Add(rec.Key, rec.Value)
                            Else
                                _SelectedRecords.Add(key, New SortedList(Of Integer, FailRecord) From {{rec.Key, rec.Value}})
                            End If
                        End If
                    Next
                End If
            Next
        End Set
    End Property
    Private _CurrentNode As Integer
    ''' <summary>
    ''' Changing the node leaves CurrentIndex as it was, so the old position carries over until
    ''' CurrentLatest or CurrentKey repositions it.
    ''' </summary>
    Public Property CurrentNode As Integer
        Get
            Return _CurrentNode
        End Get
        Set(value As Integer)
            _CurrentNode = value
        End Set
    End Property
    ''' <summary>
    ''' Key of the record under the cursor, read from the selection for ACT nodes and from the
    ''' channel list otherwise; -1 when the node is in neither.
    ''' </summary>
    Public Property CurrentKey As Integer
        Get
            If (_CUNodes.Contains(Me.CurrentNode)) Then
                Return _SelectedRecords(Me.CurrentNode).ElementAt(Me.CurrentIndex).Key
            ElseIf (_CHRecords.ContainsKey(Me.CurrentNode)) Then
                Return _CHRecords(Me.CurrentNode).ElementAt(Me.CurrentIndex).Key
            End If
            Return -1
        End Get
        Set(value As Integer)
            LogEntry(Level.DBG, Me.CurrentNode.ToString & ":" & value.ToString, "CurrentKey")
            If (_CUNodes.Contains(Me.CurrentNode)) Then
                ' IndexOfKey gives -1 for a key not in the list, which leaves CurrentIndex at -1
                ' and makes CurrentNo report 0.
                Me.CurrentIndex = _SelectedRecords(Me.CurrentNode).IndexOfKey(value)
            ElseIf (_CHRecords.ContainsKey(Me.CurrentNode)) Then
                Me.CurrentIndex = _CHRecords(Me.CurrentNode).IndexOfKey(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' ACT-node records per node, each list keyed 1..Count. Add only appends and clearing drops
    ''' whole lists, so the keys stay contiguous.
    ''' </summary>
    Private _Records As New Dictionary(Of Integer, SortedList(Of Integer, FailRecord))
    ''' <summary>
    ''' A node with no records gets a fresh empty list, so anything added to that result is not
    ''' stored.
    ''' </summary>
    Default Public ReadOnly Property Records(CU As Integer) As SortedList(Of Integer, FailRecord)
        Get
            If (_Records.ContainsKey(CU)) Then
                Return _Records(CU)
            End If
            Return New SortedList(Of Integer, FailRecord)
        End Get
    End Property
    Private _SelectedRecords As Dictionary(Of Integer, SortedList(Of Integer, FailRecord))
    ''' <summary>
    ''' Zero-based cursor position in the current node's list. The constructors start it at -1 and
    ''' SelectedNode resets it to 0.
    ''' </summary>
    Private CurrentIndex As Integer
    ''' <summary>
    ''' Non-ACT (channel) records per node, keyed the same way as _Records; the cursor reads these
    ''' directly, with no filter.
    ''' </summary>
    Private _CHRecords As New Dictionary(Of Integer, SortedList(Of Integer, FailRecordRC))
    Public ReadOnly Property CHRecords(CH As Integer) As SortedList(Of Integer, FailRecordRC)
        Get
            If (_CHRecords.ContainsKey(CH)) Then
                Return _CHRecords(CH)
            End If
            Return New SortedList(Of Integer, FailRecordRC)
        End Get
    End Property
    ''' <summary>
    ''' Node numbers whose NodeTypes entry is "ACT". Membership decides which dictionary Add and
    ''' every cursor member use.
    ''' </summary>
    Private _CUNodes As New List(Of Integer)
    Public ReadOnly Property FileName As String
        Get
            ' System name from AppInfo, then the process, then the local time as yyyyMMddHHmmss,
            ' joined by underscores; the PathName constructor matches the first part.
            Return AppInfo(_SystemCode) & "_" & ExecProcess.ToString() & "_" & Now.ToString("yyyyMMddHHmmss")
        End Get
    End Property
    Public ReadOnly Property SAList As List(Of KeyValuePair(Of Integer, String))
        Get
            ' Keyed by AppInfo.SANo so the result comes out ordered by it, and each SANo appears
            ' once, with the first code seen winning. Each pair holds the NodeSA code that
            ' SelectedNode filters on, and the -1 entry leads to its select-all branch.
            Dim result As New SortedList(Of Integer, KeyValuePair(Of Integer, String))
            result.Add(-1, New KeyValuePair(Of Integer, String)(-1, My.Resources.LogMessages.SelectAll))
            For Each cu In _CUNodes
                If (_Records.ContainsKey(cu)) Then
                    For Each record In _Records(cu).Values
                        Dim code As Integer = CType(record, FailRecordACT).NodeSA
                        If Not (result.ContainsKey(AppInfo.SANo(code))) Then
                            result.Add(AppInfo.SANo(code), New KeyValuePair(Of Integer, String)(code, AppInfo.SAName(code)))
                        End If
                    Next
                End If
            Next
            Return result.Values.ToList
        End Get
    End Property
    ''' <summary>
    ''' Counts every stored record regardless of the selection. Example: ACT nodes with 3 and 2
    ''' records plus a channel with 4 give 5, or 9 when Flag is True.
    ''' </summary>
    Public ReadOnly Property TotalCount(Optional Flag As Boolean = False) As Integer
        Get
            Dim result As Integer = 0
            For Each nodeRecords In _Records.Values
                result += nodeRecords.Count
            Next
            If (Flag) Then
                For Each nodeRecords In _CHRecords.Values
                    result += nodeRecords.Count
                Next
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' For ACT nodes this counts only the filtered selection; for channel nodes it counts the whole
    ''' list.
    ''' </summary>
    Public ReadOnly Property SelectedCount As Integer
        Get
            If (_CUNodes.Contains(Me.CurrentNode)) Then
                If (_SelectedRecords.ContainsKey(Me.CurrentNode)) Then
                    Return _SelectedRecords(Me.CurrentNode).Count
                End If
            ElseIf (_CHRecords.ContainsKey(Me.CurrentNode)) Then
                Return _CHRecords(Me.CurrentNode).Count
            End If
            Return 0
        End Get
    End Property
    ''' <summary>
    ''' One-based position for display, with 0 when there is nothing to show. Index 2 in a list of 5
    ''' reads as 3.
    ''' </summary>
    Public ReadOnly Property CurrentNo As Integer
        Get
            If (_CUNodes.Contains(Me.CurrentNode)) Then
                If Not (_SelectedRecords.ContainsKey(Me.CurrentNode)) Then
                    Return 0
                ElseIf (_SelectedRecords(Me.CurrentNode).Count = 0) Then
                    Return 0
                End If
            ElseIf (Not _CHRecords.ContainsKey(Me.CurrentNode)) Then
                Return 0
            ElseIf (_CHRecords(Me.CurrentNode).Count = 0) Then
                Return 0
            End If
            Return Me.CurrentIndex + 1
        End Get
    End Property
    Public Property CollectTime As DateTime
    Public Property OutputTime As DateTime
    ''' <summary>
    ''' ACT nodes get an extra "type" column with the actuator name, while channel nodes get three
    ''' columns. Every early return still yields the columns.
    ''' </summary>
    Public ReadOnly Property ListTable(Optional Node As Integer = 0) As DataTable
        Get
            Dim result As New DataTable
            ' Works on the Node argument rather than CurrentNode. ACT rows come from the
            ' selection, so the SelectedNode filter applies here.
            If (_CUNodes.Contains(Node)) Then
                result.Columns.Add("key")
                result.Columns.Add("time")
                result.Columns.Add("code")
                result.Columns.Add("type")
                If (IsNothing(_SelectedRecords)) Then
                    Return result
                ElseIf Not (_SelectedRecords.ContainsKey(Node)) Then
                    Return result
                ElseIf (IsNothing(_SelectedRecords(Node))) Then
                    Return result
                ElseIf (_SelectedRecords(Node).Count = 0) Then
                    Return result
                End If
                ' PreRecordACT indexes _Records(Node) directly. This guard covers a node cleared
                ' by ClearRecords while the selection still holds its list.
                If (_Records.ContainsKey(Node)) Then
                    For Each item In _SelectedRecords(Node)
                        Dim row As DataRow
                        row = result.NewRow
                        row("key") = item.Key
                        row("time") = FailRecord.IntervalString(item.Value.UsageTime, True)
                        ' The code column passes the record's default property its neighbour from
                        ' PreRecordACT. That neighbour comes from the unfiltered list, so under a
                        ' filter it may be a record not shown in this table.
                        row("code") = item.Value(PreRecordACT(Node, item.Key))
                        row("type") = AppInfo.SAName(CType(item.Value, FailRecordACT).NodeSA)
                        result.Rows.Add(row)
                    Next
                End If
            Else
                result.Columns.Add("key")
                result.Columns.Add("time")
                result.Columns.Add("code")
                If (Not _CHRecords.ContainsKey(Node)) Then
                    Return result
                ElseIf (_CHRecords(Node).Count = 0) Then
                    Return result
                End If
                For Each item In _CHRecords(Node)
                    Dim row As DataRow
                    row = result.NewRow
                    row("key") = item.Key
                    row("time") = FailRecord.IntervalString(item.Value.UsageTime, True)
                    ' Channel rows use PreRecordRC the same way, over the channel list, which has
                    ' no filter.
                    row("code") = item.Value(PreRecordRC(Node, item.Key))
                    result.Rows.Add(row)
                Next
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SystemTable As DataTable
        Get
            Dim result As New DataTable
            result.Columns.Add("title")
            result.Columns.Add("contents")
            If (_CUNodes.Contains(Me.CurrentNode)) Then
                ' When the cursor has no record, only the two columns come back, with no rows.
                If (Not _SelectedRecords.ContainsKey(Me.CurrentNode)) OrElse (_SelectedRecords(Me.CurrentNode).Count <= Me.CurrentIndex) Then
                    Return result
                End If
            ElseIf (Not _CHRecords.ContainsKey(Me.CurrentNode)) Then
                Return result
            ElseIf (_CHRecords(Me.CurrentNode).Count <= Me.CurrentIndex) Then
                Return result
            End If
            Dim row = result.NewRow
            row("title") = My.Resources.LogMessages.T_System
            Dim contents As String = "---"
            Dim rec As FailRecord
            ' Codes other than 0 and 5 to 8 keep the "---" placeholder.
            Select Case (_SystemCode)
                Case 0
                    contents = My.Resources.LogMessages.T_NotSet
                Case 5
                    contents = My.Resources.LogMessages.T_Ke4xg
                Case 6
                    contents = My.Resources.LogMessages.T_Ke5xg
                Case 7
                    contents = My.Resources.LogMessages.T_Ke6xg
                Case 8
                    contents = My.Resources.LogMessages.T_Ke7xg
            End Select
            row("contents") = contents
            result.Rows.Add(row)
            If (_CUNodes.Contains(Me.CurrentNode)) Then
                rec = _SelectedRecords(Me.CurrentNode).ElementAt(Me.CurrentIndex).Value
            Else
                rec = _CHRecords(Me.CurrentNode).ElementAt(Me.CurrentIndex).Value
            End If
            row = result.NewRow
            row("title") = My.Resources.LogMessages.T_Serial
            row("contents") = rec.Serial
            result.Rows.Add(row)
            row = result.NewRow
            row("title") = My.Resources.LogMessages.T_LogType
            ' The label depends only on the index: 0 gives E_Latest, 1 gives E_1, and 3, for
            ' example, gives E_2 formatted with 3.
            Select Case (Me.CurrentIndex)
                Case 0
                    row("contents") = My.Resources.LogMessages.E_Latest
                Case 1
                    row("contents") = My.Resources.LogMessages.E_1
                Case Else
                    row("contents") = String.Format(My.Resources.LogMessages.E_2, Me.CurrentIndex)
            End Select
            result.Rows.Add(row)
            row = result.NewRow
            row("title") = My.Resources.LogMessages.T_Time
            ' Passes False to IntervalString here, where ListTable passes True.
            row("contents") = FailRecord.IntervalString(rec.UsageTime, False)
            result.Rows.Add(row)
            Return result
        End Get
    End Property
    Public ReadOnly Property SystemTableR As DataTable
        Get
            Dim result As New DataTable
            result.Columns.Add("title")
            result.Columns.Add("contents")
            If (_CUNodes.Contains(Me.CurrentNode)) Then
                If (Not _SelectedRecords.ContainsKey(Me.CurrentNode)) OrElse (_SelectedRecords(Me.CurrentNode).Count <= Me.CurrentIndex) Then
                    Return result
                End If
            ElseIf Not (_CHRecords.ContainsKey(Me.CurrentNode)) Then
                Return result
            ElseIf (_CHRecords(Me.CurrentNode).Count <= Me.CurrentIndex) Then
                Return result
            End If
            Dim row = result.NewRow
            Dim rec As FailRecord
            If (_CUNodes.Contains(Me.CurrentNode)) Then
                rec = _SelectedRecords(Me.CurrentNode).ElementAt(Me.CurrentIndex).Value
            Else
                rec = _CHRecords(Me.CurrentNode).ElementAt(Me.CurrentIndex).Value
            End If
            ' Branches on NodeKey of the record's own Node, a separate lookup from the _CUNodes
            ' membership that chose the list.
            If (AppInfo.NodeKey(rec.Node) = "ACT") Then
                row = result.NewRow
                row("title") = My.Resources.LogMessages.T_Nodes
                Dim contents As String = ""
                With CType(rec, FailRecordACT)
                    ' Joins name/version pairs, so (A, 1) and (B, 2) give "A Ver.1 / B Ver.2". The
                    ' separator is added only once contents is non-empty.
                    For Each nodeinfo In .CUVersions
                        If Not (String.IsNullOrEmpty(contents)) Then
                            contents &= " / "
                        End If
                        contents &= nodeinfo.Item1 & " Ver." & nodeinfo.Item2
                    Next
                End With
                row("contents") = contents
                result.Rows.Add(row)
                row = result.NewRow
                ' The empty title makes the Versions row read as a continuation of the T_Nodes row
                ' above it.
                row("title") = ""
                contents = ""
                With CType(rec, FailRecordACT)
                    For Each nodeinfo In .Versions
                        If Not (String.IsNullOrEmpty(contents)) Then
                            contents &= " / "
                        End If
                        contents &= nodeinfo.Item1 & " Ver." & nodeinfo.Item2
                    Next
                End With
                row("contents") = contents
                result.Rows.Add(row)
                row = result.NewRow
                row("title") = My.Resources.LogMessages.T_ACT
                row("contents") = AppInfo.SAName(CType(rec, FailRecordACT).NodeSA)
                result.Rows.Add(row)
            Else
                row = result.NewRow
                row("title") = My.Resources.LogMessages.T_Node
                row("contents") = AppInfo.NodeName(rec.Node) & " Ver." & rec.Version
                result.Rows.Add(row)
                row = result.NewRow
                row("title") = My.Resources.LogMessages.T_ACT
                row("contents") = AppInfo.SAName(CType(rec, FailRecordRC).Device)
                result.Rows.Add(row)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property DipSWTable As DataTable
        Get
            ' Falls back to an empty FailRecordACT, so a table is returned even when the cursor is
            ' not on an ACT record.
            Dim rec As New FailRecordACT
            If (_CUNodes.Contains(Me.CurrentNode)) Then
                If (_SelectedRecords(Me.CurrentNode).Count > Me.CurrentIndex) Then
                    If (AppInfo.NodeKey(Me.CurrentNode) = "ACT") Then
                        rec = _SelectedRecords(Me.CurrentNode).ElementAt(Me.CurrentIndex).Value
                    End If
                End If
            End If
            Return rec.DipSWTable
        End Get
    End Property
    Public ReadOnly Property SettingTable As DataTable
        Get
            ' Same fallback as DipSWTable, with an added ContainsKey check on the selection.
            Dim rec As New FailRecordACT
            If (_CUNodes.Contains(Me.CurrentNode)) Then
                If (_SelectedRecords.ContainsKey(Me.CurrentNode)) AndAlso (_SelectedRecords(Me.CurrentNode).Count > Me.CurrentIndex) Then
                    If (AppInfo.NodeKey(Me.CurrentNode) = "ACT") Then
                        rec = _SelectedRecords(Me.CurrentNode).ElementAt(Me.CurrentIndex).Value
                    End If
                End If
            End If
            Return rec.SettingTable
        End Get
    End Property
    Public ReadOnly Property ContentsTable As DataTable
        Get
            ' Falls back to an empty FailRecord, and passes SystemCode through to the record's
            ' table builder.
            Dim rec As New FailRecord
            If (_CUNodes.Contains(Me.CurrentNode)) Then
                If (_SelectedRecords.ContainsKey(Me.CurrentNode)) AndAlso (_SelectedRecords(Me.CurrentNode).Count > Me.CurrentIndex) Then
                    rec = _SelectedRecords(Me.CurrentNode).ElementAt(Me.CurrentIndex).Value
                End If
            ElseIf (_CHRecords.ContainsKey(Me.CurrentNode)) Then
                If (_CHRecords(Me.CurrentNode).Count > Me.CurrentIndex) Then
                    rec = _CHRecords(Me.CurrentNode).ElementAt(Me.CurrentIndex).Value
                End If
            End If
            Return rec.ContentsTable(Me.SystemCode)
        End Get
    End Property
    ''' <summary>
    ''' Returns the entry after Key in the node's full list, which is the record added right after
    ''' it, or Nothing for the last entry. With keys 1, 2, 3: Key 1 gives record 2, and Key 3 gives
    ''' 3 &gt; 3, which is false, so Nothing.
    ''' </summary>
    Private ReadOnly Property PreRecordACT(Node As Integer, Key As Integer) As FailRecord
        Get
            Dim result As FailRecord = Nothing
            Dim pos As Integer = _Records(Node).IndexOfKey(Key)
            If (_Records(Node).Count > pos + 1) Then
                result = _Records(Node).Values(pos + 1)
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Same neighbour rule as PreRecordACT, applied to the channel list.
    ''' </summary>
    Private ReadOnly Property PreRecordRC(Node As Integer, Key As Integer) As FailRecord
        Get
            Dim result As FailRecord = Nothing
            Dim pos As Integer = _CHRecords(Node).IndexOfKey(Key)
            If (_CHRecords(Node).Count > pos + 1) Then
                result = _CHRecords(Node).Values(pos + 1)
            End If
            Return result
        End Get
    End Property

    Public Sub New()
        _SystemCode = 0
        ' -1 means no filter until SelectedNode is assigned, but _SelectedRecords is still Nothing
        ' at this point.
        _SelectedNode = -1
        Me.CurrentIndex = -1
        Me.CurrentNode = 0
        For Each node In AppInfo.NodeTypes
            If (node.Value.Item1 = "ACT") Then
                _CUNodes.Add(node.Key)
            End If
        Next
    End Sub
    Public Sub New(PathName As String)
        _SystemCode = 0
        _SelectedNode = -1
        Me.CurrentIndex = -1
        Me.CurrentNode = 0
        ' Takes the file name without its extension and splits it at underscores; only the first
        ' part is used.
        Dim nameParts = System.IO.Path.GetFileNameWithoutExtension(PathName).Split("_"c)
        For Each key In AppInfo.Systems.Keys
            ' The last matching system wins. With no match SystemCode stays 0, so IsNew returns
            ' True.
            If (AppInfo.Systems(key).Item1 = nameParts(0)) Then
                Me.SystemCode = key
            End If
        Next
        For Each node In AppInfo.NodeTypes
            If (node.Value.Item1 = "ACT") Then
                _CUNodes.Add(node.Key)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Shares _CUNodes and both record dictionaries with target, so Add and Clear calls on either
    ''' instance are seen by both. Selection and cursor start fresh, with _SelectedRecords Nothing.
    ''' </summary>
    Public Sub New(target As FailRecords)
        _SystemCode = target.SystemCode
        _SelectedNode = -1
        Me.CurrentIndex = -1
        Me.CurrentNode = 0
        Me.ExecProcess = target.ExecProcess
        _CUNodes = target._CUNodes
        _Records = target._Records
        _CHRecords = target._CHRecords
    End Sub
    Public Function IsNew() As Boolean Implements ICommand.IsNew
        Return (_SystemCode = 0)
    End Function
    Public Sub Add(Data As Byte(), Len As Integer) Implements ICommand.Add
        ' Create can return Nothing; such data is dropped without a record.
        Dim record = FailRecord.Create(Data, Len)
        If Not (IsNothing(record)) Then
            If (_CUNodes.Contains(record.Node)) Then
                If (_Records.ContainsKey(record.Node)) Then
                    ' The new key is Count + 1, so three records on one node get keys 1, 2, 3, and
                    ' numbering restarts at 1 after that node is cleared.
                    Dim cnt = _Records(record.Node).Count
                    _Records(record.Node).Add(cnt + 1, record)
                Else
                    _Records.Add(record.Node, New SortedList(Of Integer, FailRecord) From {{1, record}})
                End If
            Else
                If (_CHRecords.ContainsKey(record.Node)) Then
                    Dim cnt = _CHRecords(record.Node).Count
                    ' Every record not on an ACT node is cast to FailRecordRC.
                    _CHRecords(record.Node).Add(cnt + 1, CType(record, FailRecordRC))
                Else
                    _CHRecords.Add(record.Node, New SortedList(Of Integer, FailRecordRC) From {{1, CType(record, FailRecordRC)}})
                End If
            End If
        End If
    End Sub
    Public Function CommandData(Data() As Byte, Pos As Integer) As Integer Implements ICommand.CommandData
        ' Ignores its arguments and always returns 0.
        Return 0
    End Function
    ''' <summary>
    ''' A negative CH clears every ACT node. _SelectedRecords is left as is, so the selection keeps
    ''' the removed lists until SelectedNode is assigned again.
    ''' </summary>
    Public Sub ClearRecords(Optional CH As Integer = -1)
        If (CH < 0) Then
            _Records.Clear()
        ElseIf (_Records.ContainsKey(CH)) Then
            _Records.Remove(CH)
        End If
    End Sub
    ''' <summary>
    ''' The cursor reads channel lists directly, so clearing takes effect at once; CurrentIndex is
    ''' not reset.
    ''' </summary>
    Public Sub ClearCHRecords(Optional CH As Integer = -1)
        If (CH < 0) Then
            _CHRecords.Clear()
        ElseIf (_CHRecords.ContainsKey(CH)) Then
            _CHRecords.Remove(CH)
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the cursor actually moved to index 0, and False when it was already
    ''' there or the list is empty or missing.
    ''' </summary>
    Public Function CurrentLatest() As Boolean
        If (_CUNodes.Contains(Me.CurrentNode)) Then
            If (_SelectedRecords.ContainsKey(Me.CurrentNode)) Then
                If (_SelectedRecords(Me.CurrentNode).Count > 0) Then
                    If Not (Me.CurrentIndex = 0) Then
                        Me.CurrentIndex = 0
                        Return True
                    End If
                End If
            End If
        ElseIf (_CHRecords.ContainsKey(Me.CurrentNode)) Then
            If (_CHRecords(Me.CurrentNode).Count > 0) Then
                If Not (Me.CurrentIndex = 0) Then
                    Me.CurrentIndex = 0
                    Return True
                End If
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Declared As Integer, so True converts to -1 and False to 0. The check looks only at the
    ''' index, not at the node.
    ''' </summary>
    Public Function CurrentPrevious() As Integer
        If (Me.CurrentIndex > 0) Then
            Me.CurrentIndex -= 1
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Moves only while a next entry exists: with 3 records, index 1 moves to 2, but index 2 stays
    ''' because 3 &gt; 3 is false. Like CurrentPrevious, it returns -1 on a move and 0 otherwise.
    ''' </summary>
    Public Function CurrentNext() As Integer
        If (_CUNodes.Contains(Me.CurrentNode)) Then
            If (_SelectedRecords.ContainsKey(Me.CurrentNode)) Then
                If (_SelectedRecords(Me.CurrentNode).Count > Me.CurrentIndex + 1) Then
                    Me.CurrentIndex += 1
                    Return True
                End If
            End If
        ElseIf (_CHRecords.ContainsKey(Me.CurrentNode)) Then
            If (_CHRecords(Me.CurrentNode).Count > Me.CurrentIndex + 1) Then
                Me.CurrentIndex += 1
                Return True
            End If
        End If
        Return False
    End Function
End Class
