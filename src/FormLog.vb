' Runs the alarm log viewer: it fetches fail records through the modal DialogProgress, keeps them
' in the shared FailRecords held in Results, and shows them in one of two modes. DisplayList shows
' per-node grids (DisplayMode 1), and DisplayLog shows one record in detail (DisplayMode 2).
' Before DisplayLog runs, the caller must set Results.CurrentNode and Results.CurrentKey. While
' grids and combos are rebound, InitializeFlag is False so that their change handlers skip the
' events this raises. ButtonSave_Click writes ClosedXML workbooks and a raw .dat dump, and when
' DebugFlag is set and nothing is loaded it reads such a dump back in.
Imports ClosedXML.Excel

Public Class FormLog
    ''' <summary>
    ''' Stays Nothing until a fetch, clear or file load succeeds. Most handlers dereference it, so
    ''' they rely on the buttons that use them staying hidden until then.
    ''' </summary>
    Private Results As FailRecords
    ''' <summary>
    ''' False while Load or DisplayList rebinds controls. The SA combo and RowEnter handlers check
    ''' it so they ignore the selection changes that binding itself raises.
    ''' </summary>
    Private InitializeFlag As Boolean
    ''' <summary>
    ''' 0 means nothing is shown, 1 the list grids and 2 the detail view. The save, navigation and
    ''' SA combo handlers branch on it.
    ''' </summary>
    Private DisplayMode As Integer
    ''' <summary>
    ''' Tag of the grid last entered or double-clicked, which is a node key. It is reset to -1 after
    ''' every fetch or load, and ButtonDetail_Click then finds no grid until a row is entered again.
    ''' </summary>
    Private SelectedNode As Integer
    ''' <summary>
    ''' Set only by the Information query in Load. If that dialog does not return OK, it keeps the
    ''' Integer default of 0.
    ''' </summary>
    Private ConnectedNode As Integer
    ''' <summary>
    ''' Holds TabPageSetting while it is removed from TabControlLog, so that DisplayLog can add the
    ''' same page back later.
    ''' </summary>
    Private HidePage As TabPage
    ''' <summary>
    ''' Resets the form to the empty state, fills the combos from AppInfo, hides unconfigured
    ''' channel controls and asks the device for the connected node. It ends by enabling the change
    ''' handlers.
    ''' </summary>
    Private Sub FormLog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Results = Nothing
        InitializeFlag = False
        DisplayMode = 0
        PanelList.Visible = True
        PanelOperation.Visible = False
        PanelItemsCU.Visible = False
        LabelBorder.Visible = False
        PanelItemsCH.Visible = False
        PanelLog.Visible = False
        Dim SAList As New List(Of KeyValuePair(Of Integer, String))
        ' A blank entry keyed -1 goes first, so the SA combos start on an empty choice until
        ' DisplayList rebinds them to Results.SAList.
        SAList.Insert(0, New KeyValuePair(Of Integer, String)(-1, ""))
        For Each sa In ModuleCommon.AppInfo.SATypes
            SAList.Add(New KeyValuePair(Of Integer, String)(sa.Key, sa.Value.Item2))
        Next
        ' Both SA combos are bound to the same list object. Controls on one form that share a data
        ' source also share its position, so selecting in one combo moves the other too.
        ComboListSA.DataSource = SAList
        ComboListSA.DisplayMember = "Value"
        ComboListSA.ValueMember = "Key"
        ComboLogSA.DataSource = SAList
        ComboLogSA.DisplayMember = "Value"
        ComboLogSA.ValueMember = "Key"

        ' ACT nodes are added first and RC nodes after them. ButtonLogCH_Click splits on the combo
        ' index, so it relies on this order.
        Dim Nodes As New List(Of KeyValuePair(Of Integer, String))
        For Each node In ModuleCommon.AppInfo.NodeTypes
            If node.Value.Item1 = "ACT" Then
                Nodes.Add(New KeyValuePair(Of Integer, String)(node.Key, node.Value.Item2))
            End If
        Next
        For Each node In ModuleCommon.AppInfo.NodeTypes
            If node.Value.Item1 = "RC" Then
                Nodes.Add(New KeyValuePair(Of Integer, String)(node.Key, node.Value.Item2))
            End If
        Next
        ComboLogCH.DataSource = Nodes
        ComboLogCH.DisplayMember = "Value"
        ComboLogCH.ValueMember = "Key"
        ' With no initial choice, ButtonLogCH_Click and ButtonRetCH_Click do nothing until the
        ' user picks an entry.
        ComboLogCH.SelectedIndex = -1
        ' A separate copy of the list gives this combo its own position. Otherwise it would move
        ' together with ComboLogCH.
        ComboRetCH.DataSource = New List(Of KeyValuePair(Of Integer, String))(Nodes)
        ComboRetCH.DisplayMember = "Value"
        ComboRetCH.ValueMember = "Key"
        ComboRetCH.SelectedIndex = -1

        For Each item As Control In PanelItemsCH.Controls
            ' Labels and grids in the channel panel whose Tag is not a configured node key are
            ' hidden. Other control types are left as they are.
            If ((TypeOf item Is Label) Or TypeOf item Is DataGridView) AndAlso Not ModuleCommon.AppInfo.NodeTypes.ContainsKey(item.Tag) Then
                item.Visible = False
            End If
        Next

        ' These flags switch optional features on or off. ButtonSave is later shown or hidden
        ' again by DisplayList and DisplayLog depending on the record count and the mode.
        GroupRet.Visible = ModuleCommon.AppInfo.ReturnFlag
        LabelCounter.Visible = ModuleCommon.AppInfo.CountFlag
        ButtonSave.Visible = ModuleCommon.AppInfo.DebugFlag
        ButtonClear.Visible = ModuleCommon.AppInfo.DebugFlag
        ButtonLatest.Visible = False
        ButtonPrevious.Visible = False
        ButtonNext.Visible = False

        Dim Info As New InfoRecord
        ' Blocks until the Information query with INF_CONNECTED finishes. The connected node is
        ' copied both to this form and to ModuleCommon.ConnectNode for other code.
        Using ProcessDialog As New DialogProgress
            ProcessDialog.ExecProcess = CollectControl.Process.Information
            ProcessDialog.ExecInformation = CollectControl.INF_CONNECTED
            ProcessDialog.Results = New InfoRecord
            If ProcessDialog.ShowDialog() = DialogResult.OK Then
                Info = ProcessDialog.Results
                ConnectedNode = Info.ConnectedNode
                ModuleCommon.ConnectNode = ConnectedNode
            End If
        End Using

        ' Maps the stored culture name to a combo position. Any other name leaves the combo
        ' unchanged. Setting SelectedIndex from code does not raise SelectionChangeCommitted, so
        ' the resource texts are not reloaded here.
        Select Case ModuleCommon.AppInfo.Language
            Case "ja-JP"
                ComboLanguage.SelectedIndex = 0
            Case "en-US"
                ComboLanguage.SelectedIndex = 1
            Case "zh-CN"
                ComboLanguage.SelectedIndex = 2
        End Select

        ' From here on, combo and grid events are handled.
        InitializeFlag = True
    End Sub
    ''' <summary>
    ''' Asks for confirmation and then runs the Clear process for ExecCH 0. Declining exits before
    ''' anything is sent.
    ''' </summary>
    Private Sub ButtonClear_Click(sender As Object, e As EventArgs) Handles ButtonClear.Click
        Using ClearCheckDialog As New DialogMessage
            ClearCheckDialog.Text = My.Application.Info.Title
            ClearCheckDialog.TextBox1.Text = My.Resources.LogMessages.ClearCheck
            ClearCheckDialog.Yes_Button.Visible = True
            ClearCheckDialog.No_Button.Visible = True
            ClearCheckDialog.Yes_Button.Text = My.Resources.LogMessages.T_Yes
            ClearCheckDialog.No_Button.Text = My.Resources.LogMessages.T_No
            If ClearCheckDialog.ShowDialog() <> DialogResult.Yes Then
                Exit Sub
            End If
        End Using

        Using ClearDialog As New DialogProgress
            ClearDialog.ExecProcess = CollectControl.Process.Clear
            ClearDialog.ExecCH = 0
            ClearDialog.Results = New FailRecords
            ' On success the dialog's FailRecords replaces Results and the form returns to the
            ' empty mode 0 with Save hidden. On failure the form and Results stay as they were.
            If ClearDialog.ShowDialog() = DialogResult.OK Then
                Results = ClearDialog.Results
                DisplayMode = 0
                PanelList.Visible = True
                PanelOperation.Visible = False
                PanelItemsCU.Visible = False
                LabelBorder.Visible = False
                PanelItemsCH.Visible = False
                PanelLog.Visible = False
                ButtonSave.Visible = False
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Fetches everything with LogAll into a new FailRecords that replaces Results as a whole.
    ''' DisplayList then runs with CH -1, so every grid and both SA combos are rebound.
    ''' </summary>
    Private Sub ButtonLog_Click(sender As Object, e As EventArgs) Handles ButtonLog.Click
        Using LogDialog As New DialogProgress
            LogDialog.ExecProcess = CollectControl.Process.LogAll
            LogDialog.ExecCH = -1
            LogDialog.Results = New FailRecords
            If LogDialog.ShowDialog() = DialogResult.OK Then
                Results = LogDialog.Results
                Results.SelectedNode = -1
                SelectedNode = -1
                DisplayList()
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Fetches node 0 into the existing Results, so records already held for other nodes stay and
    ''' show again in DisplayList.
    ''' </summary>
    Private Sub ButtonMain_Click(sender As Object, e As EventArgs) Handles ButtonMain.Click
        Using LogDialog As New DialogProgress
            If IsNothing(Results) Then
                Results = New FailRecords
            End If
            ' Only node 0's records are cleared, and this happens before the dialog runs, so they
            ' are gone whatever the dialog returns. Other nodes' records are kept.
            Results.ClearRecords(0)
            LogDialog.ExecProcess = CollectControl.Process.Log
            LogDialog.ExecCH = 0
            ' The dialog is given the same object that the form keeps, so it fills Results in
            ' place and nothing needs to be copied back.
            LogDialog.Results = Results
            If LogDialog.ShowDialog() = DialogResult.OK Then
                Results.SelectedNode = -1
                SelectedNode = -1
                DisplayList()
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Runs the same Log process as ButtonMain_Click but with ExecCH -1, after clearing the channel
    ''' records with the parameterless overload.
    ''' </summary>
    Private Sub ButtonCH_Click(sender As Object, e As EventArgs) Handles ButtonCH.Click
        Using LogDialog As New DialogProgress
            If IsNothing(Results) Then
                Results = New FailRecords
            End If
            ' Only channel records are cleared.
            Results.ClearCHRecords()
            LogDialog.ExecProcess = CollectControl.Process.Log
            ' An ExecCH of -1 is passed here, whereas ButtonMain_Click passes 0 and
            ' ButtonLogCH_Click passes the chosen key.
            LogDialog.ExecCH = -1
            LogDialog.Results = Results
            If LogDialog.ShowDialog() = DialogResult.OK Then
                Results.SelectedNode = -1
                SelectedNode = -1
                DisplayList()
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Fetches the node chosen in ComboLogCH into the existing Results. The clear call depends only
    ''' on the combo position.
    ''' </summary>
    Private Sub ButtonLogCH_Click(sender As Object, e As EventArgs) Handles ButtonLogCH.Click
        If ComboLogCH.SelectedIndex >= 0 Then
            Using LogDialog As New DialogProgress
                ' Indexes 0 to 3 go to ClearRecords and every later index to ClearCHRecords,
                ' always with the selected key. For example, index 5 calls ClearCHRecords with the
                ' key of the sixth entry. With more or fewer than four ACT nodes, this position
                ' split no longer follows the ACT/RC boundary.
                If ComboLogCH.SelectedIndex >= 0 And ComboLogCH.SelectedIndex <= 3 Then
                    If IsNothing(Results) Then
                        Results = New FailRecords
                    End If
                    ' SelectedValue is an Object holding the node key, and it is converted
                    ' implicitly to the Integer parameter.
                    Results.ClearRecords(ComboLogCH.SelectedValue)
                    LogDialog.ExecProcess = CollectControl.Process.Log
                    LogDialog.ExecCH = ComboLogCH.SelectedValue
                    LogDialog.Results = Results
                    If LogDialog.ShowDialog() = DialogResult.OK Then
                        Results.SelectedNode = -1
                        SelectedNode = -1
                        DisplayList()
                    End If
                Else
                    If IsNothing(Results) Then
                        Results = New FailRecords
                    End If
                    Results.ClearCHRecords(ComboLogCH.SelectedValue)
                    LogDialog.ExecProcess = CollectControl.Process.Log
                    LogDialog.ExecCH = ComboLogCH.SelectedValue
                    LogDialog.Results = Results
                    If LogDialog.ShowDialog() = DialogResult.OK Then
                        Results.SelectedNode = -1
                        SelectedNode = -1
                        DisplayList()
                    End If
                End If

            End Using
        End If
    End Sub
    ''' <summary>
    ''' Fetches the Returned records for the node chosen in ComboRetCH. Nothing happens while no
    ''' entry is selected.
    ''' </summary>
    Private Sub ButtonRetCH_Click(sender As Object, e As EventArgs) Handles ButtonRetCH.Click
        If ComboRetCH.SelectedIndex >= 0 Then
            Using LogDialog As New DialogProgress
                ' Returned records replace Results entirely.
                LogDialog.ExecProcess = CollectControl.Process.Returned
                LogDialog.ExecCH = ComboRetCH.SelectedValue
                LogDialog.Results = New FailRecords
                If LogDialog.ShowDialog() = DialogResult.OK Then
                    Results = LogDialog.Results
                    Results.SelectedNode = -1
                    SelectedNode = -1
                    DisplayList()
                End If
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Opens the troubleshooting PDF that matches the current UI culture. Only ja-JP selects the
    ''' Japanese file, and every other culture, zh-CN included, opens the English one. The file name
    ''' is resolved against "./".
    ''' </summary>
    Private Sub ButtonHelp_Click(sender As Object, e As EventArgs) Handles ButtonHelp.Click
        Try
            Dim currentUICulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentUICulture
            Using OpenPdf As New Process
                With OpenPdf
                    .StartInfo.FileName = If(currentUICulture.Name = "ja-JP",
                                             "TroubleShootingSheet_jp.pdf", "TroubleShootingSheet_en.pdf")
                    .StartInfo.WorkingDirectory = "./"
                    .StartInfo.Verb = "open"
                    .Start()
                End With
            End Using
        Catch ex As Exception
            LogEntry(Level.ERR, ex.Message, "FormLog.ButtonHelp_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the detail view for the single selected row of the grid that SelectedNode points to.
    ''' With no row or several rows selected, or with SelectedNode at -1, targetItem stays Nothing
    ''' and the view does not change.
    ''' </summary>
    Private Sub ButtonDetail_Click(sender As Object, e As EventArgs) Handles ButtonDetail.Click
        Dim targetItem As DataRowView = Nothing
        Select Case SelectedNode
            Case 0
                If ViewPORT.SelectedRows.Count = 1 Then
                    targetItem = ViewPORT.SelectedRows(0).DataBoundItem
                End If
            Case 5
                If ViewSTBD.SelectedRows.Count = 1 Then
                    targetItem = ViewSTBD.SelectedRows(0).DataBoundItem
                End If
            Case 6
                If ViewCP.SelectedRows.Count = 1 Then
                    targetItem = ViewCP.SelectedRows(0).DataBoundItem
                End If
            Case 7
                If ViewCS.SelectedRows.Count = 1 Then
                    targetItem = ViewCS.SelectedRows(0).DataBoundItem
                End If
            Case 1
                If ViewCH1.SelectedRows.Count = 1 Then
                    targetItem = ViewCH1.SelectedRows(0).DataBoundItem
                End If
            Case 2
                If ViewCH2.SelectedRows.Count = 1 Then
                    targetItem = ViewCH2.SelectedRows(0).DataBoundItem
                End If
            Case 3
                If ViewCH3.SelectedRows.Count = 1 Then
                    targetItem = ViewCH3.SelectedRows(0).DataBoundItem
                End If
            Case 4
                If ViewCH4.SelectedRows.Count = 1 Then
                    targetItem = ViewCH4.SelectedRows(0).DataBoundItem
                End If
        End Select
        If Not IsNothing(targetItem) Then
            GroupCH.Visible = False
            GroupLanguage.Visible = False
            ' The SA filter is enabled for the unit nodes 0, 5, 6 and 7 and disabled for the
            ' channel grids. ViewList_CellDoubleClick enables it only for ConnectedNode.
            If SelectedNode = 0 Or SelectedNode = 5 Or SelectedNode = 6 Or SelectedNode = 7 Then
                ComboLogSA.Enabled = True
            Else
                ComboLogSA.Enabled = False
            End If
            ModuleCommon.LogEntry(Level.DBG, SelectedNode.ToString & ":" & targetItem("key"), "ButtonDetail_Click")
            Results.CurrentNode = SelectedNode
            ' The row's "key" column tells Results which record DisplayLog should render for
            ' CurrentNode.
            Results.CurrentKey = targetItem("key")
            DisplayLog()
        End If
    End Sub
    ''' <summary>
    ''' Returns from the detail view to the list and reselects the row of the record last shown.
    ''' </summary>
    Private Sub ButtonList_Click(sender As Object, e As EventArgs) Handles ButtonList.Click
        If SelectedNode = 0 Or SelectedNode = 5 Or SelectedNode = 6 Or SelectedNode = 7 Then
            ' For a unit node the unit grids are rebound with the current SA filter. Because CH is
            ' not negative, the SA combos keep their choice, and a channel grid is rebound only if
            ' ConnectedNode is between 1 and 4.
            DisplayList(ConnectedNode)
        Else
            ' For a channel node only the panels are switched back. The grids keep their binding
            ' and their contents.
            DisplayMode = 1
            PanelList.Visible = True
            PanelOperation.Visible = True
            PanelItemsCU.Visible = True
            LabelBorder.Visible = True
            PanelItemsCH.Visible = True
            PanelLog.Visible = False
            ButtonLog.Visible = True
            ButtonSave.Visible = True
            ButtonLatest.Visible = False
            ButtonPrevious.Visible = False
            ButtonNext.Visible = False

        End If
        GroupCH.Visible = True
        GroupLanguage.Visible = True
        ' CurrentNo is 1-based and 0 when there is no current record. For example, CurrentNo 3
        ' selects row index 2. Only the unit grids also scroll the row into view when it is off
        ' screen.
        If Results.CurrentNo > 0 Then
            Select Case SelectedNode
                Case 0
                    ViewPORT.Rows(Results.CurrentNo - 1).Selected = True
                    If Not ViewPORT.Rows(Results.CurrentNo - 1).Displayed Then
                        ViewPORT.FirstDisplayedScrollingRowIndex = Results.CurrentNo - 1
                    End If
                Case 5
                    ViewSTBD.Rows(Results.CurrentNo - 1).Selected = True
                    If Not ViewSTBD.Rows(Results.CurrentNo - 1).Displayed Then
                        ViewSTBD.FirstDisplayedScrollingRowIndex = Results.CurrentNo - 1
                    End If
                Case 6
                    ViewCP.Rows(Results.CurrentNo - 1).Selected = True
                    If Not ViewCP.Rows(Results.CurrentNo - 1).Displayed Then
                        ViewCP.FirstDisplayedScrollingRowIndex = Results.CurrentNo - 1
                    End If
                Case 7
                    ViewCS.Rows(Results.CurrentNo - 1).Selected = True
                    If Not ViewCS.Rows(Results.CurrentNo - 1).Displayed Then
                        ViewCS.FirstDisplayedScrollingRowIndex = Results.CurrentNo - 1
                    End If
                Case 1
                    ViewCH1.Rows(Results.CurrentNo - 1).Selected = True
                Case 2
                    ViewCH2.Rows(Results.CurrentNo - 1).Selected = True
                Case 3
                    ViewCH3.Rows(Results.CurrentNo - 1).Selected = True
                Case 4
                    ViewCH4.Rows(Results.CurrentNo - 1).Selected = True
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Has two roles. With no Results and DebugFlag set, it loads a .dat dump. With records held,
    ''' it saves them in a form that depends on DisplayMode.
    ''' </summary>
    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click
        If IsNothing(Results) Then
            If ModuleCommon.AppInfo.DebugFlag Then
                Dim targetFile As New OpenFileDialog
                If targetFile.ShowDialog() = DialogResult.OK Then
                    Try
                        Results = New FailRecords(targetFile.FileName)
                        ModuleCommon.SysCode = Results.SystemCode
                        ' Each record is read in two steps. First DAT_INDEX header bytes are read,
                        ' then RowSize on the first byte gives the full record length, and the
                        ' rest is read into the same buffer right after the header.
                        Using fs As New System.IO.FileStream(
                            targetFile.FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                            While True
                                ' A new COM_SIZE buffer is made for every record, so a record is
                                ' expected to be no longer than COM_SIZE.
                                Dim Raws As Byte() = New Byte(FailRecord.COM_SIZE - 1) {}
                                Dim Length As Integer = fs.Read(Raws, 0, FailRecord.DAT_INDEX)
                                ' A Read that returns 0 bytes at a record boundary marks the end
                                ' of the file.
                                If Length = 0 Then Exit While
                                Length = FailRecord.RowSize(Raws(0))
                                fs.Read(Raws, FailRecord.DAT_INDEX, Length - FailRecord.DAT_INDEX)
                                Results.Add(Raws, Length)
                            End While
                        End Using
                        Results.SelectedNode = -1
                        SelectedNode = -1
                        DisplayList()
                    Catch ex As Exception
                        LogEntry(Level.ERR, ex.Message, "FormLog.ButtonSave_Click")
                        ' A file that does not load leaves no results, so the button loads again.
                        Results = Nothing
                    End Try
                End If
            End If
        Else
            ' A save happens only when TotalCount(True) is not zero. Without records the button
            ' does nothing.
            If Results.TotalCount(True) <> 0 Then
                Dim Info As New InfoRecord
                Using ProcessDialog As New DialogProgress
                    ProcessDialog.ExecProcess = CollectControl.Process.Information
                    ProcessDialog.ExecInformation = CollectControl.INF_TIME
                    ProcessDialog.Results = New InfoRecord
                    ' If the INF_TIME query fails, Info stays a new InfoRecord and its UsageTime
                    ' is written as it is.
                    If ProcessDialog.ShowDialog() = DialogResult.OK Then
                        Info = ProcessDialog.Results
                    End If
                End Using
                ' In the detail view only the current record is saved. It goes to one sheet named
                ' after today's date, in OutputFolder, with the file name joined on directly.
                If DisplayMode = 2 Then
                    Try
                        Dim ReportBook As New XLWorkbook
                        Dim ReportSheet As IXLWorksheet =
                            ReportBook.AddWorksheet(Now().ToString("yyyy-MM-dd"))
                        ' OutputTime is set before OutputWorksheet because that method writes it
                        ' into H1.
                        Results.OutputTime = Now()
                        OutputWorksheet(ReportSheet, Info, Results)
                        ReportBook.SaveAs(ModuleCommon.AppInfo.OutputFolder + Results.FileName + ".xlsx")
                    Catch ex As Exception
                        LogEntry(Level.ERR, ex.Message, "FormLog.ButtonSave_Click")
                    End Try
                End If
                If DisplayMode = 1 Then
                    Dim targetFolder As New FolderBrowserDialog
                    targetFolder.RootFolder = Environment.SpecialFolder.MyComputer
                    targetFolder.SelectedPath = System.IO.Path.GetFullPath(ModuleCommon.AppInfo.OutputFolder)
                    ' The keys are queued before the modal folder dialog opens, so they are
                    ' delivered to that dialog once it has focus.
                    SendKeys.Send("{TAB}{TAB}{RIGHT}")
                    If targetFolder.ShowDialog() = DialogResult.OK Then
                        Dim Folder As String = targetFolder.SelectedPath + "\"
                        Try
                            Using fs As New System.IO.FileStream(
                            Folder + Results.FileName + ".dat",
                            System.IO.FileMode.Create, System.IO.FileAccess.Write)
                                ' Unit records for nodes 0, 5, 6 and 7 are written first, then
                                ' channel records 1 to 4. Each record is written with RowSize
                                ' bytes, which is the same layout the load branch reads back
                                ' record by record.
                                For Each UnitNode As Integer In New Integer() {0, 5, 6, 7}
                                    For Each Raw In Results(UnitNode)
                                        fs.Write(Raw.Value.Raws, 0, Raw.Value.RowSize)
                                    Next
                                Next
                                For CH As Integer = 1 To 4
                                    For Each Raw In Results.CHRecords(CH)
                                        fs.Write(Raw.Value.Raws, 0, Raw.Value.RowSize)
                                    Next
                                Next
                            End Using

                            Dim ReportBook As New XLWorkbook
                            ' The workbook is built from a separate FailRecords made from Results.
                            ' CurrentNode, CurrentLatest and CurrentNext below therefore act on
                            ' that object and not on Results.
                            Dim ListRecords As New FailRecords(Results)
                            ListRecords.OutputTime = Now()
                            ListRecords.SelectedNode = -1
                            Dim ReportSheet As IXLWorksheet =
                            ReportBook.AddWorksheet("list")
                            With ReportSheet
                                ' These are the same page settings as in OutputWorksheet. &A puts
                                ' the sheet name on the left, and &F, &P and &N put the file name,
                                ' page number and page count on the right. FitToPages(1, 0) means
                                ' one page wide and any number of pages tall.
                                .PageSetup.SetPageOrientation(XLPageOrientation.Portrait)
                                .PageSetup.SetPaperSize(XLPaperSize.A4Paper)
                                .PageSetup.Margins.Header = 0.5905511811023622
                                .PageSetup.Margins.Footer = 0.5905511811023622
                                .PageSetup.Margins.Top = 2.2440944881889764
                                .PageSetup.Margins.Bottom = 2.2440944881889764
                                .PageSetup.Margins.Left = 0.7874015748031495
                                .PageSetup.Margins.Right = 0.7874015748031495
                                .PageSetup.FitToPages(1, 0)
                                .PageSetup.Header.Left.AddText("&A")
                                .PageSetup.Header.Right.AddText("&F   &P / &N")

                                For CH As Integer = 1 To 4
                                    ' The ACT blocks start at columns 1, 5, 9 and 13, each with
                                    ' one narrow spacer and three data columns. For example, CH 2
                                    ' gives 5, with data in columns 6 to 8. Only the first four
                                    ' blocks get these widths.
                                    Dim cell As Integer = CH * 4 - 3
                                    If cell = 1 Then
                                        .Column(cell).Width = 2 ' ACT/RC
                                    Else
                                        .Column(cell).Width = 4 ' ACT/RC
                                    End If
                                    .Column(cell + 1).Width = 15 ' No
                                    .Column(cell + 2).Width = 10 ' Date
                                    .Column(cell + 3).Width = 10 ' Time
                                Next

                                For column As Integer = 1 To 4
                                    ' The RC blocks start at columns 17, 20, 23 and 26, each with
                                    ' a spacer and two data columns. For example, column 1 gives
                                    ' 17, with data in 18 and 19. This matches columnOffset, which
                                    ' starts at 18 and steps by 3.
                                    Dim cell As Integer = column * 3 + 14
                                    .Column(cell).Width = 4 ' ACT/RC
                                    .Column(cell + 1).Width = 15 ' No
                                    .Column(cell + 2).Width = 10 ' Date
                                Next

                                Dim titleRange As IXLRange = .Range("A1:D1")
                                titleRange.Merge()
                                titleRange.Value = "Alarm Log"
                                titleRange.Style.Font.FontSize = 24
                                Dim timeLabelRange As IXLRange = .Range("A3:D3")
                                timeLabelRange.Merge()
                                timeLabelRange.Value = My.Resources.LogMessages.T_Time
                                Dim usageTimeRange As IXLRange = .Range("E3:G3")
                                usageTimeRange.Merge()
                                usageTimeRange.Value = FailRecord.IntervalString(Info.UsageTime)
                                Dim columnOffset As Integer = 2
                                Dim CurrentLine As Integer = 6
                                ' Each ACT node gets a three-column block starting at columnOffset
                                ' 2, 6, 10 and so on. Its header is in row 5 and its alarms start
                                ' at row 6.
                                For Each node As KeyValuePair(Of Integer, Tuple(Of String, String, Integer)) In ModuleCommon.AppInfo.NodeTypes
                                    If node.Value.Item1 = "ACT" Then
                                        Dim nodeHeaderRange As IXLRange = .Range(5, columnOffset, 5, columnOffset + 2)
                                        nodeHeaderRange.Merge()
                                        nodeHeaderRange.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center
                                        nodeHeaderRange.Style.Border.OutsideBorder = XLBorderStyleValues.Thin
                                        nodeHeaderRange.Value = node.Value.Item2
                                        CurrentLine = 6
                                        For Each alarm In ListRecords.ListTable(node.Key).Rows
                                            ' The "@" text format keeps Excel from turning the
                                            ' time and code strings into numbers or dates.
                                            .Cell(CurrentLine, columnOffset + 0).Style.NumberFormat.Format = "@"
                                            .Cell(CurrentLine, columnOffset + 0).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right
                                            .Cell(CurrentLine, columnOffset + 0).Value = alarm("time")
                                            .Cell(CurrentLine, columnOffset + 1).Style.NumberFormat.Format = "@"
                                            .Cell(CurrentLine, columnOffset + 1).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center
                                            .Cell(CurrentLine, columnOffset + 1).Value = alarm("code")
                                            .Cell(CurrentLine, columnOffset + 2).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
                                            .Cell(CurrentLine, columnOffset + 2).Value = alarm("type")
                                            CurrentLine += 1
                                        Next
                                        ' Borders are drawn only when at least one alarm was
                                        ' written. For example, three alarms fill rows 6 to 8,
                                        ' leave CurrentLine at 9 and give the range rows 6 to 8.
                                        If CurrentLine > 6 Then
                                            Dim alarmRange As IXLRange = .Range(6, columnOffset, CurrentLine - 1, columnOffset + 2)
                                            alarmRange.Style.Border.InsideBorder = XLBorderStyleValues.Thin
                                            alarmRange.Style.Border.OutsideBorder = XLBorderStyleValues.Thin
                                        End If
                                        columnOffset += 4
                                    End If
                                Next
                                columnOffset = 18
                                For Each node As KeyValuePair(Of Integer, Tuple(Of String, String, Integer)) In ModuleCommon.AppInfo.NodeTypes
                                    ' RC blocks are two columns wide, with time and code but no
                                    ' type, and they start at column 18.
                                    If node.Value.Item1 = "RC" Then
                                        Dim nodeHeaderRange As IXLRange = .Range(5, columnOffset, 5, columnOffset + 1)
                                        nodeHeaderRange.Merge()
                                        nodeHeaderRange.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center
                                        nodeHeaderRange.Style.Border.OutsideBorder = XLBorderStyleValues.Thin
                                        nodeHeaderRange.Value = node.Value.Item2
                                        CurrentLine = 6
                                        For Each alarm In ListRecords.ListTable(node.Key).Rows
                                            .Cell(CurrentLine, columnOffset + 0).Style.NumberFormat.Format = "@"
                                            .Cell(CurrentLine, columnOffset + 0).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right
                                            .Cell(CurrentLine, columnOffset + 0).Value = alarm("time")
                                            .Cell(CurrentLine, columnOffset + 1).Style.NumberFormat.Format = "@"
                                            .Cell(CurrentLine, columnOffset + 1).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center
                                            .Cell(CurrentLine, columnOffset + 1).Value = alarm("code")
                                            CurrentLine += 1
                                        Next
                                        If CurrentLine > 6 Then
                                            Dim alarmRange As IXLRange = .Range(6, columnOffset, CurrentLine - 1, columnOffset + 1)
                                            alarmRange.Style.Border.InsideBorder = XLBorderStyleValues.Thin
                                            alarmRange.Style.Border.OutsideBorder = XLBorderStyleValues.Thin
                                        End If
                                        columnOffset += 3
                                    End If
                                Next
                                ' After the RC loop, columnOffset is 18 plus 3 per RC node, so this
                                ' targets the data columns of the last RC block. For example, two
                                ' RC nodes give columnOffset 24 and columns 21 to 22. With no RC
                                ' nodes it lands on columns 15 to 16.
                                Dim outputTimeRange As IXLRange = .Range(1, columnOffset - 3, 1, columnOffset - 2)
                                outputTimeRange.Merge()
                                outputTimeRange.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right
                                outputTimeRange.Style.Alignment.Vertical = XLAlignmentVerticalValues.Top
                                outputTimeRange.Value = ListRecords.OutputTime.ToString("yyyy/MM/dd HH:mm:ss")
                            End With
                            ListRecords.SelectedNode = -1
                            ' Every configured node gets one sheet per record, named with the node
                            ' name and the record number. CurrentLatest comes first, and
                            ' CurrentNext moves on until it returns False.
                            For Each SystemNode In ModuleCommon.AppInfo.NodeTypes.Keys
                                ListRecords.CurrentNode = SystemNode
                                ListRecords.CurrentLatest()
                                ' The Integer CurrentNo is used as a Boolean, so a node whose
                                ' CurrentNo is 0 after CurrentLatest gets no sheets.
                                If ListRecords.CurrentNo Then
                                    Do
                                        ReportSheet = ReportBook.AddWorksheet(
                                    ModuleCommon.AppInfo.NodeName(SystemNode) + "_" + ListRecords.CurrentNo.ToString)
                                        OutputWorksheet(ReportSheet, Info, ListRecords)
                                    Loop While ListRecords.CurrentNext()
                                End If
                            Next
                            ReportBook.SaveAs(Folder + ListRecords.FileName + ".xlsx")
                        Catch ex As Exception
                            LogEntry(Level.ERR, ex.Message, "FormLog.ButtonSave_Click")
                        End Try
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts only in the detail view, and redraws only when CurrentLatest reports that the position
    ''' was set. The Previous and Next buttons below follow the same pattern.
    ''' </summary>
    Private Sub ButtonLatest_Click(sender As Object, e As EventArgs) Handles ButtonLatest.Click
        Select Case DisplayMode
            Case 1
            Case 2
                If Results.CurrentLatest() Then
                    DisplayLog()
                End If
        End Select
    End Sub
    Private Sub ButtonPrevious_Click(sender As Object, e As EventArgs) Handles ButtonPrevious.Click
        Select Case DisplayMode
            Case 1
            Case 2
                If Results.CurrentPrevious() Then
                    DisplayLog()
                End If
        End Select
    End Sub
    Private Sub ButtonNext_Click(sender As Object, e As EventArgs) Handles ButtonNext.Click
        Select Case DisplayMode
            Case 1
            Case 2
                If Results.CurrentNext() Then
                    DisplayLog()
                End If
        End Select
    End Sub
    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' SelectedNode on Results holds the SA filter key here, not a grid node as in the form's own
    ''' SelectedNode. Because both SA combos share one data source, ComboLogSA moves along with this
    ''' one.
    ''' </summary>
    Private Sub ComboListSA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboListSA.SelectedIndexChanged
        If ComboListSA.SelectedIndex >= 0 Then
            If DisplayMode = 1 AndAlso InitializeFlag Then
                Results.SelectedNode = ComboListSA.SelectedValue
                ' Passing ConnectedNode as CH means the unit grids are rebound with the new filter
                ' while the SA combos are not reset.
                DisplayList(ConnectedNode)
            End If
        End If
    End Sub
    ''' <summary>
    ''' In the detail view the same SA filter key is applied and the current record is redrawn with
    ''' it.
    ''' </summary>
    Private Sub ComboLogSA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboLogSA.SelectedIndexChanged
        If ComboLogSA.SelectedIndex >= 0 Then
            If DisplayMode = 2 AndAlso InitializeFlag Then
                Results.SelectedNode = ComboLogSA.SelectedValue
                DisplayLog()
            End If
        End If
    End Sub
    Private Sub ViewList_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles ViewCP.RowEnter,
        ViewCS.RowEnter, ViewSTBD.RowEnter, ViewPORT.RowEnter,
        ViewCH1.RowEnter, ViewCH2.RowEnter, ViewCH3.RowEnter, ViewCH4.RowEnter

        ' Entering a row makes its grid the selected node and clears the selection in every other
        ' grid in both panels. Afterwards only one grid holds a selection for ButtonDetail_Click.
        If DisplayMode = 1 AndAlso InitializeFlag Then
            SelectedNode = CType(sender, DataGridView).Tag
            For Each ctrl As Control In PanelItemsCU.Controls
                ' Tag is an Object that is compared with the Integer node key through late
                ' binding, so the grid tags must hold values that convert to numbers.
                If (TypeOf ctrl Is DataGridView) AndAlso ctrl.Tag <> SelectedNode Then
                    CType(ctrl, DataGridView).ClearSelection()
                End If
            Next
            For Each ctrl As Control In PanelItemsCH.Controls
                If (TypeOf ctrl Is DataGridView) AndAlso ctrl.Tag <> SelectedNode Then
                    CType(ctrl, DataGridView).ClearSelection()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' A double-click goes straight to the detail view for the clicked row, without the
    ''' single-selection check that ButtonDetail_Click makes.
    ''' </summary>
    Private Sub ViewList_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles ViewCP.CellDoubleClick,
        ViewCS.CellDoubleClick, ViewSTBD.CellDoubleClick, ViewPORT.CellDoubleClick,
        ViewCH1.CellDoubleClick, ViewCH2.CellDoubleClick, ViewCH3.CellDoubleClick, ViewCH4.CellDoubleClick
        Dim targetDataGridView As DataGridView = sender
        SelectedNode = targetDataGridView.Tag
        Dim targetItem As DataRowView = targetDataGridView.Rows(e.RowIndex).DataBoundItem
        ModuleCommon.LogEntry(Level.DBG, SelectedNode.ToString & ":" & targetItem("key"), "ViewList_CellDoubleClick")
        ' The SA filter here is enabled only for the connected node, not for every unit node.
        If SelectedNode = ConnectedNode Then
            ComboLogSA.Enabled = True
        Else
            ComboLogSA.Enabled = False
        End If
        GroupCH.Visible = False
        GroupLanguage.Visible = False
        Results.CurrentNode = SelectedNode
        Results.CurrentKey = targetItem("key")
        DisplayLog()
    End Sub

    ''' <summary>
    ''' With CH below 0 everything is rebound, including both SA combos reset to index 0. Otherwise
    ''' the unit grids, which follow the SA filter, and the channel grid equal to CH are rebound.
    ''' </summary>
    Private Sub DisplayList(Optional CH As Integer = -1)
        ' The list counter shows only TotalCount(True). DisplayLog replaces it with the three-part
        ' position text.
        LabelCounter.Text = String.Format("{0}", Results.TotalCount(True))
        ' Setting SelectedIndex and DataSource below raises SelectedIndexChanged and RowEnter.
        ' With the flag False, those handlers do not act on these events.
        InitializeFlag = False
        If CH < 0 Then
            ' The same SAList object goes to both combos, so they stay on the same entry, and both
            ' start at index 0.
            Dim sa = Results.SAList
            ComboListSA.DataSource = sa
            ComboListSA.DisplayMember = "Value"
            ComboListSA.ValueMember = "Key"
            ComboLogSA.DataSource = sa
            ComboLogSA.DisplayMember = "Value"
            ComboLogSA.ValueMember = "Key"
            ComboListSA.SelectedIndex = 0
            ComboLogSA.SelectedIndex = 0
        End If
        DisplayMode = 1
        PanelList.Visible = True
        PanelOperation.Visible = True
        PanelItemsCU.Visible = True
        LabelBorder.Visible = True
        PanelItemsCH.Visible = True
        PanelLog.Visible = False
        ButtonLog.Visible = True
        ' Save is offered only when there are records to write.
        ButtonSave.Visible = Results.TotalCount(True) > 0
        ButtonLatest.Visible = False
        ButtonPrevious.Visible = False
        ButtonNext.Visible = False
        ' Marks the label of the connected unit. Channel labels are never highlighted.
        Select Case ConnectedNode
            Case 0
                LabelPORT.BackColor = Color.LightSkyBlue
            Case 6
                LabelCP.BackColor = Color.LightSkyBlue
            Case 7
                LabelCS.BackColor = Color.LightSkyBlue
            Case 5
                LabelSTBD.BackColor = Color.LightSkyBlue
        End Select

        ' AutoGenerateColumns is False, so only the columns from the designer show, each mapped by
        ' DataPropertyName to a column of the table for its node key. The unit grids use time,
        ' code and type.
        With ViewPORT
            .Columns("ColumnPORTTime").DataPropertyName = "time"
            .Columns("ColumnPORTCode").DataPropertyName = "code"
            .Columns("ColumnPORTType").DataPropertyName = "type"
            .AutoGenerateColumns = False
            .DataSource = Results.ListTable(0)
        End With
        With ViewCP
            .Columns("ColumnCPTime").DataPropertyName = "time"
            .Columns("ColumnCPCode").DataPropertyName = "code"
            .Columns("ColumnCPType").DataPropertyName = "type"
            .AutoGenerateColumns = False
            .DataSource = Results.ListTable(6)
        End With
        With ViewCS
            .Columns("ColumnCSTime").DataPropertyName = "time"
            .Columns("ColumnCSCode").DataPropertyName = "code"
            .Columns("ColumnCSType").DataPropertyName = "type"
            .AutoGenerateColumns = False
            .DataSource = Results.ListTable(7)
        End With
        With ViewSTBD
            .Columns("ColumnSTBDTime").DataPropertyName = "time"
            .Columns("ColumnSTBDCode").DataPropertyName = "code"
            .Columns("ColumnSTBDType").DataPropertyName = "type"
            .AutoGenerateColumns = False
            .DataSource = Results.ListTable(5)
        End With
        ' A channel grid is rebound when CH is negative or equals its number. Otherwise it keeps
        ' its previous table.
        If CH < 0 Or CH = 1 Then
            With ViewCH1
                .Columns("ColumnCH1Time").DataPropertyName = "time"
                .Columns("ColumnCH1Code").DataPropertyName = "code"
                .AutoGenerateColumns = False
                .DataSource = Results.ListTable(1)
            End With
        End If
        If CH < 0 Or CH = 2 Then
            With ViewCH2
                .Columns("ColumnCH2Time").DataPropertyName = "time"
                .Columns("ColumnCH2Code").DataPropertyName = "code"
                .AutoGenerateColumns = False
                .DataSource = Results.ListTable(2)
            End With
        End If
        If CH < 0 Or CH = 3 Then
            With ViewCH3
                .Columns("ColumnCH3Time").DataPropertyName = "time"
                .Columns("ColumnCH3Code").DataPropertyName = "code"
                .AutoGenerateColumns = False
                .DataSource = Results.ListTable(3)
            End With
        End If
        If CH < 0 Or CH = 4 Then
            With ViewCH4
                .Columns("ColumnCH4Time").DataPropertyName = "time"
                .Columns("ColumnCH4Code").DataPropertyName = "code"
                .AutoGenerateColumns = False
                .DataSource = Results.ListTable(4)
            End With
        End If
        ' After binding no row is preselected, so ButtonDetail_Click needs the user to pick a row
        ' first.
        ViewPORT.ClearSelection()
        ViewCP.ClearSelection()
        ViewCS.ClearSelection()
        ViewSTBD.ClearSelection()
        ViewCH1.ClearSelection()
        ViewCH2.ClearSelection()
        ViewCH3.ClearSelection()
        ViewCH4.ClearSelection()
        ' Handlers are enabled again only after all bindings and selection clears are done.
        InitializeFlag = True
    End Sub
    ''' <summary>
    ''' Renders the record chosen by Results.CurrentNode and Results.CurrentKey. Results provides
    ''' all four tables, and the settings tab is shown only for unit nodes.
    ''' </summary>
    Private Sub DisplayLog()
        ' The counter shows position, filtered count and overall count. For example, it might read
        ' "3 / 10 / 25".
        LabelCounter.Text = String.Format("{0} / {1} / {2}", Results.CurrentNo, Results.SelectedCount, Results.TotalCount(False))
        DisplayMode = 2
        PanelList.Visible = False
        PanelLog.Visible = True
        ButtonLog.Visible = False
        ButtonSave.Visible = True
        ' Clear is hidden in the detail view, and nothing in ButtonList_Click shows it again.
        ButtonClear.Visible = False
        ButtonLatest.Visible = True
        ButtonPrevious.Visible = True
        ButtonNext.Visible = True
        With ViewSystem
            .Columns("ColumnTitle").DataPropertyName = "title"
            .Columns("ColumnContents").DataPropertyName = "contents"
            .AutoGenerateColumns = False
            .DataSource = Results.SystemTable
        End With
        With ViewSystemR
            .Columns("ColumnTitleR").DataPropertyName = "title"
            .Columns("ColumnContentsR").DataPropertyName = "contents"
            .AutoGenerateColumns = False
            .DataSource = Results.SystemTableR
        End With
        With ViewContents
            ' The headers are reloaded from resources on every call, so a language change takes
            ' effect the next time a record is shown.
            .Columns("ColumnHeader").HeaderText = My.Resources.LogMessages.T_Action
            .Columns("ColumnCurrent").HeaderText = My.Resources.LogMessages.S_Current
            .Columns("ColumnHarf").HeaderText = My.Resources.LogMessages.S_PreHarf
            .Columns("ColumnOne").HeaderText = My.Resources.LogMessages.S_PreOne
            .Columns("ColumnHeader").DataPropertyName = "header"
            .Columns("ColumnCurrent").DataPropertyName = "current"
            .Columns("ColumnHarf").DataPropertyName = "harf"
            .Columns("ColumnOne").DataPropertyName = "one"
            .AutoGenerateColumns = False
            .DataSource = Results.ContentsTable
        End With
        ' This uses the form's SelectedNode. A unit node brings back the parked settings page if
        ' it was removed, and a channel node removes the page and parks it in HidePage. The page
        ' count checks treat the contents page as the one that always stays.
        If SelectedNode = 0 Or SelectedNode = 5 Or SelectedNode = 6 Or SelectedNode = 7 Then
            If TabControlLog.TabPages.Count < 2 And Not IsNothing(HidePage) Then
                TabControlLog.TabPages.Add(HidePage)
                HidePage = Nothing
            End If
        Else
            If TabControlLog.TabPages.Count > 1 Then
                HidePage = TabPageSetting
                TabControlLog.TabPages.Remove(TabPageSetting)
            End If
        End If
        ' The view always opens on the first tab, even if the settings tab was shown last time.
        TabControlLog.SelectTab(0)
        With ViewSetting
            .Columns("SettingItem").DataPropertyName = "item"
            .Columns("SettingValue").DataPropertyName = "value"
            .AutoGenerateColumns = False
            .DataSource = Results.SettingTable
        End With
    End Sub

    ''' <summary>
    ''' Writes one record to a worksheet. Row 1 holds the title and output time, row 3 the usage
    ''' time and row 6 "Log :". Then come the system tables from row 7, the action table and the
    ''' setting table.
    ''' </summary>
    Private Sub OutputWorksheet(worksheet As IXLWorksheet,
                                info As InfoRecord, target As FailRecords)
        With worksheet
            .PageSetup.SetPageOrientation(XLPageOrientation.Portrait)
            .PageSetup.SetPaperSize(XLPaperSize.A4Paper)
            .PageSetup.Margins.Header = 0.5905511811023622
            .PageSetup.Margins.Footer = 0.5905511811023622
            .PageSetup.Margins.Top = 2.2440944881889764
            .PageSetup.Margins.Bottom = 2.2440944881889764
            .PageSetup.Margins.Left = 0.7874015748031495
            .PageSetup.Margins.Right = 0.7874015748031495
            .PageSetup.FitToPages(1, 0)
            .PageSetup.Header.Left.AddText("&A")
            .PageSetup.Header.Right.AddText("&F   &P / &N")
            .Column(1).Width = 32
            .Column(2).Width = 24
            .Column(3).Width = 6
            .Column(4).Width = 6
            .Column(5).Width = 6
            .Column(6).Width = 6
            .Column(7).Width = 6
            .Column(8).Width = 6
            .Column(9).Width = 6
            .Column(10).Width = 6
            .Column(11).Width = 6
            .Cell("A1").Value = "Alarm Log"
            .Cell("A1").Style.Font.FontSize = 24
            Dim rangeTime As IXLRange = .Range("H1:J1")
            rangeTime.Merge()
            rangeTime.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right
            rangeTime.Style.Alignment.Vertical = XLAlignmentVerticalValues.Top
            rangeTime.Value = target.OutputTime.ToString("yyyy/MM/dd HH:mm:ss")
            .Cell("A3").Value = My.Resources.LogMessages.T_Time
            .Cell("B3").Value = FailRecord.IntervalString(info.UsageTime)
            .Cell("A6").Value = "Log :"
            Dim recordTable As DataTable = target.SystemTable
            ' The rows below are placed from SystemTable's row count alone. SystemTableR fills
            ' columns C and F in the same rows and does not move the rows that follow.
            Dim offset As Integer = recordTable.Rows.Count
            For element As Integer = 0 To recordTable.Rows.Count - 1

                Dim record As DataRow = recordTable.Rows(element)
                .Cell(7 + element, 1).Value = record("title")
                .Cell(7 + element, 2).Value = record("contents")
                record = Nothing
            Next
            recordTable = target.SystemTableR
            For element As Integer = 0 To recordTable.Rows.Count - 1

                Dim record As DataRow = recordTable.Rows(element)
                .Cell(7 + element, 3).Value = record("title")
                .Cell(7 + element, 6).Value = record("contents")
                record = Nothing
            Next
            ' The action header goes one row below the system rows. For example, 5 system rows
            ' fill rows 7 to 11, the header is at row 13 and the actions start at row 14.
            .Cell(7 + offset + 1, 1).Value = My.Resources.LogMessages.T_Action
            .Cell(7 + offset + 1, 2).Value = My.Resources.LogMessages.S_Current
            Dim rangeA As IXLRange = .Range(String.Format("C{0}:F{0}", 7 + offset + 1))
            rangeA.Merge()
            rangeA.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
            rangeA.Value = My.Resources.LogMessages.S_PreHarf
            Dim rangeB As IXLRange = .Range(String.Format("G{0}:J{0}", 7 + offset + 1))
            rangeB.Merge()
            rangeB.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
            rangeB.Value = My.Resources.LogMessages.S_PreOne
            recordTable = target.ContentsTable
            For element As Integer = 0 To recordTable.Rows.Count - 1

                Dim record As DataRow = recordTable.Rows(element)
                .Cell(7 + offset + 2 + element, 1).Value = record("header")
                ' SetValue(Of String) stores the values as text, so Excel does not convert them.
                .Cell(7 + offset + 2 + element, 2).SetValue(Of String)(record("current"))
                .Cell(7 + offset + 2 + element, 2).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
                Dim rangeC As IXLRange = .Range(String.Format("C{0}:F{0}", 7 + offset + 2 + element))
                rangeC.Merge()
                rangeC.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
                rangeC.SetValue(Of String)(record("harf"))
                Dim rangeD As IXLRange = .Range(String.Format("G{0}:J{0}", 7 + offset + 2 + element))
                rangeD.Merge()
                rangeD.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
                rangeD.SetValue(Of String)(record("one"))
                record = Nothing
            Next
            ' The settings start two rows below the actions. With 5 system rows and 4 action rows,
            ' offset becomes 9, the actions fill rows 14 to 17, row 18 stays blank and the
            ' settings start at 7 + 9 + 3 = 19.
            offset += recordTable.Rows.Count
            recordTable = target.SettingTable
            For element As Integer = 0 To recordTable.Rows.Count - 1

                Dim record As DataRow = recordTable.Rows(element)
                .Cell(7 + offset + 3 + element, 1).Value = record("item")
                Dim rangeC As IXLRange = .Range(String.Format("B{0}:J{0}", 7 + offset + 3 + element))
                rangeC.Merge()
                rangeC.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
                rangeC.SetValue(Of String)(record("value"))
                record = Nothing
            Next
        End With
    End Sub

    ''' <summary>
    ''' Runs only when the user picks a language, never when Load sets SelectedIndex. It stores the
    ''' culture, switches the UI culture and reloads the fixed captions. ButtonHelp_Click reads the
    ''' culture on each click, and DisplayLog reloads its headers the next time it runs.
    ''' </summary>
    Private Sub ComboLanguage_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboLanguage.SelectionChangeCommitted
        Select Case ComboLanguage.SelectedIndex
            Case 0
                ModuleCommon.AppInfo.Language = "ja-JP"
            Case 1
                ModuleCommon.AppInfo.Language = "en-US"
            Case 2
                ModuleCommon.AppInfo.Language = "zh-CN"
        End Select
        ' The captions below are read after the culture change, so the resources return the newly
        ' chosen language.
        My.Application.ChangeUICulture(ModuleCommon.AppInfo.Language)
        ButtonLog.Text = My.Resources.LogMessages.T_ButtonLog
        ButtonSave.Text = My.Resources.LogMessages.T_ButtonSave
        ButtonClear.Text = My.Resources.LogMessages.T_ButtonClear
        GroupCH.Text = My.Resources.LogMessages.T_GroupCH
        ButtonLogCH.Text = My.Resources.LogMessages.T_ButtonLogCH
        ButtonClose.Text = My.Resources.LogMessages.T_ButtonClose
        GroupLanguage.Text = My.Resources.LogMessages.T_GroupLanguage
        ButtonDetail.Text = My.Resources.LogMessages.T_ButtonDetail
        ButtonLatest.Text = My.Resources.LogMessages.T_ButtonLatest
        ButtonPrevious.Text = My.Resources.LogMessages.T_ButtonPrevious
        ButtonNext.Text = My.Resources.LogMessages.T_ButtonNext
        ButtonList.Text = My.Resources.LogMessages.T_ButtonList
        TabPageContents.Text = My.Resources.LogMessages.T_HistoryDetails
        TabPageSetting.Text = My.Resources.LogMessages.T_ConfigSetting
    End Sub
End Class
