' Holds the module-wide state shared by the forms (AppInfo, SettingInfo and integer globals) and
' the file and logging helpers. CreateFolder builds a path one level at a time and reports whether
' every level could be made. LogInitialize makes the log folder and rotates the operation.* files,
' keeping up to AppInfo.LogCount numbered copies. LogEntry appends one line per call to
' AppInfo.LogPath while holding LogMtx. SettingsMakeFolder makes the ConfigSettings folder beside
' the executable.
Imports System.IO

Public Module ModuleCommon
    Public Enum CheckResult
        None
        OK
        NG
    End Enum
    ''' <summary>
    ''' The values 0, 1 and 2 index strLevel in LogEntry and are compared with AppInfo.LogLevel, so
    ''' their order matters.
    ''' </summary>
    Public Enum Level
        DBG   ' デバッグレベル
        INF   ' インフォメーションレベル
        [ERR]  ' エラーレベル
    End Enum
    Public Enum RetCode
        Normal = 0
        ErrFileRead = 2
        ErrSysCode = 3
        ErrFileWrite = 2
    End Enum

    Public AppInfo As New ApplicationConfig '共通アプリケーション定義
    Public SettingInfo As New ConfigSetting  'Config設定 Sheet Setting
    Public ConnectNode As Integer
    Public SysCode As Integer
    Private _SelSysCode As Integer
    Public Property SelSysCode As Integer
        Get
            Return _SelSysCode
        End Get
        Set(value As Integer)
            _SelSysCode = value
        End Set
    End Property

    ''' <summary>
    ''' An unnamed mutex, so it orders LogEntry calls only within this process.
    ''' </summary>
    Public LogMtx As Threading.Mutex = New Threading.Mutex    ' 排他制御用

    ''' <summary>
    ''' Returns True when the folder already exists or every level was made, and False if a
    ''' CreateDirectory call throws; levels made before the failure remain. Example: "C:\a\b" gives
    ''' "C:\", "C:\a\", "C:\a\b\" in turn.
    ''' </summary>
    Public Function CreateFolder(ByVal Name As String) As Boolean
        CreateFolder = True
        Dim Folder As String = ""
        Dim Kaisou() As String

        If System.IO.Directory.Exists(Name) = False Then
            Kaisou = Name.Split("\"c)

            Folder = ""
            Try
                For i As Integer = 0 To Kaisou.Length - 1
                    Folder &= Kaisou(i) & "\"
                    If Not System.IO.Directory.Exists(Folder) Then
                        System.IO.Directory.CreateDirectory(Folder)
                    End If

                Next
            Catch ex As Exception
                CreateFolder = False
            End Try
        End If
    End Function


    ''' <summary>
    ''' ログ作成を初期化する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LogInitialize()

        Dim strFolder As String = My.Application.Info.DirectoryPath
        strFolder &= "\log\"

        If Not File.Exists(strFolder) Then
            CreateFolder(strFolder)
        End If

        ' ログ数設定を超えたログファイルは削除（２Step目でログ数を増やす前に実施）
        If AppInfo.LogCount > 0 Then
            If File.Exists(AppInfo.LogPath & "." & AppInfo.LogCount.ToString) Then
                File.Delete(AppInfo.LogPath & "." & AppInfo.LogCount.ToString)
            End If
        End If

        ' ログファイル数を確認
        Dim FileArray As String() = Directory.GetFiles(strFolder, "operation.*")
        ' Sorted by length, then text, and reversed so the highest suffix is renamed first, e.g.
        ' .10 to .11 before .9 to .10 and .2 to .3 before .1 to .2, which keeps each move target
        ' free.
        Array.Sort(FileArray, Function(a, b) If(a.Length = b.Length, String.CompareOrdinal(a, b), a.Length - b.Length))
        Array.Reverse(FileArray)

        ' operation.log、operation.log.1～3の存在確認
        Dim Num As Integer
        ' Example with LogCount 3 and operation.log, .1, .2 present: the reversed order is .2, .1,
        ' .log, so .2 becomes .3, .1 becomes .2, and operation.log becomes operation.log.1.
        For Each strFile As String In FileArray
            ' LogCount 0 deletes every matching file and renames nothing.
            If AppInfo.LogCount = 0 Then
                ' ログ数=0なら全ファイル削除
                File.Delete(strFile)
            ElseIf strFile.EndsWith(AppInfo.LogCount.ToString) Then
                ' ログ数が3なら拡張子.3ファイル削除
                File.Delete(strFile)
            Else
                ' Only the text after the last dot is parsed, so "log" fails and the file gets
                ' ".1" added instead.
                If Int32.TryParse(strFile.Substring(strFile.LastIndexOf(".") + 1), Num) Then
                    File.Move(strFile, strFile.Substring(0, strFile.LastIndexOf(".")) & "." & (Num + 1).ToString)
                Else
                    File.Move(strFile, strFile & ".1")
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' ログへのエントリー
    ''' </summary>
    ''' <param name="Lev">ログレベル</param>
    ''' <param name="EntryString">記録内容</param>
    ''' <param name="FuncString">関数名</param>
    ''' <remarks></remarks>
    Public Sub LogEntry(Lev As Level, ByVal EntryString As String, Optional ByVal FuncString As String = "")

        ' Entries below AppInfo.LogLevel are dropped before the mutex is taken; with LogLevel 1,
        ' DBG is skipped while INF and ERR are written.
        If CInt(Lev) < AppInfo.LogLevel Then
            Exit Sub
        End If

        ' 排他制御
        LogMtx.WaitOne()

        Dim strLevel() As String = {"DBG,", "INF,", "ERR,"}             ' ログレベル文字列

        ' ログファイルにエントリー
        Try
            ' The file is opened in append mode with Shift_JIS on every call and closed after one
            ' line. Any exception is swallowed, so control still reaches ReleaseMutex.
            Dim wStream As New StreamWriter(AppInfo.LogPath, True, System.Text.Encoding.GetEncoding("shift_jis"))
            Dim wNow As String
            ' Each line reads date, time with milliseconds, level, function name and text,
            ' separated by commas.
            wNow = Now.ToString("yyyy/MM/dd,HH:mm:ss.fff,")
            wNow &= strLevel(CInt(Lev))     ' ログレベル区分を追加
            wNow &= FuncString & ","        ' 関数名
            wNow &= EntryString
            wStream.WriteLine(wNow)
            wStream.Close()
        Catch ex As Exception
            '例外が発生した時の処理
        End Try

        ' 排他制御
        LogMtx.ReleaseMutex()
    End Sub

    ''' <summary>
    ''' Settingフォルダ作成
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SettingsMakeFolder()

        ' The settings folder is always placed under the executable's directory.
        Dim strFolder As String = My.Application.Info.DirectoryPath
        strFolder &= "\ConfigSettings\"

        If Not File.Exists(strFolder) Then
            CreateFolder(strFolder)
        End If
    End Sub

End Module
