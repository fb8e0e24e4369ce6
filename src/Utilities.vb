' Shared helpers with no instance state, grouped by task: Shift-JIS character-class checks and
' byte sizing, conversion between form values and database parameter values (empty or zero becomes
' DBNull), date and time text formatting, folder creation and cleanup of date-prefixed files, a
' Windows power-off through Win32 token calls, CSV splitting with quote handling, and Shift-JIS
' decoding of byte arrays. GetArriveDate builds on FormatDate. CsvStirngItemsGet repeats
' CsvSplit's field counting so that its indexes point into the array CsvSplit returns for the same
' input. WindowsShutDown must enable the shutdown privilege on its own token before it asks
' Windows to power off.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
''' <summary>
''' ユーティリティーを定義するクラス
''' </summary>
Public Class Utilities
    ''' <summary>
    ''' 数字文字列(0-9)かどうかチェックする
    ''' </summary>
    ''' <param name="ByData"></param>
    ''' <returns>
    ''' True:数字文字列
    ''' False:以外
    ''' </returns>
    Public Shared Function CheckNumberString(ByData As String) As Boolean
        Dim ans As Boolean = True
        ' The test runs on Shift-JIS bytes rather than characters, so a full-width digit fails: it
        ' encodes as two bytes outside 0x30-0x39.
        Dim data() As Byte = Encoding.GetEncoding("shift_jis").GetBytes(ByData)
        Dim b As Byte
        If data.Length = 0 Then
            ans = False
        Else
            For Each b In data
                If Not ((b >= AscW("0"c) And b <= AscW("9"c))) Then
                    ans = False
                    Exit For
                End If
            Next
        End If
        Return ans
    End Function
    ''' <summary>
    ''' 数値文字列(0-9、.)かどうかチェックする
    ''' </summary>
    ''' <param name="ByData"></param>
    ''' <returns>
    ''' True:数値文字列
    ''' False:以外
    ''' </returns>
    Public Shared Function CheckDoubleString(ByData As String) As Boolean
        Dim ans As Boolean = True
        ' Any mix of digits and dots passes, so "1.2.3" and "." both return True, while signs and
        ' exponents fail.
        Dim data() As Byte = Encoding.GetEncoding("shift_jis").GetBytes(ByData)
        Dim b As Byte
        If data.Length = 0 Then
            ans = False
        Else
            For Each b In data
                If Not ((b >= AscW("0"c) And b <= AscW("9"c)) Or
                        (b = AscW("."c))) Then
                    ans = False
                    Exit For
                End If
            Next
        End If
        Return ans
    End Function
    ''' <summary>
    ''' 金額フォーマットかチェックする
    ''' </summary>
    ''' <param name="ByData"></param>
    ''' <returns>
    ''' True:金額フォーマット
    ''' False:以外
    ''' </returns>
    Public Shared Function CheckCurrencyString(ByData As String) As Boolean
        Dim ans As Boolean = True
        ' Digits and '-' pass in any position, so "-5", "5-" and "-" all return True, while
        ' "1,000" fails on the comma.
        Dim data() As Byte = Encoding.GetEncoding("shift_jis").GetBytes(ByData)
        Dim b As Byte
        If data.Length = 0 Then
            ans = False
        Else
            For Each b In data
                If Not ((b >= AscW("0"c) And b <= AscW("9"c)) Or (b = AscW("-"c))) Then
                    ans = False
                    Exit For
                End If
            Next
        End If
        Return ans
    End Function
    ''' <summary>
    ''' 16進数文字列(0-9、a~f、A~F)かどうかチェックする
    ''' </summary>
    ''' <param name="ByData"></param>
    ''' <returns>
    ''' True:数字文字列
    ''' False:以外
    ''' </returns>
    Public Shared Function CheckBinaryString(ByData As String) As Boolean
        Dim ans As Boolean = True
        ' Only bare hex digits pass, so a "0x" prefix fails on the 'x'.
        Dim data() As Byte = Encoding.GetEncoding("shift_jis").GetBytes(ByData)
        Dim b As Byte
        If data.Length = 0 Then
            ans = False
        Else
            For Each b In data
                If Not ((b >= AscW("0"c) And b <= AscW("9"c)) Or
                    (b >= AscW("A"c) And b <= AscW("F"c)) Or
                        (b >= AscW("a"c) And b <= AscW("f"c))) Then
                    ans = False
                    Exit For
                End If
            Next
        End If
        Return ans
    End Function
    ''' <summary>
    ''' ASCII文字列(0x01 - 0x7f)かどうかチェックする
    ''' </summary>
    ''' <param name="ByData"></param>
    ''' <returns>
    ''' True:ASCII文字列
    ''' False:以外
    ''' </returns>
    Public Shared Function CheckAsciiString(ByData As String) As Boolean
        Dim ans As Boolean = True
        Dim data() As Byte = Encoding.GetEncoding("shift_jis").GetBytes(ByData)
        ' A double-byte character makes the byte count exceed the character count, and a
        ' single-byte Shift-JIS character above 0x7F, such as half-width katakana, is no ASCII
        ' either. An empty string returns True.
        If Not (ByData.Length = data.Length) OrElse data.Any(Function(b) b > &H7F) Then
            ans = False
        End If
        Return ans
    End Function
    ''' <summary>
    ''' IPアドレスの書式チェック
    ''' </summary>
    ''' <param name="IPString"></param>
    ''' <returns></returns>
    Public Shared Function CheckIPString(IPString As String, ByRef IPEditString As String) As Boolean
        Dim ans As Boolean
        ' The split must give exactly four parts, so "1.2.3" or a trailing dot fails at once.
        Dim Ips() As String = IPString.Split(".")
        Dim IP(3) As Integer
        If Ips.Length <> 4 Then
            ans = False
        Else
            For i As Integer = 0 To 3
                ' Trimming comes first, so a part made only of spaces fails the empty check.
                Ips(i) = Ips(i).Trim()
                If String.IsNullOrEmpty(Ips(i)) Then
                    ans = False
                    ' Exit Function returns the function's default value, False, and leaves
                    ' IPEditString unchanged.
                    Exit Function
                End If
                If CheckNumberString(Ips(i)) = False Then
                    ans = False
                    Exit Function
                End If
                ' A part too large for an Integer fails like any part above 255.
                If Integer.TryParse(Ips(i), IP(i)) = False OrElse IP(i) < 0 Or IP(i) > 255 Then
                    ans = False
                    Exit Function
                End If
            Next
            ' The D format drops leading zeros, so a part "007" is written back as "7".
            ' IPEditString is only set on this success path.
            IPEditString = String.Format("{0:D}.{1:D}.{2:D}.{3:D}", IP(0), IP(1), IP(2), IP(3))
            ans = True
        End If
        Return ans
    End Function
    ''' <summary>
    ''' バイトサイズに変換する
    ''' </summary>
    ''' <param name="ByData"></param>
    ''' <returns></returns>
    Public Shared Function GetStringSize(ByData As String) As Integer
        Dim ans As Integer = 0
        Dim data() As Byte
        ' Counts Shift-JIS bytes, so "Aあ" gives 3: one byte for the letter and two for the kana.
        data = Encoding.GetEncoding("shift_jis").GetBytes(ByData)
        ans = data.Length
        Return ans
    End Function
    ''' <summary>
    ''' 指定バイト数の文字列へ変換する
    ''' </summary>
    ''' <param name="ByData">変換元文字列</param>
    ''' <param name="StringSize">バイト</param>
    ''' <returns>
    ''' sjis変換したバイト数となる
    ''' </returns>
    Public Shared Function GetStringFixSize(ByData As String, ByVal StringSize As Integer) As String
        Dim ans As String = ""
        Dim ens As Encoding = Encoding.GetEncoding("shift_jis")
        Dim data() As Byte = ens.GetBytes(ByData)
        Dim len As Integer = data.Length
        ' When the text is too long, whole-character prefixes are re-encoded from longest to
        ' shortest, so the cut falls between characters whenever some prefix fits.
        If (len > StringSize) Then
            '' 指定長に変換する
            For i As Integer = ByData.Length To 1 Step -1
                ' GetBytes writes the prefix over the start of the existing data array and returns
                ' how many bytes it used.
                len = ens.GetBytes(ByData, 0, i, data, 0)
                If (len <= StringSize) Then
                    Array.Resize(data, len)
                    Exit For
                End If
            Next
        End If
        Dim len2 = data.Length
        ' Growing the array and filling the tail with spaces pads short text. Example: "あいう" at
        ' size 5 is 6 bytes, the two-character prefix is 4 bytes and fits, and byte 4 becomes a
        ' space, giving "あい ".
        Array.Resize(data, StringSize)
        For i = len2 To StringSize - 1
            data(i) = 32  '' 半角空白
        Next
        ans = New String(ens.GetChars(data))
        Return ans
    End Function
#Region "ParameterValue"

    Public Shared Function ToParameterDateTime(Data As Nullable(Of DateTime)) As Object
        Dim ans As Object
        ' IsNothing is True for a Nullable with no value, so an empty Nullable becomes DBNull.
        If IsNothing(Data) Then
            ans = System.DBNull.Value
        Else
            ans = Data.Value
        End If
        Return ans
    End Function

    Public Shared Function ToParameterDateTime(Data As String) As Object
        Dim ans As Object
        If String.IsNullOrEmpty(Data) Then
            Return System.DBNull.Value
        End If
        ' Only the 14-character form yyyyMMddHHmmss is accepted. Any other length, or text that
        ' fails the exact parse, becomes DBNull rather than throwing.
        If Data.Length <> 14 Then
            Return System.DBNull.Value
        End If
        Dim Result As DateTime
        If DateTime.TryParseExact(Data, "yyyyMMddHHmmss", CultureInfo.InvariantCulture,
           DateTimeStyles.None, Result) Then
            ans = DateTime.ParseExact(Data, "yyyyMMddHHmmss", Nothing)
        Else
            ans = System.DBNull.Value
        End If
        Return ans
    End Function

    Public Shared Function ToParameterInteger(Text As String) As Object
        If String.IsNullOrEmpty(Text) Then
            Return System.DBNull.Value
        End If
        ' Non-empty text that is not an integer throws from Int32.Parse; it does not become
        ' DBNull.
        Dim ans As Integer = Int32.Parse(Text)
        Return ans
    End Function

    Public Shared Function ToParameterInteger(data As Object) As Object
        If IsNothing(data) Then
            Return System.DBNull.Value
        End If
        ' Strings follow the same rules as the String overload. A boxed Integer 0 becomes DBNull,
        ' and every other type, Long or Decimal for example, falls through to DBNull at the end.
        If TypeOf (data) Is String Then
            If String.IsNullOrEmpty(data.ToString()) Then
                Return System.DBNull.Value
            Else
                Dim ans As Integer = Int32.Parse(data.ToString())
                Return ans
            End If
        End If
        If TypeOf (data) Is Integer Then
            If Convert.ToInt32(data) = 0 Then
                Return DBNull.Value
            Else
                Return Convert.ToInt32(data)
            End If
        End If

        Return System.DBNull.Value
    End Function

    Public Shared Function ToParameterDecimal(Text As String) As Object
        If String.IsNullOrEmpty(Text) Then
            Return System.DBNull.Value
        End If
        ' Convert.ToDecimal parses with the current culture and throws on text that is not a
        ' number.
        Dim ans As Decimal = Convert.ToDecimal(Text)
        Return ans
    End Function

    Public Shared Function ToParameterInteger(value As Integer) As Object
        ' Zero maps to DBNull, the same as a boxed Integer 0 in the Object overload.
        If value = 0 Then
            Return DBNull.Value
        End If
        Return value
    End Function

    Public Shared Function ToParameterString(Text As String) As Object
        If String.IsNullOrEmpty(Text) Then
            Return System.DBNull.Value
        End If
        Return Text
    End Function

    Public Shared Function ToParameterTimeString(Text As String) As Object
        If String.IsNullOrEmpty(Text) Then
            Return System.DBNull.Value
        End If
        ' Short times are left-padded to six digits, so "930" becomes "000930". Text of six or
        ' more characters passes through unchanged.
        If Text.Length < 6 Then
            Return Text.PadLeft(6, "0"c)
        End If
        Return Text
    End Function

    Public Shared Function ToParameterString(data As Object) As Object
        If IsNothing(data) Then
            Return System.DBNull.Value
        End If
        ' Any object whose ToString is empty is sent as DBNull; otherwise its text is sent.
        If String.IsNullOrEmpty(data.ToString()) Then
            Return System.DBNull.Value
        Else
            Return data.ToString()
        End If
    End Function

    Public Shared Function ToDecimal(data As Object, Optional ByVal def As Integer = 0) As Decimal
        ' Only DBNull takes the default, which is widened from Integer to Decimal. Every other
        ' value goes to Convert.ToDecimal.
        If TypeOf data Is DBNull Then
            Return New Decimal(def)
        Else
            Return Convert.ToDecimal(data)
        End If
    End Function

    Public Shared Function ToInteger(data As Object, Optional ByVal def As Integer = 0) As Integer
        ' Reverses the parameter converters when reading a value back: DBNull gives def, and
        ' anything else goes through Convert.ToInt32.
        If TypeOf data Is DBNull Then
            Return def
        Else
            Return Convert.ToInt32(data)
        End If
    End Function

    Public Shared Function ToIntegerString(data As Object) As String
        ' DBNull reads back as an empty string, so it pairs with the String-to-parameter
        ' converters, which turn empty text into DBNull.
        If TypeOf data Is DBNull Then
            Return String.Empty
        Else
            Return Convert.ToInt32(data).ToString()
        End If
    End Function

    Public Shared Function ToDateTime(data As Object) As System.Nullable(Of DateTime)
        ' DBNull reads back as an empty Nullable, the opposite of the Nullable overload of
        ' ToParameterDateTime.
        If TypeOf data Is DBNull Then
            Return Nothing
        Else
            Return Convert.ToDateTime(data)
        End If
    End Function

#End Region
#Region "Parameter"

    ''' <summary>
    ''' 指定した個数分のパラメータ文字列を返す
    ''' </summary>
    ''' <param name="Key">パラメータ名</param>
    ''' <param name="Cnt">個数</param>
    ''' <returns>SQL用パラメータ文字列</returns>
    ''' e.g)
    '''   :SUID1, :SUID2, :SUID3....
    Public Shared Function GetParameterName(Key As String, Cnt As Integer) As String
        Dim ans As String = ""
        ' Numbering starts at 1. A Cnt of zero or less returns an empty string.
        For i As Integer = 1 To Cnt
            If i > 1 Then
                ans += ", "
            End If
            ans += ":" + Key + i.ToString()
        Next
        Return ans
    End Function

#End Region
#Region "データFormat"
    ''' <summary>
    ''' yyyymmddをyyyy/mm/ddへ変換する
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns></returns>
    Public Shared Function FormatDate(ByVal data As String, Optional ByVal code As String = "/") As String
        ' Only input of exactly eight characters is split, with no check of its content, so
        ' "12345678" becomes "1234/56/78". Other lengths are returned as they are.
        If data.Length = 8 Then
            Return data.Substring(0, 4) + code + data.Substring(4, 2) + code + data.Substring(6, 2)
        Else
            Return data
        End If
    End Function

    ''' <summary>
    ''' hhmmssをhh:mmへ変換する
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns></returns>
    Public Shared Function FormatTime(ByVal data As String) As String
        ' Example: "930" is padded to "000930" and returned as "00:09"; the seconds are dropped.
        ' Text longer than six characters is returned unchanged.
        If (data.Length < 6) Then
            '0が無い場合は補正する
            data = data.PadLeft(6, "0"c)
        End If
        If data.Length = 6 Then
            Return data.Substring(0, 2) + ":" + data.Substring(2, 2)
        Else
            Return data
        End If
    End Function
    ''' <summary>
    ''' 納期日を取得する
    ''' </summary>
    ''' <param name="data">発注日</param>
    ''' <param name="days">日数</param>
    ''' <param name="skip">スキップ曜日</param>
    ''' <returns></returns>
    Public Shared Function GetArriveDate(ByVal data As String, Optional ByVal days As Integer = 1, Optional ByVal skip As Integer = -1) As String
        ' data must be eight digits in yyyyMMdd order. Anything else reaches ParseExact
        ' unconverted and throws a FormatException.
        Dim DT As DateTime = DateTime.ParseExact(FormatDate(data, "/"), "yyyy/MM/dd", Nothing)
        DT = DT.AddDays(days)
        ' skip is compared with DayOfWeek, which runs from 0 for Sunday to 6 for Saturday, and -1
        ' turns the check off. Only one extra day is added, so with days 1 and skip 0 a Saturday
        ' order date moves from Sunday to Monday.
        If (Not skip < 0 AndAlso DT.DayOfWeek = skip) Then
            DT = DT.AddDays(1)
        End If
        Return DT.ToString("yyyy/MM/dd")
    End Function
