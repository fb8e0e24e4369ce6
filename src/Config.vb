''' <summary>
''' 設定クラス(XML,INI)
''' </summary>
Public Class Config
    ''' <summary>
    ''' 設定を管理する.iniファイルのパスを示します。
    ''' </summary>
    ''' <returns>設定を管理する.iniファイルのパス</returns>
    Public Shared ReadOnly Property IniFilePath As String
        Get
            ' Path of the INI file that every settings call passes: the executable's folder, plus
            ' a backslash only when the folder does not already end in one, followed by the fixed
            ' file name.
            Return My.Application.Info.DirectoryPath & If(Right(My.Application.Info.DirectoryPath, 1) <> "\", "\", "") & "DALTEVANLogTool.ini"
        End Get
    End Property
    ''' <summary>Application settings section name</summary>
    Protected Const SectionAPPL As String = "Application Settings"
    ''' <summary>Log settings section name</summary>
    Protected Const SectionLOG As String = "Log Settings"
    ''' <summary>Communication settings section name</summary>
    Protected Const SectionCOMMID As String = "Communication Settings"

    ''' <summary>System settings section name</summary>
    Protected Const SectionSYSTEM As String = "System Settings"
    ''' <summary>Node settings section name</summary>
    Public Const SectionNODE As String = "Node Settings"
    ''' <summary>
    ''' The INI calls match section names exactly as written, so changing a constant changes which
    ''' section is read or written.
    ''' </summary>
    Protected Const SectionSA As String = "SA Settings"

    ''' <summary>
    ''' INI設定書き込みのWIN32のlibraryをインポートする
    ''' </summary>
    ''' <param name="lpAppName">セクション名</param>
    ''' <param name="lpKeyName">キー名</param>
    ''' <param name="lpString">キーに対する値</param>
    ''' <param name="lpFileName">INIファイルがある場所</param>
    Public Shared Function WritePrivateProfileString(ByVal lpAppName As String,
      ByVal lpKeyName As String,
      ByVal lpString As String,
      ByVal lpFileName As String) As Integer
        ' The Shared wrappers pass their arguments unchanged to Kernel32Ini and return its result.
        ' Subclasses call them with IniFilePath as the file name.
        Return Kernel32Ini.WritePrivateProfileString(lpAppName, lpKeyName, lpString, lpFileName)
    End Function
    ''' <summary>
    ''' INI設定を読込するWIN32のlibraryをインポートする
    ''' </summary>
    ''' <param name="lpAppName">セクション名</param>
    ''' <param name="lpKeyName">キー名</param>
    ''' <param name="lpDefault">キーに対する値がない時、デフォルト値を設定する</param>
    ''' <param name="lpReturnedString">キーに対する値が得られる</param>
    ''' <param name="nSize">lpReturnedStringのバッファサイズ</param>
    ''' <param name="lpFileName">INIファイルがある場所</param>
    Public Shared Function GetPrivateProfileString(
        ByVal lpAppName As String,
        ByVal lpKeyName As String,
        ByVal lpDefault As String,
        ByVal lpReturnedString As System.Text.StringBuilder,
        ByVal nSize As Integer,
        ByVal lpFileName As String) As Integer
        ' lpReturnedString receives the value; nSize tells the callee how many characters the
        ' StringBuilder may take, which ApplicationConfig sets to its capacity.
        Return Kernel32Ini.GetPrivateProfileString(lpAppName, lpKeyName, lpDefault, lpReturnedString, nSize, lpFileName)
    End Function
    ''' <summary>
    ''' 設定ファイルのINTタイプキーに対する値を取得するライブラリーを呼び出す。
    ''' </summary>
    ''' <param name="lpAppName">セクション名</param>
    ''' <param name="lpKeyName">キー名</param>
    ''' <param name="nDefault">キーに対する値がない時、デフォルト値を設定する</param>
    ''' <param name="lpFileName">INIファイルがある場所</param>
    Public Shared Function GetPrivateProfileInt(
        ByVal lpAppName As String,
        ByVal lpKeyName As String,
        ByVal nDefault As Integer,
        ByVal lpFileName As String) As Integer
        ' Returns nDefault when the key is absent. ApplicationConfig compares the result with 1 to
        ' form its flags, so any other number reads as False.
        Return Kernel32Ini.GetPrivateProfileInt(lpAppName, lpKeyName, nDefault, lpFileName)
    End Function
    ''' <summary>
    ''' Fills returnedString ByRef. ApplicationConfig passes a null-filled string of bufferSize
    ''' characters, then trims the trailing nulls and splits the null-separated key=value entries.
    ''' </summary>
    Public Shared Function GetPrivateProfileSection(ByVal appName As String,
                                                    ByRef returnedString As String,
                                                    ByVal bufferSize As Integer,
                                                    ByVal fileName As String) As Integer
        Return Kernel32Ini.GetPrivateProfileSection(appName, returnedString, bufferSize, fileName)
    End Function
    ''' <summary>
    ''' 設定の読込を行います。
    ''' </summary>
    ''' <returns>True:設定読込成功/False:設定読込失敗</returns>
    Overridable Function LoadSettings() As Boolean
        ' Base implementations are placeholders that subclasses override: LoadSettings reports
        ' success, while the three Integer methods report -1, the error value in their documented
        ' codes.
        Return True
    End Function
    ''' <summary>
    ''' Follows the same -1 error convention as SaveConfigSettings.
    ''' </summary>
    Overridable Function LoadConfigSettings() As Integer
        Return -1
    End Function
    ''' <summary>
    ''' コンフィグファイル書込み
    ''' </summary>
    ''' <remarks>-1:エラー</remarks>
    Overridable Function SaveConfigSettings() As Integer
        Return -1
    End Function
    ''' <summary>
    ''' ロット設定の読込を行います。
    ''' </summary>
    ''' <returns>-1：エラー,1:存在しない，0：読込成功</returns>
    Overridable Function LoadConfigSettings_insp() As Integer
        Return -1
    End Function
End Class
