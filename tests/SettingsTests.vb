''' <summary>
''' Settings through the INI stand-in: DALTEVANLogTool.ini beside the exe, the log rotation at the
''' start, and ConfigSetting's settings files (its file dialogs are answered by AnswerFileDialog).
''' </summary>
Public Class SettingsTests
    Private Shared ReadOnly ExeDir As String = Path.GetDirectoryName(GetType(Config).Assembly.Location)

    ''' <summary>Runs work while its file dialog is answered (see FileName) and any overwrite question confirmed.</summary>
    Private Shared Function AnswerFileDialog(name As String, work As Func(Of Integer), Optional overwrite As Boolean = False) As Integer
        Dim result As Integer
        Answering(Sub() result = work(), {Answer(Of Form)(Sub(f) FileName(name), AddressOf IsFileDialog)}.Concat(
                  If(overwrite, {Answer(Of Form)(Sub(f) CType(f.AcceptButton, Button).PerformClick())}, {})).ToArray())
        Return result
    End Function

    <Fact>
    Public Sub LogInitializeRotatesTheLogs()
        AppInfo.LoadSettings()
        Dim folder = Path.Combine(ExeDir, "log")
        For Each f In Directory.GetFiles(folder) : File.Delete(f) : Next
        For Each s In {"", ".1", ".2", ".3"} : File.WriteAllText(Path.Combine(folder, "operation.log" & s), s) : Next
        ' Count=3: operation.log.3 goes, the others move up by one.
        LogInitialize()
        Assert.Equal({".1=", ".2=.1", ".3=.2"}, Directory.GetFiles(folder).Select(Function(f) Path.GetExtension(f) & "=" & File.ReadAllText(f)).OrderBy(Function(s) s))
        ' Count=11 with .1 to .10: .10 moves to .11 before .9 takes its place.
        For Each f In Directory.GetFiles(folder) : File.Delete(f) : Next
        For n As Integer = 1 To 10 : File.WriteAllText(Path.Combine(folder, "operation.log." & n), n.ToString()) : Next
        AppInfo.LogCount = 11
        LogInitialize()
        Assert.Equal(Enumerable.Range(2, 10).Select(Function(n) $".{n}={n - 1}"), Directory.GetFiles(folder).Select(Function(f) Path.GetExtension(f) & "=" & File.ReadAllText(f)).OrderBy(Function(s) s.Length).ThenBy(Function(s) s))
        ' Count=0 deletes every log.
        AppInfo.LogCount = 0
        LogInitialize()
        Assert.Empty(Directory.GetFiles(folder))
        AppInfo.LoadSettings()
    End Sub

    <Fact>
    Public Sub SettingsFileErrors()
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
            Assert.Equal(2, AnswerFileDialog(file, AddressOf cs.LoadConfigSettings))
            Assert.Equal({0, 9, 255}, {cs.Setting_ShiftPose, cs.Setting_OngoingSS, cs.Setting_OngoingTS})
            ' The inspection file is only for KE-6XG and KE-7XG; a cancelled dialog gives 1.
            Assert.Equal(1, cs.LoadConfigSettings_insp())
            Assert.Equal(1, AnswerFileDialog(Nothing, AddressOf cs.LoadConfigSettings))
            ' The tool's own INI is refused as a target, spelled as the dialog gives it here.
            Assert.Equal(2, AnswerFileDialog(ini.Replace("\", "/"), AddressOf cs.SaveConfigSettings, overwrite:=True))
            Assert.Equal(saved, IO.File.ReadAllText(ini))
            ' A file that cannot be written: the INI functions answer 0 and the save goes on.
            Assert.Equal(0, AnswerFileDialog("/proc/setv-test.ini", AddressOf cs.SaveConfigSettings))
            ' A malformed line of the tool's INI (a system without a name) ends its load.
            Config.WritePrivateProfileString("System Settings", "9", "KE-8XG", ini)
            Assert.False(New ApplicationConfig().LoadSettings())
            ' An unknown system: no save dialog, and a chosen file is not read.
            SysCode = 1
            Assert.Equal(1, cs.SaveConfigSettings())
            Assert.Equal(3, AnswerFileDialog(file, AddressOf cs.LoadConfigSettings))
        Finally
            IO.File.WriteAllText(ini, saved)
            IO.File.Delete(file)
            SysCode = 0
        End Try
    End Sub
End Class