#End Region

    ''' <summary>
    ''' フォルダを作成する
    ''' </summary>
    ''' <param name="Folder"></param>
    ''' <returns></returns>
    Public Shared Function MakeFolder(Folder As String) As Boolean
        Dim ans As Boolean = False
        Try
            ' Returns True whether the folder already existed or was just created. Any exception
            ' is logged and gives False.
            If (Not Directory.Exists(Folder)) Then
                'フォルダがない場合は作成する
                Directory.CreateDirectory(Folder)
            End If
            ans = True
        Catch ex As Exception
            My.Application.Log.WriteException(ex)
        End Try
        Return ans
    End Function

    ''' <summary>
    ''' ファイル管理は指定日より前のファイルは消す
    ''' </summary>
    ''' <param name="Days"></param>
    ''' <returns></returns>
    Public Shared Function DeleteFiles(Days As Integer, FolderName As String) As Boolean
        Dim ans As Boolean = False
        ' A Days value of 0 turns the cleanup off and still reports success.
        If Days = 0 Then
            Return True
        End If
        Try
            ' The cutoff is now minus Days, so a negative Days moves the cutoff into the future.
            Dim CheckTime As Date = DateTime.Now.AddDays(Days * -1)
            Dim FileName As String
            For Each FileName In (Directory.GetFiles(FolderName))
                'ファイル名先頭の日付が指定日より前なら削除する
                ' A name shorter than the date is skipped.
                If Path.GetFileName(FileName).Length >= 8 AndAlso (CheckTime.ToString("yyyyMMdd") > Path.GetFileName(FileName).Substring(0, 8)) Then
                    File.Delete(FileName)
                End If
            Next
            ' An exception partway through the loop is logged and gives False. Files deleted
            ' before it stay deleted.
            ans = True
        Catch ex As Exception
            My.Application.Log.WriteException(ex)
        End Try
        Return ans
    End Function
    ''' <summary>
    ''' Windows　停止
    ''' </summary>
    Public Shared Sub WindowsShutDown()
        ' 参考
        ' http://www.atmarkit.co.jp/fdotnet/dotnettips/146shtdwn/shtdwn.html
        Dim NetOsName As System.PlatformID = System.Environment.OSVersion.Platform
        ' These are the Win32 access rights and privilege attribute for token adjustment: adjust
        ' privileges, query, and enabled.
        Const TOKEN_ADJUST_PRIVILEGES As Int32 = &H20
        Const TOKEN_QUERY As Int32 = &H8
        Const SE_PRIVILEGE_ENABLED As Int32 = &H2

        'Windowsの場合
        If (NetOsName = System.PlatformID.Win32NT) Then
            ' シャットダウン処理
            Dim htok As IntPtr
            ' Opens the current process's token with the rights that AdjustTokenPrivileges and the
            ' privilege lookup need.
            OpenProcessToken(GetCurrentProcess, TOKEN_ADJUST_PRIVILEGES Or TOKEN_QUERY, htok)
            ' OpenProcessToken失敗時の例外処理は省いています。
            Dim TP As New TOKEN_PRIVILEGES
            With TP
                .Attributes = SE_PRIVILEGE_ENABLED
                .PrivilegeCount = 1
                ' The privilege's LUID is written straight into TP.Luid through the ByRef
                ' argument.
                LookupPrivilegeValue(Nothing, "SeShutdownPrivilege", .Luid)
            End With
            ' The shutdown privilege must be enabled before ExitWindowsEx runs, or Windows refuses
            ' the power-off. A zero buffer length and null pointers mean the previous privilege
            ' state is not returned.
            AdjustTokenPrivileges(htok, False, TP, 0, IntPtr.Zero, IntPtr.Zero)
            ' AdjustTokenPrivileges失敗時の例外処理は省いています。
            ExitWindowsEx(ExitWindows.EWX_POWEROFF, 0)

            ' ExitWindowsExを使って終了処理
            ' ExitWindowsExが完了してから、Windowsは全てのアプリケーションにWM_QUERYENDSESSIONメッセージを
            ' ブロードキャストする。
            ' 蛇足だが、WM_QUERYENDSESSIONメッセージは、DefWndProcを呼ぶ事によって、Windowsへの問い掛けとなって
            ' 帰ってくる。DefWindowsProcではなく、
            ' DefWndProcなのでご注意（VB6と.NETで、同じMessageを受け取れる世界は希になった）
            ' DefWndProcを呼ばず、WM_QUERYENDSESSIONを拒否する事が可能だが、その場合、シャットダウンの
            ' キャンセルを行い、ExitWindowsExの戻り値をFalseで返す。これにより、ExitWindowsExの実行結果から
            ' 処理の成否がわかる。
            ' Windowsに問い掛けがあって、DefWndProc(0x11, 0, 0)を呼び出して承認した後に、
            ' WM_ENDSESSIONが全てのアプリケーションにブロードキャストされ、このメッセージ後にアプリケーションは
            ' 終了処理に入らなければならない。居残る事はもちろんできない。
        End If
    End Sub

#Region "DLL"

    ''' <summary>
    ''' Pack 1 places the 8-byte Luid at offset 4, right after PrivilegeCount, as in the native
    ''' structure. Default alignment would pad Luid out to offset 8, and Windows would read the
    ''' wrong fields.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Private Structure TOKEN_PRIVILEGES
        Public PrivilegeCount As Integer
        Public Luid As Long
        Public Attributes As Integer
    End Structure

    ''' <summary>
    ''' Returns False if Windows refuses the request; the result is not checked above.
    ''' </summary>
    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function ExitWindowsEx(ByVal uFlags As ExitWindows, ByVal dwReason As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Returns a pseudo-handle for the calling process, which OpenProcessToken accepts.
    ''' </summary>
    <DllImport("kernel32.dll")>
    Private Shared Function GetCurrentProcess() As IntPtr
    End Function

    ''' <summary>
    ''' Fills TokenHandle through the ByRef argument when the call succeeds.
    ''' </summary>
    <DllImport("advapi32.dll", SetLastError:=True)>
    Private Shared Function OpenProcessToken(ByVal ProcessHandle As IntPtr, ByVal DesiredAccess As Integer, ByRef TokenHandle As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' CharSet.Auto selects the Unicode entry point on NT platforms.
    ''' </summary>
    <DllImport("advapi32.dll", SetLastError:=True, CharSet:=CharSet.Auto)>
    Private Shared Function LookupPrivilegeValue(lpSystemName As String, lpName As String, ByRef lpLuid As Long) As Boolean
    End Function

    ''' <summary>
    ''' Receives the whole TOKEN_PRIVILEGES structure by reference, so its layout must match the
    ''' native one.
    ''' </summary>
    <DllImport("advapi32.dll", SetLastError:=True)>
    Private Shared Function AdjustTokenPrivileges(ByVal TokenHandle As IntPtr, ByVal DisableAllPrivileges As Boolean, ByRef NewState As TOKEN_PRIVILEGES, ByVal BufferLength As Integer, ByVal PreviousState As IntPtr, ByVal ReturnLength As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' The values are bit flags, so EWX_FORCE or EWX_FORCEIFHUNG can be Or'd with an action. In
    ''' this code only EWX_POWEROFF is used.
    ''' </summary>
    Private Enum ExitWindows As Integer
        ' 呼び出したプロセスのログオフのみ。
        ' ExitWindowsExが実行されると、WindowsはWM_QUERYENDSESSIONメッセージを、すべてのアプリケーションに
        ' ブロードキャストし、全てのアプリケーションがそのメッセージへ何らかの応答（DefWinProc呼び出しを含む）
        ' を返すまで、以降の処理に進まない。WM_QUERYENDSESSIONメッセージを拒否するアプリケーションがある場合
        ' 終了処理はキャンセルされる。アプリケーション側でキャンセル処理を行い、ExitWindowsExがFalseを返す。
        ' 終了処理が承認された場合、WM_ENDSESSIONが全てのアプリケーションにブロードキャストされ、全てのアプリ
        ' ケーションは終了処理に入る。終了処理が入ったアプリケーションは、居残る事が出来ない。
        EWX_LOGOFF = &H0
        ' 終了処理を実行し、電源を切れる状態にする。
        EWX_SHUTDOWN = &H1
        ' 終了処理を実行し、コンピュータを再起動する。
        EWX_REBOOT = &H2
        ' 終了処理を実行し、電源をオフにする。（ATX電源マシンの場合）
        EWX_POWEROFF = &H8
        ' 再起動登録されたアプリケーションを再起動する。
        EWX_RESTARTAPPS = &H40
        ' 全てのアプリケーションを強制終了させる。
        EWX_FORCE = &H4
        ' 応答しないアプリケーションを強制終了させる。
        EWX_FORCEIFHUNG = &H10
    End Enum
#End Region
#Region "CsvSplit"
    '
    ' 
    ' * カンマ文字列から文字列リストを返す
    ' 
    Public Shared Function CsvSplit(CsvStr As String, CsvChar As String) As String()
        '戻り値 (文字列配列)
        Dim ans() As String
        ' Empty or Nothing input gives one empty field. Otherwise the result has one element per
        ' field.
        Dim CheckCsv() As String = {""} '作業領域
        Dim ListCnt As Integer = Len(CsvStr)
        Dim ListPosCnt As Integer = 0
        Dim i As Integer
        ' While InQuotes is True, the separator is kept as text and does not start a new field.
        Dim InQuotes As Boolean = False
        ' mozi counts the characters seen in the current field. Quoting opens only when a quote is
        ' the field's first character.
        Dim mozi As Integer
        For i = 1 To ListCnt
            ' CsvChar is compared with a single character, so a separator longer than one
            ' character never splits.
            If ((Mid(CsvStr, i, 1) = CsvChar) And (InQuotes = False)) Then
                ' A separator as the very first character means the input starts with an empty
                ' field, so two fields are created: ",a" gives {"", "a"}.
                If (i = 1) Then
                    ReDim Preserve CheckCsv(ListPosCnt)
                    CheckCsv(ListPosCnt) = ""
                    ListPosCnt = ListPosCnt + 1
                End If
                ' Each separator starts a new empty field, so "a," gives {"a", ""}.
                ReDim Preserve CheckCsv(ListPosCnt)
                CheckCsv(ListPosCnt) = ""
                ListPosCnt = ListPosCnt + 1
                mozi = 0
            Else
                ' Field 0 is created only when the first non-separator character arrives.
                If (ListPosCnt = 0) Then
                    ReDim Preserve CheckCsv(ListPosCnt)
                    CheckCsv(ListPosCnt) = ""
                    ListPosCnt = ListPosCnt + 1
                    mozi = 0
                End If
                ' Quote characters are never copied into a field. A later quote closes quoting, so
                ' "x,y",z gives {"x,y", "z"}, and a"b gives "ab".
                If ((mozi = 0) And (Mid(CsvStr, i, 1) = """")) Then
                    InQuotes = True
                Else
                    If (Mid(CsvStr, i, 1) = """") Then
                        InQuotes = False
                    Else
                        CheckCsv(ListPosCnt - 1) += Mid(CsvStr, i, 1)
                    End If
                End If
                mozi = mozi + 1
            End If
        Next i

        ans = CheckCsv
        Return ans
    End Function

    Public Shared Function CsvStirngItemsGet(CsvStr As String, CsvChar As String) As Integer()
        Dim ans() As Integer
        Dim ItemCnt As Integer = 0
        ' Returns the zero-based indexes of fields that start with a quote, using CsvSplit's
        ' splitting rules. Example: 1,"a",2,"b" gives {1, 3}. With no quoted field the array is
        ' empty.
        ans = New Integer() {}
        Dim ListCnt As Integer = Len(CsvStr)
        Dim columnCnt As Integer = 0
        Dim i As Integer
        Dim InQuotes As Boolean = False
        Dim mozi As Integer
        For i = 1 To ListCnt
            ' columnCnt is raised in the same places where CsvSplit adds a field, so it matches
            ' CsvSplit's field count.
            If ((Mid(CsvStr, i, 1) = CsvChar) And (InQuotes = False)) Then
                If (i = 1) Then
                    columnCnt = columnCnt + 1
                End If
                columnCnt = columnCnt + 1
                mozi = 0
            Else
                If (columnCnt = 0) Then
                    columnCnt = columnCnt + 1
                    mozi = 0
                End If
                If ((mozi = 0) And (Mid(CsvStr, i, 1) = """")) Then
                    InQuotes = True
                    ' Records the zero-based index of the current field. For instance, ,"a"
                    ' records 1, because the leading separator has already made two fields.
                    ReDim Preserve ans(ItemCnt)
                    ans(ItemCnt) = columnCnt - 1
                    ItemCnt = ItemCnt + 1
                ElseIf (Mid(CsvStr, i, 1) = """") Then
                    InQuotes = False
                End If
                mozi = mozi + 1
            End If
        Next i

        Return ans
    End Function

#End Region

#Region "Social ByteArray"
    Public Shared Function GetNormalString(ByData() As Byte, Optional ByVal Pos As Integer = 0, Optional ByVal Len As Integer = 0) As String
        Dim ans As String
        Dim ens As Encoding = Encoding.GetEncoding("shift_jis")
        ' A Len of 0 decodes the whole array and ignores Pos, so Pos 2 with Len 0 still returns
        ' every byte. Otherwise Len bytes from Pos are decoded, and GetChars throws if that range
        ' falls outside the array.
        If (Len = 0) Then
            ans = New String(ens.GetChars(ByData))
        Else
            ans = New String(ens.GetChars(ByData, Pos, Len))
        End If
        Return ans
    End Function

#End Region

End Class
