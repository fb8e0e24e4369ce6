''' <summary>
''' Settings through the INI stand-in: DALTEVANLogTool.ini beside the exe, the log rotation at the
''' start, and ConfigSetting's settings files (its file dialogs are answered by Answer).
''' </summary>
Public Class SettingsTests
    Private Shared ReadOnly ExeDir As String = Path.GetDirectoryName(GetType(Config).Assembly.Location)
    Private Shared ReadOnly Props As Reflection.PropertyInfo() = GetType(ConfigSetting).GetProperties().Where(Function(p) p.Name.StartsWith("Setting_")).ToArray()

    ''' <summary>
    ''' Runs work while a timer answers the file dialog it opens: name typed into the file name box
    ''' ("" keeps the proposed name, Nothing cancels), then the dialog and any overwrite question
    ''' are confirmed.
    ''' </summary>
    Private Shared Function Answer(name As String, work As Func(Of Integer)) As Integer
        Dim done As New HashSet(Of Form)
        Using tm As New Timer With {.Interval = 200}
            AddHandler tm.Tick, Sub()
                                    Dim f = Application.OpenForms.OfType(Of Form).LastOrDefault()
                                    If f Is Nothing OrElse Not done.Add(f) Then Return
                                    Dim box = f.Controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                    If box IsNot Nothing AndAlso name <> "" Then box.Text = name
                                    Dim b = CType(If(box IsNot Nothing AndAlso name Is Nothing, f.CancelButton, f.AcceptButton), Button)
                                    f.BeginInvoke(New MethodInvoker(AddressOf b.PerformClick))
                                End Sub
            tm.Start()
            Return work()
        End Using
    End Function

    <Fact>
    Public Sub LoadSettingsReadsTheShippedIni()
        Dim folder = Path.Combine(ExeDir, "ConfigSettings")
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Dim a = AppInfo
        Assert.True(a.LoadSettings())
        Assert.True(Directory.Exists(folder))
        Assert.True(a.OutputFolder.EndsWith("\") AndAlso Directory.Exists(a.OutputFolder))
        Assert.Equal({True, False, True}, {a.ReturnFlag, a.DebugFlag, a.CountFlag})
        Assert.Equal({"en-US", "0", "115200", "", "0", "3"}, {a.Language, a.ProcessingFlag, a.Bps, a.PortNumber, CInt(a.LogLevel), a.LogCount}.Select(Function(v) v.ToString()))
        Assert.Equal("0 NotSet,5 KE-4XG,6 KE-5XG,7 KE-6XG,8 KE-7XG", String.Join(",", a.Systems.Keys.Select(Function(k) k & " " & a(k))))
        Assert.Equal("0 ACT PORT 0,5 ACT STBD 5,6 ACT CP 6,7 ACT CS 7,1 RC CH1 1,2 RC CH2 2,3 RC CH3 3,4 RC CH4 4",
                     String.Join(",", a.NodeTypes.Select(Function(n) $"{n.Key} {n.Value.Item1} {n.Value.Item2} {n.Value.Item3}")))
        ' The SAs of RC1 to RC4 carry the numbers 4 to 7, and no number is -1 ("select all").
        Assert.Equal(New Byte() {&HC1, &HC2, &HC3, &HC4}, {a.SA(4), a.SA(5), a.SA(6), a.SA(7)})
        Assert.Equal(1, a.SANo(&HC1) - 3)
        Assert.DoesNotContain(a.SATypes.Values, Function(v) v.Item1 = -1)
    End Sub

    <Fact>
    Public Sub PortAndLanguageAreWrittenAndLoadBack()
        Dim ini = Config.IniFilePath
        Dim saved = File.ReadAllText(ini)
        Try
            AppInfo.LoadSettings()
            AppInfo.PortNumber = "/dev/ttyS9"
            AppInfo.Language = "ja-JP"
            Dim again As New ApplicationConfig
            Assert.True(again.LoadSettings())
            Assert.Equal({"/dev/ttyS9", "ja-JP"}, {again.PortNumber, again.Language})
            ' Both values were replaced in place; nothing else in the file changed.
            Assert.Equal(saved.Replace("Port=", "Port=/dev/ttyS9").Replace("Language=en-US", "Language=ja-JP"), File.ReadAllText(ini))
            ' A malformed line (a system without a name) ends the load.
            Config.WritePrivateProfileString("System Settings", "9", "KE-8XG", ini)
            Assert.False(again.LoadSettings())
        Finally
            File.WriteAllText(ini, saved)
        End Try
    End Sub

    <Fact>
    Public Sub LogInitializeRotatesTheLogs()
        AppInfo.LoadSettings()
        Dim folder = Path.Combine(ExeDir, "log")
        For Each f In Directory.GetFiles(folder) : File.Delete(f) : Next
        For Each s In {"", ".1", ".2", ".3"} : File.WriteAllText(Path.Combine(folder, "operation.log" & s), s) : Next
        ' Count=3: operation.log.3 goes, the others move up by one.
        LogInitialize()
        Assert.Equal({".1=", ".2=.1", ".3=.2"}, Directory.GetFiles(folder).Select(Function(f) Path.GetExtension(f) & "=" & File.ReadAllText(f)).OrderBy(Function(s) s))
        ' Count=0 deletes every log.
        AppInfo.LogCount = 0
        LogInitialize()
        Assert.Empty(Directory.GetFiles(folder))
        AppInfo.LoadSettings()
    End Sub

    ''' <summary>
    ''' Each system saves its keys under the proposed name in ConfigSettings\ and loads them back;
    ''' with bit 8 of Processing, KE-6XG and KE-7XG save the _insp file that LoadConfigSettings_insp reads.
    ''' </summary>
    <Fact>
    Public Sub EachSystemSavesAndLoadsBack()
        AppInfo.LoadSettings()
        Dim keyCounts = {11, 12, 12, 10}
        For Each insp In {False, True}
            For sys = If(insp, 7, 5) To 8
                SysCode = sys
                AppInfo.ProcessingFlag = If(insp, 8, 0)
                Dim section = "KE-" & (sys - 1) & "XG"
                Dim file = Path.Combine(ExeDir, "ConfigSettings", If(insp, "ConfigData_" & section & "_insp.ini", "NewConfigData_" & section & ".ini"))
                Dim saved As New ConfigSetting
                For i = 0 To Props.Length - 1 : Props(i).SetValue(saved, i + 1) : Next
                Assert.Equal(0, Answer("", AddressOf saved.SaveConfigSettings))
                Dim text = IO.File.ReadAllText(file)
                Assert.StartsWith("[" & section & "]", text)
                Assert.Equal(keyCounts(sys - 5), text.Count(Function(c) c = "="c))
                Dim loaded As New ConfigSetting
                Assert.Equal(0, If(insp, loaded.LoadConfigSettings_insp(), Answer(file, AddressOf loaded.LoadConfigSettings)))
                For Each p In Props
                    Assert.Equal(If(text.Contains(vbLf & p.Name.Substring(8) & "="), p.GetValue(saved), 0), p.GetValue(loaded))
                Next
                IO.File.Delete(file)
            Next
        Next
        AppInfo.LoadSettings()
    End Sub

    <Fact>
    Public Sub ConfigSettingErrors()
        AppInfo.LoadSettings()
        Dim file = Path.Combine(ExeDir, "ConfigSettings", "Missing.ini")
        Dim ini = Config.IniFilePath
        Dim saved = IO.File.ReadAllText(ini)
        Try
            ' KE-4XG without its last key (OngoingTS): 255 comes back and the load stops with 2,
            ' after the keys before it were read ("x" does not start with a digit: 0).
            IO.File.WriteAllText(file, "[ke-4xg]" & vbLf & "ShiftPose=x" & vbLf & String.Join(vbLf,
                {"ShiftDirect", "TReady", "BackingT", "OngoingT", "TDirect", "Engine34", "BackingS", "BackingSS", "OngoingSS"}.Select(Function(k) k & "=9")))
            SysCode = 5
            Dim cs As New ConfigSetting With {.Setting_ShiftPose = 1, .Setting_OngoingTS = 1}
            Assert.Equal(2, Answer(file, AddressOf cs.LoadConfigSettings))
            Assert.Equal({0, 9, 255}, {cs.Setting_ShiftPose, cs.Setting_OngoingSS, cs.Setting_OngoingTS})
            ' The inspection file is only for KE-6XG and KE-7XG; a cancelled dialog gives 1.
            Assert.Equal(1, cs.LoadConfigSettings_insp())
            Assert.Equal(1, Answer(Nothing, AddressOf cs.LoadConfigSettings))
            ' The tool's own INI is refused as a target, spelled as the dialog gives it here.
            Assert.Equal(2, Answer(ini.Replace("\", "/"), AddressOf cs.SaveConfigSettings))
            Assert.Equal(saved, IO.File.ReadAllText(ini))
            ' A file that cannot be written: the INI functions answer 0 and the save goes on.
            Assert.Equal(0, Answer("/proc/setv-test.ini", AddressOf cs.SaveConfigSettings))
            ' An unknown system: no save dialog, and a chosen file is not read.
            SysCode = 1
            Assert.Equal(1, cs.SaveConfigSettings())
            Assert.Equal(3, Answer(file, AddressOf cs.LoadConfigSettings))
        Finally
            IO.File.WriteAllText(ini, saved)
            IO.File.Delete(file)
            SysCode = 0
        End Try
    End Sub
End Class
