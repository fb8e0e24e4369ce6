''' <summary>
''' The log screen's jobs as the program runs them: FormMenu's log button opens FormLog (port
''' check, then the connected node read) against the unit stand-in holding records of system 5 or
''' 7; a timer plays the steps, pressing buttons and answering the modal dialogs.
''' </summary>
Public Class FormLogTests
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets its own temp folder with an 8-character random suffix, so the
    ''' GetFiles(...).Single() checks only ever see this test's saves.
    ''' </summary>
    Private ReadOnly Out As String = Path.Combine(Path.GetTempPath(), "out-" & Guid.NewGuid().ToString("N").Substring(0, 8))
    ''' <summary>
    ''' The INI text is captured before any Ini call, and Dispose writes it back so Output, Debug
    ''' and Language changes do not reach later tests.
    ''' </summary>
    Private ReadOnly Saved As String = File.ReadAllText(Config.IniFilePath)
    Private Line As UnitLine

    Public Sub New()
        Directory.CreateDirectory(Out)
        Ini("Output", Out & "/")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.WriteAllText(Config.IniFilePath, Saved)
        ' Line is still Nothing when a test fails before calling Unit.
        Line?.Dispose()
        ' The language test switches the UI culture, so it is reset here for the next test.
        My.Application.ChangeUICulture("en-US")
        Directory.Delete(Out, True)
    End Sub

    ''' <summary>System 5: PORT 2 (SA B4, B5), STBD 1 (connected), CH1 2, CH2 1; system 7: PORT 1, CP 1 (connected), CH3 1.</summary>
    Private Sub Unit(sys As Integer, Optional more As String = "")
        ' The system 5 set holds three ACT and three RC records, which is the "6" that the full
        ' read shows in LabelCounter; the system 7 set holds three.
        Dim rows = If(sys = 5,
            {Act(5, 0, &HB4, 3600, 0, 1), Act(5, 0, &HB5, 7200, 0, 0), Act(5, 5, &HB6, 60, 1, 0), Rc(1, &HC1, 1800, &H10), Rc(1, &HC1, 900, 0), Rc(2, &HC2, 60, &H12)},
            {Act(7, 0, &HB4, 3600, 0, 1), Act(7, 6, &HB5, 60, 0, 0), Rc(3, &HC3, 1800, &H10)})
        Line = New UnitLine($"-system {sys} -node {If(sys = 5, 5, 6)} {more}", rows)
    End Sub

    ''' <summary>Plays the steps on FormLog, opened by FormMenu's log button, each once no read runs.</summary>
    Private Shared Sub Play(ParamArray steps As Action(Of FormLog)())
        ' Before each step, Play waits while any DialogProgress is open, so every step sees the
        ' result of the read that the step before started.
        Screens.Play(Function(m) m.ButtonLog, Function(forms) forms.OfType(Of DialogProgress)().Any(), steps)
    End Sub

    ''' <summary>The open modal dialog of the given type (or with a control of it).</summary>
    Private Shared Function Dialog(Of T As Control)() As Form
        ' Last picks the most recently opened match, such as the folder dialog found by its
        ' TreeView; it throws when no open form matches.
        Return Application.OpenForms.Cast(Of Form)().Last(Function(f) TypeOf f Is T OrElse All(f).OfType(Of T)().Any())
    End Function

    Private Shared Function Rows(grid As DataGridView) As String()
        ' Each row becomes its trimmed cell values joined by "|", e.g. "60:00|030-5|ACT-B4".
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value).Trim()))).ToArray()
    End Function

    Private Shared Sub Pick(combo As ComboBox, text As String, Optional user As Boolean = False)
        ' FindStringExact returns -1 when the text is absent, which clears the selection rather
        ' than failing.
        combo.SelectedIndex = combo.FindStringExact(text)
        ' Setting SelectedIndex in code raises SelectedIndexChanged but not
        ' SelectionChangeCommitted, which WinForms raises only for a user's pick; calling the
        ' protected OnSelectionChangeCommitted through reflection makes handlers of that event
        ' run.
        If user Then GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(combo, {EventArgs.Empty})
    End Sub

    Private Shared Function Lists(f As FormLog) As String
        ' The eight grids are joined with "/" between grids and ";" between rows, so a whole
        ' screen compares as one string before and after a reload.
        Return String.Join("/", {f.ViewPORT, f.ViewSTBD, f.ViewCP, f.ViewCS, f.ViewCH1, f.ViewCH2, f.ViewCH3, f.ViewCH4}.Select(Function(g) String.Join(";", Rows(g))))
    End Function

    <Fact>
    Public Sub ReadAllListsEveryNode()
        Unit(5)
        Play(Sub(f) f.ButtonLog.PerformClick(),
             Sub(f)
                 Assert.Equal({"60:00|030-5|ACT-B4", "120:00|-|ACT-B5"}, Rows(f.ViewPORT))
                 Assert.Equal({"1:00|020-8|ACT-B6"}, Rows(f.ViewSTBD))
                 Assert.Equal({"30:00|110-1", "15:00|-"}, Rows(f.ViewCH1))
                 Assert.Equal({"1:00|120-2"}, Rows(f.ViewCH2))
                 Assert.Equal("6", f.LabelCounter.Text)
                 Assert.True(f.PanelItemsCU.Visible And f.PanelItemsCH.Visible And f.ButtonSave.Visible)
                 ' The connected node, read as the screen opens, is highlighted.
                 Assert.Equal(5, ModuleCommon.ConnectNode)
                 ' STBD is highlighted because node 5 is connected; PORT stays white.
                 Assert.Equal({Drawing.Color.LightSkyBlue, Drawing.Color.White}, {f.LabelSTBD.BackColor, f.LabelPORT.BackColor})
             End Sub)
    End Sub

    <Fact>
    Public Sub MainUnitReadKeepsTheOtherLists()
        Unit(5)
        ' After the main unit read, CH1 still holds its two rows, so that read does not clear the
        ' channel lists.
        Play(Sub(f) f.ButtonLog.PerformClick(), Sub(f) f.ButtonMain.PerformClick(),
             Sub(f) Assert.Equal({2, 1, 2}, {f.ViewPORT.Rows.Count, f.ViewSTBD.Rows.Count, f.ViewCH1.Rows.Count}))
    End Sub

    <Fact>
    Public Sub EveryChannelReadListsEachRCNode()
        Unit(7)
        ' On system 7 the channel read fills CH3 and leaves the unit lists empty.
        Play(Sub(f) f.ButtonCH.PerformClick(),
             Sub(f)
                 Assert.Equal({"30:00|110-3"}, Rows(f.ViewCH3))
                 Assert.Equal(0, f.ViewPORT.Rows.Count)
             End Sub)
    End Sub

    <Fact>
    Public Sub ChosenNodeReadListsThatNode()
        Unit(7)
        ' CP is chosen before the press, and only that node's record appears.
        Play(Sub(f) Pick(f.ComboLogCH, "CP"), Sub(f) f.ButtonLogCH.PerformClick(),
             Sub(f)
                 Assert.Equal({"1:00|-|ACT-B5"}, Rows(f.ViewCP))
                 Assert.Equal(0, f.ViewPORT.Rows.Count + f.ViewCH3.Rows.Count)
             End Sub)
    End Sub

    <Fact>
    Public Sub ReturnedLogReplacesTheLists()
        Unit(5)
        Play(Sub(f) f.ButtonLog.PerformClick(), Sub(f) Pick(f.ComboRetCH, "PORT"), Sub(f) f.ButtonRetCH.PerformClick(),
             Sub(f)
                 Assert.True(f.GroupRet.Visible)
                 ' The Returned read of PORT leaves PORT with its two records and empties STBD and
                 ' CH1.
                 Assert.Equal({2, 0, 0}, {f.ViewPORT.Rows.Count, f.ViewSTBD.Rows.Count, f.ViewCH1.Rows.Count})
             End Sub)
    End Sub

    <Fact>
    Public Sub CancelStopsARunningRead()
        ' With a 400 ms pause before each log frame, the read is still running when the 600 ms
        ' timer fires.
        Unit(5, "-delay 400")
        Play(Sub(f)
                 ' This WinForms Timer ticks on the UI thread while the progress dialog is modal;
                 ' it stops itself first so that Cancel is pressed only once.
                 Dim c As New Timer With {.Interval = 600}
                 AddHandler c.Tick, Sub()
                                        c.Stop()
                                        CType(Dialog(Of DialogProgress)(), DialogProgress).ButtonCancel.PerformClick()
                                    End Sub
                 c.Start()
                 f.ButtonLog.PerformClick()
             End Sub,
             Sub(f)
                 Assert.False(f.PanelItemsCU.Visible)
                 ' A cancelled read leaves the item panels hidden and writes Complete(Cancel) to
                 ' the program log.
                 Assert.Contains("Complete(Cancel)", File.ReadAllText(AppInfo.LogPath))
             End Sub)
    End Sub

    <Fact>
    Public Sub SAFilterNarrowsEveryUnitList()
        Unit(5)
        Play(Sub(f) f.ButtonLog.PerformClick(), Sub(f) Pick(f.ComboListSA, "ACT-B5"),
             Sub(f)
                 ' Filtering on B5 leaves only PORT's second record, and STBD, whose only record
                 ' is B6, shows nothing.
                 Assert.Equal({"120:00|-|ACT-B5"}, Rows(f.ViewPORT))
                 Assert.Empty(Rows(f.ViewSTBD))
                 Assert.Equal({"SelectAll", "ACT-B4", "ACT-B5", "ACT-B6"}, f.ComboListSA.Items.Cast(Of KeyValuePair(Of Integer, String))().Select(Function(p) p.Value))
             End Sub,
             Sub(f) f.ButtonCH.PerformClick(),
             Sub(f)
                 ' A new read shows every record again, as the combo's SelectAll says.
                 Assert.Equal("SelectAll", f.ComboListSA.Text)
                 Assert.Equal({"1:00|020-8|ACT-B6"}, Rows(f.ViewSTBD))
             End Sub)
    End Sub

    <Fact>
    Public Sub DetailByButtonMovesAndGoesBack()
        Unit(5)
        Dim seen As New List(Of String)
        ' Each call records the counter text together with the Action row (the third row) of
        ' ViewSystemR.
        Dim look = Sub(f As FormLog) seen.Add(f.LabelCounter.Text & " " & Rows(f.ViewSystemR)(2))
        ' Row 1 of PORT is the B5 record. Detail opens it as "2 / 2 / 3", Latest goes to the B4
        ' record at 1, Next returns to 2 and Previous to 1, as `seen` asserts.
        Play(Sub(f) f.ButtonLog.PerformClick(),
             Sub(f) f.ViewPORT.CurrentCell = f.ViewPORT.Rows(1).Cells(0),
             Sub(f) f.ButtonDetail.PerformClick(), look,
             Sub(f) f.ButtonLatest.PerformClick(), look,
             Sub(f) f.ButtonNext.PerformClick(), look,
             Sub(f) f.ButtonPrevious.PerformClick(), look,
             Sub(f)
                 Assert.Equal({"2 / 2 / 3 Action|ACT-B5", "1 / 2 / 3 Action|ACT-B4", "2 / 2 / 3 Action|ACT-B5", "1 / 2 / 3 Action|ACT-B4"}, seen)
                 Assert.True(f.PanelLog.Visible And Not f.PanelList.Visible)
                 ' The system 5 record shows the KE4plus_XG name and the serial KE5AB-12345.
                 Assert.Equal({"System|KE4plus_XG", "Serial|KE5AB-12345"}, Rows(f.ViewSystem).Take(2))
                 Assert.Equal("Node s|PORT Ver.0110 / STBD Ver.---- / CP Ver.---- / CS Ver.----", Rows(f.ViewSystemR)(0))
                 Assert.Equal("CodeB|030-5|-|-", Rows(f.ViewContents)(0))
                 Assert.True(f.ViewSetting.Rows.Count > 5)
                 f.ButtonList.PerformClick()
                 Assert.True(f.PanelList.Visible And Not f.PanelLog.Visible)
                 ' Back in list mode, the row of the record last shown (B4, row 0) is selected.
                 Assert.True(f.ViewPORT.Rows(0).Selected)
             End Sub)
    End Sub

    <Fact>
    Public Sub DetailSAWithoutARecordOfTheNodeShowsNone()
        Unit(5)
        Play(Sub(f) f.ButtonLog.PerformClick(), Sub(f) f.ViewPORT.CurrentCell = f.ViewPORT.Rows(1).Cells(0),
             Sub(f) f.ButtonDetail.PerformClick(), Sub(f) Pick(f.ComboLogSA, "ACT-B6"),
             Sub(f)
                 ' No PORT record carries SA B6, so the counter reads 0 / 0 / 3 and the system
                 ' grid is empty; picking B4 brings a record back.
                 Assert.Equal({"0 / 0 / 3", "0"}, {f.LabelCounter.Text, f.ViewSystem.Rows.Count.ToString()})
                 Pick(f.ComboLogSA, "ACT-B4")
                 Assert.Equal("Action|ACT-B4", Rows(f.ViewSystemR)(2))
             End Sub)
    End Sub

    <Fact>
    Public Sub DetailByDoubleClickShowsAChannelRecord()
        Unit(7)
        ' OnCellDoubleClick is protected, so it is invoked through reflection on cell (0, 0) of
        ' CH3.
        Play(Sub(f) f.ButtonLog.PerformClick(),
             Sub(f) GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.ViewCH3, {New DataGridViewCellEventArgs(0, 0)}),
             Sub(f)
                 Assert.True(f.PanelLog.Visible)
                 Assert.Equal("Serial|RC0AB-042", Rows(f.ViewSystem)(1))
                 Assert.Equal({"Node|CH3 Ver.5330", "Action|RC3"}, Rows(f.ViewSystemR))
                 Assert.Equal("CodeB|110-3|-|-", Rows(f.ViewContents)(0))
                 ' A channel record's detail shows only one tab page.
                 Assert.Equal(1, f.TabControlLog.TabPages.Count)
             End Sub)
    End Sub

    Private Shared Sub FolderOK(f As FormLog)
        ' The folder dialog is found by its TreeView, and its OK button is pressed.
        All(Dialog(Of TreeView)()).OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
    End Sub

    <Fact>
    Public Sub SaveInDetailModeWritesTheRecordWorkbook()
        Unit(7)
        ' Clearing CurrentCell first makes the next assignment a change even when row 0 was
        ' already current, so the grid's selection handling runs.
        Play(Sub(f) f.ButtonLog.PerformClick(), Sub(f) f.ViewPORT.CurrentCell = Nothing, Sub(f) f.ViewPORT.CurrentCell = f.ViewPORT.Rows(0).Cells(1),
             Sub(f) f.ButtonDetail.PerformClick(), Sub(f) f.ButtonSave.PerformClick())
        ' A system 7 save is named KE-6XG, and the detail-mode save runs with no folder step; cell
        ' B8 holds the serial and H1 a time within the last two minutes.
        Using book As New ClosedXML.Excel.XLWorkbook(Directory.GetFiles(Out, "KE-6XG_LogAll_*.xlsx").Single())
            Assert.Equal("KE7AB-12345", book.Worksheet(1).Cell(8, 2).GetString())
            Assert.InRange(CDate(book.Worksheet(1).Cell("H1").Value), Now.AddMinutes(-2), Now)
        End Using
    End Sub

    <Fact>
    Public Sub SaveInListModeWritesDatAndWorkbookAndTheDatLoadsBack()
        Unit(5)
        Dim before = ""
        Play(Sub(f) f.ButtonLog.PerformClick(), Sub(f) before = Lists(f), Sub(f) f.ButtonSave.PerformClick(), AddressOf FolderOK)
        Dim dat = Directory.GetFiles(Out, "KE-4XG_LogAll_*.dat").Single()
        ' Byte 6 of each 256-byte row is the node code: two PORT rows (0), one STBD (5), two CH1
        ' (1) and one CH2 (2), in that order.
        Assert.Equal(New Byte() {0, 0, 5, 1, 1, 2}, File.ReadAllBytes(dat).Where(Function(b, n) n Mod 256 = 6))
        Using book As New ClosedXML.Excel.XLWorkbook(Directory.GetFiles(Out, "KE-4XG_LogAll_*.xlsx").Single())
            ' After "list", the workbook has one sheet per record, named by node and key.
            Assert.Equal({"list", "PORT_1", "PORT_2", "STBD_1", "CH1_1", "CH1_2", "CH2_1"}, book.Worksheets.Select(Function(s) s.Name))
            Assert.Equal("030-5", book.Worksheet("list").Cell(6, 3).GetString())
        End Using
        Ini("Debug", "1")
        ' With Debug set to 1, the Save press leads to a file choice that FileName answers, and
        ' loading the .dat must rebuild exactly the lists read from the unit.
        Play(Sub(f) f.ButtonSave.PerformClick(), Sub(f) FileName(dat), Sub(f) Assert.Equal(before, Lists(f)))
        Assert.Contains("60:00|030-5|ACT-B4", before)
    End Sub

    <Fact>
    Public Sub DatOfAnotherSystemLoadsInItsOwnLayout()
        Unit(5)
        Dim dat = Path.Combine(Out, "KE-6XG_LogAll_20260101000000.dat")
        WriteDat(dat, Act(7, 0, &HB4, 3600, 0, 1), Rc(3, &HC3, 1800, &H10))
        Ini("Debug", "1")
        Play(Sub(f) f.ButtonSave.PerformClick(), Sub(f) FileName(dat),
             Sub(f) f.ViewPORT.CurrentCell = Nothing, Sub(f) f.ViewPORT.CurrentCell = f.ViewPORT.Rows(0).Cells(0),
             Sub(f) f.ButtonDetail.PerformClick(),
             Sub(f) Assert.Equal({"System|KE6plus_XG", "Serial|KE7AB-12345"}, Rows(f.ViewSystem).Take(2)))
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheUnitAfterConfirmation()
        Unit(5)
        Ini("Debug", "1")
        Play(Sub(f) f.ButtonClear.PerformClick(), Sub(f) CType(Dialog(Of DialogMessage)(), DialogMessage).Yes_Button.PerformClick(),
             Sub(f) Assert.False(f.ButtonSave.Visible))
        Assert.Contains("Records=0", Line.State)
    End Sub

    <Fact>
    Public Sub LanguageIsSavedAndButtonTextsReload()
        Unit(5)
        ' user = True makes the pick count as a user's choice, so the language is saved;
        ' LoadSettings then reads ja-JP back from the INI.
        Play(Sub(f) Pick(f.ComboLanguage, "日本語", True),
             Sub(f) Assert.Equal({"ログ読出", "履歴詳細", "設定"}, {f.ButtonLog.Text, f.TabPageContents.Text, f.TabPageSetting.Text}))
        AppInfo.LoadSettings()
        Assert.Equal("ja-JP", AppInfo.Language)
    End Sub

    ''' <summary>The sheet ships beside the program; Mono 6.8 cannot hand a document to a viewer, so the press
    ''' ends in the error that ButtonHelp logs (an attempt to run the file, not a missing file).</summary>
    <Fact>
    Public Sub HelpOpensTheSheetBesideTheProgram()
        Unit(5)
        Dim cwd = Environment.CurrentDirectory
        ' The sheets are looked up by relative name, so the working directory is switched to the
        ' program folder and restored after the check.
        Environment.CurrentDirectory = My.Application.Info.DirectoryPath
        Play(Sub(f) f.ButtonHelp.PerformClick())
        Assert.True(File.Exists("TroubleShootingSheet_en.pdf") And File.Exists("TroubleShootingSheet_jp.pdf"))
        Environment.CurrentDirectory = cwd
        ' The last log line is the error logged by ButtonHelp_Click.
        Assert.EndsWith("FormLog.ButtonHelp_Click,Access denied", File.ReadAllLines(AppInfo.LogPath).Last())
    End Sub
End Class
