' Loads the program's INI settings into typed properties and code lookup tables, and probes a
' serial port. LoadSettings reads scalar keys from the application, communication and log
' sections. It then parses the system, node and SA sections into dictionaries, which the indexed
' properties (SystemKey, NodeKey, SAName and the others) query by code. PortNumber and Language
' write back to the INI file on every assignment, so LoadSettings fills their backing fields
' directly. CheckUSBPort falls back to the loaded port name when none is passed.
Imports System.Text
Imports System.IO

''' <summary>
''' アプリケーション設定クラス
''' </summary>
Public Class ApplicationConfig
    Inherits Config
    ''' <summary>
    ''' Backing fields for the two properties whose setters persist to the INI file. LoadSettings
    ''' assigns these directly so that loading never writes the values straight back.
    ''' </summary>
    Private _PortNumber As String
    Private _Language As String
    ''' <summary>データ出力フォルダ</summary>
    ''' <returns>データ出力フォルダ</returns>
    Public Property OutputFolder As String
    ''' <summary>ログ出力レベル</summary>
    ''' <returns>ログ出力レベル</returns>
    Public Property LogLevel As ModuleCommon.Level
    ''' <summary>ログファイルパス</summary>
    ''' <returns>ログファイルパス</returns>
    Public Property LogPath As String
    ''' <summary>保存するログの世代数</summary>
    ''' <returns>保存するログの世代数</returns>
    Public Property LogCount As Integer
    ''' <summary>デバッグのフラグ</summary>
    ''' <returns>デバッグのフラグ</returns>
    Public Property DebugFlag As Boolean
    ''' <summary>処理フラグ</summary>
    ''' <returns>処理フラグ</returns>
    Public Property ProcessingFlag As Byte
    ''' <summary>集計フラグ</summary>
    Public Property CountFlag As Boolean
    ''' <summary>返送処理フラグ</summary>
    ''' <returns>返送処理フラグ</returns>
    Public Property ReturnFlag As Boolean
    ''' <summary>COMポート番号</summary>
    ''' <returns>COMポート番号</returns>
    Public Property PortNumber As String
        Set(value As String)
            _PortNumber = value
            ' Each assignment immediately writes the new value to the Port key of the
            ' communication section in the file at IniFilePath.
            Config.WritePrivateProfileString(SectionCOMMID, "Port", _PortNumber, Config.IniFilePath)
        End Set
        Get
            Return _PortNumber
        End Get
    End Property
    ''' <summary>通信速度</summary>
    ''' <returns>通信速度</returns>
    Public Property Bps As Integer
    ''' <summary>言語</summary>
    ''' <returns>言語</returns>
    Public Property Language As String
        Set(value As String)
            _Language = value
            ' Persisted to the Language key of the application section, the same way PortNumber is
            ' persisted.
            Config.WritePrivateProfileString(SectionAPPL, "Language", _Language, Config.IniFilePath)
        End Set
        Get
            Return _Language
        End Get
    End Property
    ''' <summary>システム設定</summary>
    ''' <value>システム設定</value>
    ''' <returns>システム設定</returns>
    Public Property Systems As Dictionary(Of Integer, Tuple(Of String, String))
    ''' <summary>
    ''' Default indexed property: a code missing from Systems yields an empty string rather than an
    ''' exception. Systems stays Nothing until LoadSettings has run, so LoadSettings must come
    ''' first.
    ''' </summary>
    Default Public ReadOnly Property SystemKey(Code As Integer) As String
        Get
            Return If(Systems.ContainsKey(Code), Systems(Code).Item1, "")
        End Get
    End Property
    ReadOnly Property SystemName(Code As Integer) As String
        Get
            ' Second element of the Systems entry, or an empty string for an unknown code.
            Return If(Systems.ContainsKey(Code), Systems(Code).Item2, "")
        End Get
    End Property
    ''' <summary>ノード設定</summary>
    ''' <value>ノード設定</value>
    ''' <returns>ノード設定</returns>
    Public Property NodeTypes As Dictionary(Of Integer, Tuple(Of String, String, Integer))
    ReadOnly Property NodeKey(Code As Integer) As String
        Get
            ' First field of the node entry; an unknown code gives an empty string.
            Return If(NodeTypes.ContainsKey(Code), NodeTypes(Code).Item1, "")
        End Get
    End Property
    ReadOnly Property NodeName(Code As Integer) As String
        Get
            Return If(NodeTypes.ContainsKey(Code), NodeTypes(Code).Item2, "")
        End Get
    End Property
    ''' <summary>SA設定</summary>
    ''' <value>SA設定</value>
    ''' <returns>SA設定</returns>
    Public Property SATypes As Dictionary(Of Byte, Tuple(Of Integer, String))
    ReadOnly Property SANo(Code As Integer) As Integer
        Get
            ' Looks up an Integer code in a Byte-keyed table; unknown codes give 0 here and "-" in
            ' SAName.
            Return If(SATypes.ContainsKey(Code), SATypes(Code).Item1, 0)
        End Get
    End Property
    ReadOnly Property SAName(Code As Integer) As String
        Get
            Return If(SATypes.ContainsKey(Code), SATypes(Code).Item2, "-")
        End Get
    End Property
    ''' <summary>
    ''' Reverse lookup: scans the SA table for the first entry whose number (Item1) equals Index and
    ''' returns its byte key, or 0 when none matches. With an entry parsed from "1A=2,Name", SA(2)
    ''' returns 26.
    ''' </summary>
    ReadOnly Property SA(Index As Integer) As Byte
        Get
            For Each key As Byte In SATypes.Keys
                If SATypes(key).Item1 = Index Then Return key
            Next
            Return 0
        End Get
    End Property
    ''' <summary>
    ''' 設定の読込を行います。
    ''' </summary>
    ''' <returns>True:設定読込成功/False:設定読込失敗</returns>
    Public Overrides Function LoadSettings() As Boolean
        ' Any exception in the steps below, such as a malformed section entry, is logged and turns
        ' the result into False. Properties already assigned before the failure keep their new
        ' values.
        Try
            ' One 1024-character buffer serves every string key read below.
            Dim sb As StringBuilder = New StringBuilder(1024)

            '' 設定ファイルの"Application Settings"セクションの"Output"キーに対する値を取得
            Config.GetPrivateProfileString(SectionAPPL, "Output", "", sb, sb.Capacity, Config.IniFilePath)
            OutputFolder = sb.ToString()
            '' 設定ファイルの"Application Settings"セクションの"Return"キーに対する値を取得
            ReturnFlag = (Config.GetPrivateProfileInt(SectionAPPL, "Return", 0, Config.IniFilePath) = 1)
            '' 設定ファイルの"Application Settings"セクションの"Debug"キーに対する値を取得
            DebugFlag = (Config.GetPrivateProfileInt(SectionAPPL, "Debug", 0, Config.IniFilePath) = 1)
            '' 設定ファイルの"Application Settings"セクションの"Count"キーに対する値を取得
            CountFlag = (Config.GetPrivateProfileInt(SectionAPPL, "Count", 0, Config.IniFilePath) = 1)
            '' 設定ファイルの"Application Settings"セクションの"Language"キーに対する値を取得
            Config.GetPrivateProfileString(SectionAPPL, "Language", "en-US", sb, sb.Capacity, Config.IniFilePath)
            ' The default "en-US" applies when the key is absent. The backing field is set so that
            ' the setter does not write the value back.
            _Language = sb.ToString()
            '' 設定ファイルの"Application Settings"セクションの"Processing"キーに対する値を取得
            ProcessingFlag = Config.GetPrivateProfileInt(SectionAPPL, "Processing", 0, Config.IniFilePath)

            ' Each section is read into a null-filled 1024-character buffer, trailing nulls are
            ' trimmed, and the rest is split on null into key=value entries. Each entry is split
            ' on both '=' and ','; "3=ab,Alpha" becomes Systems(3) = ("ab", "Alpha"). An entry
            ' with too few parts or a non-numeric code throws, and so does a repeated code in Add.
            Systems = New Dictionary(Of Integer, Tuple(Of String, String))
            Dim buffer As New String(vbNullChar, 1024)
            Config.GetPrivateProfileSection(SectionSYSTEM, buffer, 1024, Config.IniFilePath)
            Dim sw As String = buffer.TrimEnd(ControlChars.NullChar)
            ' An empty or missing section leaves the table empty instead of failing.
            If Not String.IsNullOrEmpty(sw) Then
                Dim kv() As String = sw.Split(ControlChars.NullChar)
                For Each kd In kv
                    Dim d() As String = kd.Split("="c, ","c)
                    Systems.Add(Convert.ToInt32(d(0)), Tuple.Create(d(1), d(2)))
                Next
            End If

            NodeTypes = New Dictionary(Of Integer, Tuple(Of String, String, Integer))
            buffer = New String(vbNullChar, 1024)
            Config.GetPrivateProfileSection(SectionNODE, buffer, 1024, Config.IniFilePath)
            sw = buffer.TrimEnd(ControlChars.NullChar)
            If Not String.IsNullOrEmpty(sw) Then
                Dim kv() As String = sw.Split(ControlChars.NullChar)
                For Each kd In kv
                    Dim d() As String = kd.Split("="c, ","c)
                    ' Node entries need four fields; "2=ab,Beta,4" becomes NodeTypes(2) = ("ab",
                    ' "Beta", 4).
                    NodeTypes.Add(Convert.ToInt32(d(0)), Tuple.Create(d(1), d(2), Convert.ToInt32(d(3))))
                Next
            End If

            SATypes = New Dictionary(Of Byte, Tuple(Of Integer, String))
            buffer = New String(vbNullChar, 1024)
            Config.GetPrivateProfileSection(SectionSA, buffer, 1024, Config.IniFilePath)
            sw = buffer.TrimEnd(ControlChars.NullChar)
            If Not String.IsNullOrEmpty(sw) Then
                Dim kv() As String = sw.Split(ControlChars.NullChar)
                For Each kd In kv
                    Dim d() As String = kd.Split("="c, ","c)
                    ' SA codes are parsed as hexadecimal and stored as Byte keys, so "1A=2,Name"
                    ' becomes SATypes(26) = (2, "Name"). A code above FF cannot fit the Byte key
                    ' and fails the load.
                    SATypes.Add(Convert.ToInt32(d(0), 16), Tuple.Create(Convert.ToInt32(d(1)), d(2)))
                Next
            End If

            '' 設定ファイルの"Communication Settings"セクションの"BPS"キーに対する値を取得
            Bps = Config.GetPrivateProfileInt(SectionCOMMID, "BPS", 115200, Config.IniFilePath)
            '' 設定ファイルの"Communication Settings"セクションの"Port"キーに対する値を取得
            Config.GetPrivateProfileString(SectionCOMMID, "Port", "", sb, sb.Capacity, Config.IniFilePath)
            ' Backing field again, so loading the port does not rewrite the INI file.
            _PortNumber = sb.ToString()

            '' 設定ファイルの"Log Settings"セクションの"Level"キーに対する値を取得
            LogLevel = Config.GetPrivateProfileInt(SectionLOG, "Level", 0, Config.IniFilePath)
            '' 設定ファイルの"Log Settings"セクションの"Count"キーに対する値を取得
            LogCount = Config.GetPrivateProfileInt(SectionLOG, "Count", 0, Config.IniFilePath)

            ' The log path is the executable's folder with a trailing backslash ensured, so
            ' "C:\App" gives "C:\App\log\operation.log". It is set before LogInitialize and
            ' SettingsMakeFolder run.
            LogPath = My.Application.Info.DirectoryPath & If(Right(My.Application.Info.DirectoryPath, 1) <> "\", "\", "") & "log\operation.log"
            ' ログ記録の初期化
            LogInitialize()
            SettingsMakeFolder()
        Catch ex As Exception
            ' Failures are written through My.Application.Log rather than LogEntry.
            My.Application.Log.WriteException(ex)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' USBポートの設定を確認します。
    ''' </summary>
    ''' <returns>True:通信成功/False:通信失敗</returns>
    Overloads Function CheckUSBPort(Optional Port As String = "") As Boolean
        ' An explicit Port wins; otherwise the saved PortNumber is used. With neither, the method
        ' returns False without touching any port.
        Dim sp As System.IO.Ports.SerialPort = New System.IO.Ports.SerialPort
        Dim result As Boolean = False
        If String.IsNullOrEmpty(Port) Then
            If String.IsNullOrEmpty(PortNumber) Then Return False
            Port = PortNumber
        End If
        sp.PortName = Port
        ' Fixed line settings (15625 baud, 8 data bits, even parity, one stop bit, no handshake)
        ' that do not depend on the Bps setting.
        sp.BaudRate = 15625
        sp.DataBits = 8
        sp.Parity = Ports.Parity.Even
        sp.StopBits = Ports.StopBits.One
        sp.Handshake = Ports.Handshake.None
        sp.RtsEnable = False
        If sp.IsOpen Then
            sp.Close()
        End If
        Try
            ' Success means only that the port opened and one zero byte was written without an
            ' exception; no reply is read.
            sp.Open()
            Dim d As Byte() = {&H0}
            sp.Write(d, 0, 1)
            result = True
        Catch ex As Exception
            ' Open or write failures, such as a missing or busy port, are logged at ERR and leave
            ' result False.
            LogEntry(Level.ERR, ex.Message, "")
        Finally
            ' Close runs on both paths, so this check does not leave the port open.
            sp.Close()
        End Try
        Return result
    End Function
End Class
