''' <summary>
''' The settings screen's jobs as the program runs them: FormMenu's DIP-SW button, DialogPassword,
''' then FormSetting against the unit stand-in of system 5 to 8 (or 0, not set); a timer plays the
''' steps, pressing buttons and answering the modal dialogs. Its failure paths open FormSetting
''' alone, with the test as the unit.
''' </summary>
Public Class FormSettingTests
    Implements IDisposable

    Private Line As UnitLine
    Private ReadOnly AppDir As String = Config.IniFilePath.Substring(0, Config.IniFilePath.LastIndexOf("\"))
    Private ReadOnly SavedIni As String = File.ReadAllText(Config.IniFilePath)
    Private ReadOnly Out As String = Path.Combine(Path.GetTempPath(), "set-" & Guid.NewGuid().ToString("N").Substring(0, 8))
    ''' <summary>What the steps saw: DialogExec's result texts, message texts, labels.</summary>
    Private ReadOnly Seen As New List(Of String)
    ''' <summary>The screen after the last step: each row's cells joined by "|", then the system label.</summary>
    Private Shown As String()
    Private Shared ReadOnly Names As New Dictionary(Of Integer, String) From {{5, "KE-4XG"}, {6, "KE-5XG"}, {7, "KE-6XG"}, {8, "KE-7XG"}}

    Public Sub New()
        Directory.CreateDirectory(Out)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Line?.Dispose()
        File.WriteAllText(Config.IniFilePath, SavedIni)
        My.Application.ChangeUICulture("en-US")
        For Each f In {"/SerialCode.txt", "/ConfigSettings/ConfigData_KE-6XG_insp.ini", "/ConfigSettings/ConfigData_KE-7XG_insp.ini"}
            File.Delete(AppDir & f)
        Next
        Directory.Delete(Out, True)
    End Sub

    Private Sub Unit(sys As Integer)
        Line = New UnitLine("-system " & sys)
    End Sub

    ''' <summary>A line of the stand-in's state: System, Memory (e.g. 02-00-30-00-00) or Serial.</summary>
    Private Function State(key As String) As String
        Return Line.State.Split({vbLf}, StringSplitOptions.None).First(Function(l) l.StartsWith(key & "=")).Substring(key.Length + 1)
    End Function

    ''' <summary>The stand-in's memory bytes as the program decodes them for the current system.</summary>
    Private Function Decoded() As Data.DataTable
        Return LogTools.AnalizeConfig(State("Memory").Split("-"c).Select(Function(h, i) Tuple.Create(i, Convert.ToByte(h, 16))).ToDictionary(Function(p) p.Item1, Function(p) p.Item2))
    End Function

    Private Function ShiftPose() As Integer
        Return CInt(Decoded().Rows.Cast(Of Data.DataRow)().First(Function(r) r("item") = LogMessages.C_ShiftPose)("raw"))
    End Function

    ''' <summary>
    ''' Plays the steps on FormSetting, opened by FormMenu's DIP-SW button and the password, each
    ''' once the screen is idle (its read done, DialogExec showing its result) or a dialog is on
    ''' top; after them notes the screen in Shown. Returns the last FormSetting opened.
    ''' </summary>
    Private Function Play(password As String, ParamArray steps As Action(Of FormSetting)()) As FormSetting
        Dim note As Action(Of FormSetting) = Sub(f) Shown = f.ViewSetting.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)))).Concat({f.LabelSystem.Text}).ToArray()
        Return Screens.Play(Function(m) m.ButtonDIP,
                            Function(forms)
                                Dim pass = forms.OfType(Of DialogPassword)().FirstOrDefault()
                                If pass IsNot Nothing Then pass.TextPass.Text = password : pass.ButtonClose.PerformClick() : Return True
                                Dim fs = TryCast(forms.Last(), FormSetting), exec = TryCast(forms.Last(), DialogExec)
                                Return fs IsNot Nothing AndAlso Not fs.ButtonInit.Enabled OrElse exec IsNot Nothing AndAlso Not exec.ButtonClose.Visible
                            End Function, If(steps.Length = 0, steps, steps.Concat({note}).ToArray()))
    End Function

    Private Shared Function Dialog(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    Private Shared Sub Yes(f As FormSetting)
        Dialog(Of DialogMessage)().Yes_Button.PerformClick()
    End Sub

    ''' <summary>Notes the text of the open DialogMessage and presses its OK (Yes) button.</summary>
    Private Sub Note(f As FormSetting)
        Seen.Add(Dialog(Of DialogMessage)().TextBox1.Text) : Yes(f)
    End Sub

    ''' <summary>Notes the result DialogExec shows and closes it; the screen then reads the unit again.</summary>
    Private Sub Finish(f As FormSetting)
        Dim d = Dialog(Of DialogExec)()
        Seen.Add(d.LabelComplete.Text)
        d.ButtonClose.PerformClick()
    End Sub

    ''' <summary>A row's button, DialogSetting's choice of the value with the given key, its Set button and the confirmation.</summary>
    Private Function Change(row As Integer, key As Integer) As Action(Of FormSetting)()
        Return {Sub(f) GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.ViewSetting, {New DataGridViewCellEventArgs(0, row)}),
                Sub(f)
                    Dim d = Dialog(Of DialogSetting)()
                    d.ComboSetting.SelectedValue = key
                    d.ButtonSetting.PerformClick()
                End Sub, AddressOf Yes, AddressOf Finish}
    End Function

    ''' <summary>A column of the screen after the last step.</summary>
    Private Function Column(col As Integer) As String()
        Return Shown.Take(Shown.Length - 1).Select(Function(r) r.Split("|"c)(col)).ToArray()
    End Function

    Private Function Label(sys As Integer) As String
        Return "System : " & LogMessages.ResourceManager.GetString(If(sys = 0, "T_NotSet", "T_Ke" & (sys - 1) & "xg"))
    End Function

    <Fact>
    Public Sub WrongPasswordOpensNothing()
        Unit(5)
        Assert.Null(Play("SP_SETING"))
    End Sub

    <Theory, InlineData(5, 11), InlineData(6, 12), InlineData(7, 12), InlineData(8, 10)>
    Public Sub ReadingShowsOperateMemoryAndSystem(sys As Integer, rows As Integer)
        Unit(sys)
        Dim buttons As Boolean() = Nothing
        Play("SP_SETTING", Sub(f) buttons = {f.ButtonInit.Visible, f.ButtonUserInit.Visible, f.ButtonSystemSelect.Visible, f.ButtonInspec.Visible, f.ButtonSerial.Visible})
        Dim expect = Decoded().Rows.Cast(Of Data.DataRow)().Select(Function(r) CStr(r("value")))
        Assert.Equal(rows, Shown.Length - 1)
        Assert.Equal(expect, Column(1)) : Assert.Equal(expect, Column(2))
        Assert.Equal(Label(sys), Shown.Last())
        Assert.Equal({sys < 7, sys >= 7, sys >= 7, False, False}, buttons)
    End Sub

    <Theory, InlineData(5, 8, 3, "02-00-30-00-00"), InlineData(6, 0, 1, "82-00-00-00-00"), InlineData(7, 9, 5, "02-00-00-05-00"), InlineData(8, 9, 20, "02-00-14-00-00")>
    Public Sub ARowChangedThroughDialogSettingIsWrittenAndReadBack(sys As Integer, row As Integer, key As Integer, bytes As String)
        Unit(sys)
        Play("SP_SETTING", Change(row, key))
        Assert.Equal({LogMessages.SettingOK}, Seen)
        Assert.Equal(bytes, State("Memory"))
        Dim u = Decoded().Rows(row)
        Assert.Equal(key.ToString(), u("raw"))
        Assert.Equal(u("value"), Column(2)(row))
    End Sub

    <Theory, InlineData(5), InlineData(6), InlineData(7), InlineData(8)>
    Public Sub SaveWritesAFileAndLoadMarksTheTableForWrite(sys As Integer)
        Unit(sys)
        Dim file = Out & "/settings.ini", saved = ""
        Play("SP_SETTING", Sub(s) s.ButtonSave.PerformClick(), Sub(s) FileName(file),
                     Sub(s)
                         saved = IO.File.ReadAllText(file)
                         Config.WritePrivateProfileString(Names(sys), "ShiftPose", "3", file)
                         s.ButtonLoad.PerformClick()
                     End Sub, Sub(s) FileName(file),
                     Sub(s)
                         Seen.Add(s.PanelSetting.BackColor.Name & " " & s.ButtonWrite.Enabled)
                         s.ButtonWrite.PerformClick()
                     End Sub, AddressOf Yes, AddressOf Finish, Sub(s) Seen.Add(s.PanelSetting.BackColor.Name))
        Assert.StartsWith("[" & Names(sys) & "]", saved)
        Assert.Equal(Shown.Length - 1, saved.Split(vbLf).Count(Function(l) l.Contains("=")))
        Assert.Contains("ShiftPose=1", saved)
        Assert.Equal({"Gold True", LogMessages.SettingOK, "Control"}, Seen)
        Assert.Equal(3, ShiftPose())
    End Sub

    <Theory, InlineData(5, 3, "ButtonInit"), InlineData(7, 3, "ButtonUserInit")>
    Public Sub InitializeRestoresTheDefaults(sys As Integer, key As Integer, button As String)
        Unit(sys)
        Play("SP_SETTING", Change(0, key).Concat({Sub(s) CType(s.Controls(button), Button).PerformClick(), AddressOf Yes, AddressOf Finish}).ToArray())
        Assert.Equal({LogMessages.SettingOK, LogMessages.SettingOK}, Seen)
        Assert.Equal("02-00-00-00-00", State("Memory"))
        Assert.Equal(Column(1), Column(2))
    End Sub

    <Theory, InlineData(5, "02-02-77-19-00"), InlineData(6, "62-00-00-00-00")>
    Public Sub InspectionPresetIsWritten(sys As Integer, bytes As String)
        Ini("Processing", "8")
        Unit(sys)
        Play("SP_SETTING", Sub(f) f.ButtonInspec.PerformClick(), AddressOf Yes, AddressOf Finish)
        Assert.Equal(bytes, State("Memory"))
    End Sub

    <Theory, InlineData(7), InlineData(8)>
    Public Sub InspectionPresetIsReadFromItsFile(sys As Integer)
        Ini("Processing", "8")
        Unit(sys)
        Dim file = AppDir & "/ConfigSettings/ConfigData_" & Names(sys) & "_insp.ini"
        Play("SP_SETTING", Sub(f) f.ButtonInspec.PerformClick(), AddressOf Yes, AddressOf Note,
             Sub(f) f.ButtonSave.PerformClick(), Sub(f) FileName(file),
             Sub(f)
                 Config.WritePrivateProfileString(Names(sys), "ShiftPose", "3", file)
                 f.ButtonInspec.PerformClick()
             End Sub, AddressOf Yes, AddressOf Finish)
        Assert.Equal({LogMessages.T_FileReadError, LogMessages.SettingOK}, Seen)
        Assert.Equal(3, ShiftPose())
    End Sub

    <Fact>
    Public Sub SystemSelectedByTheButtonIsReportedByTheUnit()
        Unit(7)
        Play("SP_SETTING", Sub(s) s.ButtonSystemSelect.PerformClick(),
                     Sub(s)
                         Dim d = Dialog(Of DialogSelectSystem)()
                         Seen.Add(d.ButtonKE6XG.Enabled & " " & d.ButtonKE7XG.Enabled)
                         d.ButtonKE7XG.PerformClick()
                     End Sub, AddressOf Finish)
        Assert.Equal({"False True", LogMessages.SettingOK}, Seen)
        Assert.Equal("8", State("System"))
        Assert.Equal(Label(8), Shown.Last())
        Assert.Equal(Decoded().Rows.Cast(Of Data.DataRow)().Select(Function(r) CStr(r("item")) & "|" & CStr(r("value"))).ToArray(), Column(0).Zip(Column(2), Function(a, b) a & "|" & b).ToArray())
    End Sub

    <Fact>
    Public Sub UnitWithoutSystemAsksForOneByItself()
        Unit(0)
        Play("SP_SETTING", Sub(s) Dialog(Of DialogSelectSystem)().ButtonKE6XG.PerformClick(),
                     Sub(s)
                         Seen.Add(s.LabelSystem.Text)
                         Finish(s)
                     End Sub)
        Assert.Equal({Label(0), LogMessages.SettingOK}, Seen)
        Assert.Equal("7", State("System"))
        Assert.Equal(Label(7), Shown.Last())
        Assert.Equal(12, Shown.Length - 1)
    End Sub

    <Fact>
    Public Sub SerialCodeFromItsFileReachesTheUnit()
        Ini("Debug", "1")
        IO.File.WriteAllText(AppDir & "/SerialCode.txt", "SN-0001")
        Unit(5)
        Play("SP_SETTING", Sub(f) f.ButtonSerial.PerformClick(), AddressOf Finish)
        Assert.Equal("SN-0001", State("Serial"))
    End Sub

    ''' <summary>Opens FormSetting alone with the test as the unit: unit runs on the unit's end of the line while the steps answer the screen.</summary>
    Private Sub Alone(unit As Action(Of IO.Ports.SerialPort), ParamArray steps As Func(Of Form, Action)())
        AppInfo.LoadSettings()
        Line = New UnitLine(Nothing)
        Using port As New IO.Ports.SerialPort(Line.Dir & "/ttyUnit") With {.ReadTimeout = 5000}
            port.Open()
            Dim answers = Tasks.Task.Run(Sub() unit(port))
            Answering(Sub()
                          Using f As New FormSetting
                              f.ShowDialog()
                          End Using
                      End Sub, steps)
            answers.Wait()
        End Using
    End Sub

    ''' <summary>
    ''' The first read fails (a wrong checksum), its message is closed, and with nothing read the
    ''' buttons stay off.
    ''' </summary>
    <Fact>
    Public Sub FailedFirstReadLeavesTheButtonsOff()
        Dim buttons As Boolean() = Nothing
        Alone(Sub(port)
                  UnitLine.Request(port)
                  port.Write({&HF0, 1, 0, 5, 7}, 0, 5)
              End Sub, Answer(Of Form)(Sub(b) b.Close(), Function(b) b.GetType().Name = "MessageBoxForm"),
              Answer(Of FormSetting)(Sub(f)
                                         buttons = {f.ButtonInit.Enabled, f.ButtonSystemSelect.Enabled, f.ButtonSerial.Enabled}
                                         f.Close()
                                     End Sub))
        Assert.Equal({False, False, False}, buttons)
    End Sub

    ''' <summary>
    ''' The unit answers the system check but not the read: CLOSE stops the read, so the stop goes
    ''' out at once and not the retry's system check 3 s later.
    ''' </summary>
    <Fact>
    Public Sub CloseDuringTheReadStopsIt()
        Dim codes As New List(Of Byte)
        Alone(Sub(port)
                  UnitLine.Request(port) : UnitLine.Answer(port, &HF0, 5)
                  codes.Add(UnitLine.Request(port)(0))
                  codes.Add(UnitLine.Request(port)(0))
                  If codes(1) = &H34 Then UnitLine.Answer(port, &HF4, 2, 2, 0, 0, 0, 2, 0, 0, 0)
              End Sub, Answer(Of FormSetting)(Sub(f) f.ButtonClose.PerformClick(), Function(f) codes.Count = 1))
        Assert.Equal(New Byte() {&H34, &H34}, codes)
    End Sub

    <Fact>
    Public Sub LanguageChangeReopensTheScreen()
        Unit(5)
        Dim first As FormSetting = Nothing
        Play("SP_SETTING", Sub(s)
                                       first = s
                                       s.ComboLanguage.SelectedIndex = 0
                                       GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(s.ComboLanguage, {EventArgs.Empty})
                                   End Sub, Sub(s) Seen.Add((s Is first) & " " & s.ComboLanguage.SelectedIndex & " " & Threading.Thread.CurrentThread.CurrentUICulture.Name))
        Assert.Equal({"False 0 ja-JP"}, Seen)
        Assert.Equal("ja-JP", AppInfo.Language)
        Assert.StartsWith(LogMessages.ResourceManager.GetString("C_ShiftPose", New CultureInfo("ja-JP")) & "|", Shown(0))
    End Sub
End Class
