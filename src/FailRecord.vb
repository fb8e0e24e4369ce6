' Base class for one error-log record held in a 256-byte buffer: a small header followed by three
' consecutive snapshots (current, PrevHarf and PrevOne). Create reads the node byte from the
' header and instantiates the subclass named after that node's key. It then copies the frame in
' and runs Analize, which decodes two 32-bit counters and marks which snapshots hold data. The
' error lists behind ErrorCode and ContentsTable start empty here. The Shared *String helpers turn
' two-byte readings into formatted display values.
Imports ClosedXML.Excel
Imports System.Runtime.InteropServices
''' <summary>
''' エラーログ基本クラス
''' </summary>
Public Class FailRecord
    ''' <summary>エラーログサイズ</summary>
    Public Const REC_SIZE As Integer = 128
    ''' <summary>通信バッファサイズ</summary>
    Public Const COM_SIZE As Integer = 256
    ''' <summary>データインデックス</summary>
    Public Const DAT_INDEX As Integer = 7

    ''' <summary>CU履歴スナップショットのベースオフセット</summary>
    Public REC_OFFSET As Integer = 0

    ''' <summary>コマンドヘッダー開始位置</summary>
    Private Const OFFSET_HEADER_CMD As Byte = &H0
    ''' <summary>コマンドサブヘッダー開始位置</summary>
    ''' <remarks>フレーム長</remarks>
    Private Const OFFSET_HEADER_LEN As Byte = &H1
    ''' <remarks>シーケンス番号</remarks>
    Private Const OFFSET_HEADER_SEQ As Byte = &H3
    ''' <remarks>エラーログ通し番号</remarks>
    Private Const OFFSET_HEADER_NO As Byte = &H4
    ''' <remarks>ノードアドレス</remarks>
    Private Const OFFSET_HEADER_NODE As Byte = &H6

    ''' <summary>CU履歴スナップショット積算通電時間開始位置(seconds)</summary>
    Public Const OFFSET_CU_HISTORY_UPTIME As Byte = &H0
    ''' <summary>CU履歴スナップショット積算動作時間開始位置(seconds)</summary>
    Public Const OFFSET_CU_HISTORY_USETIME As Byte = &H4
    ''' <summary>CU履歴スナップショットCUノードアドレス１位置</summary>
    Public Const OFFSET_CU_HISTORY_NODESA As Byte = &H8
    ''' <summary>CU履歴スナップショットCU<->* 設定開始位置</summary>
    Public Const OFFSET_CU_HISTORY_SETTING As Byte = &H9
    ''' <summary>CU履歴スナップショットCU ビルドバージョン１開始位置</summary>
    Public Const OFFSET_CU_HISTORY_VERCU1 As Byte = &HD
    ''' <summary>CU履歴スナップショットCU ビルドバージョン2開始位置</summary>
    Public Const OFFSET_CU_HISTORY_VERCU2 As Byte = &HF
    ''' <summary>CU履歴スナップショットCU ビルドバージョン3開始位置</summary>
    Public Const OFFSET_CU_HISTORY_VERCU3 As Byte = &H11
    ''' <summary>CU履歴スナップショットCU ビルドバージョン4開始位置</summary>
    Public Const OFFSET_CU_HISTORY_VERCU4 As Byte = &H13
    ''' <summary>CU履歴スナップショットRC ビルドバージョン1開始位置</summary>
    Public Const OFFSET_CU_HISTORY_VERRC1 As Byte = &H15
    ''' <summary>CU履歴スナップショットRC ビルドバージョン2開始位置</summary>
    Public Const OFFSET_CU_HISTORY_VERRC2 As Byte = &H17
    ''' <summary>CU履歴スナップショットRC ビルドバージョン3開始位置</summary>
    Public Const OFFSET_CU_HISTORY_VERRC3 As Byte = &H19
    ''' <summary>CU履歴スナップショットRC ビルドバージョン4開始位置</summary>
    Public Const OFFSET_CU_HISTORY_VERRC4 As Byte = &H1B
    ''' <summary>Product serial number lower 4 bytes.</summary>
    Public Const OFFSET_CU_HISTORY_SERIALLOWER As Byte = 29
    ''' <summary>Product serial number upper 4 bytes.</summary>
    Public Const OFFSET_CU_HISTORY_SERIALUPPER As Byte = 33
    ''' <summary>CU履歴スナップショット積算通電時間開始位置(seconds)</summary>
    Public Const OFFSET_CU_HISTORY_UPTIME_67XG As Byte = &H0
    ''' <summary>CU履歴スナップショット積算動作時間開始位置(seconds)</summary>
    Public Const OFFSET_CU_HISTORY_USETIME_67XG As Byte = &H4
    ''' <summary>CU履歴スナップショットCUノードアドレス１位置</summary>
    Public Const OFFSET_CU_HISTORY_NODESA_67XG As Byte = &H8
    ''' <summary>CU履歴スナップショットCU<->* 設定開始位置</summary>
    Public Const OFFSET_CU_HISTORY_SETTING_67XG As Byte = &H9
    ''' <summary>CU履歴スナップショットCU Model no.</summary>
    Public Const OFFSET_CU_HISTORY_MODEL_67XG As Byte = &HE
    ''' <summary>CU履歴スナップショットCU ビルドバージョン１開始位置</summary>
    Public Const OFFSET_CU_HISTORY_VERCU1_67XG As Byte = &HF
    ''' <summary>CU履歴スナップショットCU ビルドバージョン2開始位置</summary>
    Public Const OFFSET_CU_HISTORY_VERCU2_67XG As Byte = &H11
    ''' <summary>CU履歴スナップショットCU ビルドバージョン3開始位置</summary>
    Public Const OFFSET_CU_HISTORY_VERCU3_67XG As Byte = &H13
    ''' <summary>CU履歴スナップショットCU ビルドバージョン4開始位置</summary>
    Public Const OFFSET_CU_HISTORY_VERCU4_67XG As Byte = &H15
    ''' <summary>CU履歴スナップショットRC ビルドバージョン1開始位置</summary>
    Public Const OFFSET_CU_HISTORY_VERRC1_67XG As Byte = &H17
    ''' <summary>CU履歴スナップショットRC ビルドバージョン2開始位置</summary>
    Public Const OFFSET_CU_HISTORY_VERRC2_67XG As Byte = &H19
    ''' <summary>CU履歴スナップショットRC ビルドバージョン3開始位置</summary>
    Public Const OFFSET_CU_HISTORY_VERRC3_67XG As Byte = &H1B
    ''' <summary>CU履歴スナップショットRC ビルドバージョン4開始位置</summary>
    Public Const OFFSET_CU_HISTORY_VERRC4_67XG As Byte = &H1D
    ''' <summary>Product serial number lower 4 bytes.</summary>
    Public Const OFFSET_CU_HISTORY_SERIALLOWER_67XG As Byte = 31
    ''' <summary>Product serial number upper 4 bytes.</summary>
    Public Const OFFSET_CU_HISTORY_SERIALUPPER_67XG As Byte = 35
    ''' <summary>CH履歴スナップショット積算通電時間開始位置(seconds)</summary>
    Public Const OFFSET_CH_HISTORY_UPTIME As Byte = &H0
    ''' <summary>CH履歴スナップショット積算動作時間開始位置(seconds)</summary>
    Public Const OFFSET_CH_HISTORY_USETIME As Byte = &H4
    ''' <summary>CH履歴スナップショットCUノードアドレス１位置</summary>
    Public Const OFFSET_CH_HISTORY_NODESA As Byte = &H8
    ''' <summary>CH履歴スナップショット1byte Reservation 位置</summary>
    Public Const OFFSET_CH_HISTORY_RESERVE1 As Byte = &H9
    ''' <summary>CH履歴スナップショット4bytes number serial開始位置</summary>
    Public Const OFFSET_CH_HISTORY_SERIAL As Byte = &HA
    ''' <summary>CH履歴スナップショット4bytes number version開始位置</summary>
    Public Const OFFSET_CH_HISTORY_VERSION As Byte = &HE
    ''' <summary>CH履歴スナップショット2bytes reserve 開始位置</summary>
    Public Const OFFSET_CH_HISTORY_RESERVE2 As Byte = &H10
    ''' <summary>4bytes number serial開始位置</summary>
    Public Const OFFSET_CH_HISTORY_SERIALUPPER As Byte = &H18
    ''' <summary>5bytes number Reservation 開始位置</summary>
    Public Const OFFSET_CH_HISTORY_RESERVE3 As Byte = &H1D

    ''' <summary>
    ''' Both RowSize overloads return COM_SIZE (256), the size of every RawData buffer.
    ''' </summary>
    Public Shared ReadOnly Property RowSize(val As Byte) As Integer
        Get
            Return COM_SIZE
        End Get
    End Property
    Public ReadOnly Property RowSize() As Integer
        Get
            Return COM_SIZE
        End Get
    End Property

    ''' <summary>
    ''' CU履歴スナップショット
    ''' </summary>
    ''' <remarks>バイト数</remarks>
    Private Const CU_SNAPSHOT_SIZE As Byte = 63
    ''' <summary>CU履歴スナップショット (KE67)</summary>
    ''' <remarks>バイト数</remarks>
    Private Const CU_SNAPSHOT_SIZE_KE67 As Byte = 68
    ''' <summary>CH履歴スナップショット </summary>
    ''' <remarks>バイト数</remarks>
    Private Const CH_SNAPSHOT_SIZE As Byte = &H20

    ''' <summary>ノードアドレス</summary>
    ''' <returns>ノードアドレス</returns>
    Public Property Node As Integer
    ''' <summary>積算通電時間(seconds)</summary>
    Public Property UsageTime As UInteger
    ''' <summary>積算動作時間(seconds)</summary>
    Public Property OperationTime As UInteger
    ''' <summary>ファームウエアのバーション</summary>
    Public Property Version As String
    ''' <summary>シリアル番号</summary>
    Public Property Serial As String
    ''' <summary>ファームウエアのキー</summary>
    Public Property Key As String

    ''' <summary>
    ''' Error texts per snapshot. Nothing in this class adds to them, so a base record shows "-"
    ''' unless a subclass fills them. Analize sets each flag when the matching snapshot has data.
    ''' </summary>
    Protected CurrentErrors As List(Of String)
    Protected PreHarfErrors As List(Of String)
    Protected PreOneErrors As List(Of String)
    Protected CurrentFlag As Boolean
    Protected PreHarfFlag As Boolean
    Protected PreOneFlag As Boolean
    ''' <summary>実データを格納</summary>
    Protected RawData As Byte()
    ''' <summary>
    ''' True once Analize has run; before that, ContentsTable returns a table with columns but no
    ''' rows.
    ''' </summary>
    Protected InitialFlag As Boolean = False
    Public ReadOnly Property Raws As Byte()
        Get
            Return RawData
        End Get
    End Property

    ''' <summary>
    ''' Snapshot length depends on SysCode and the command byte at header offset 0. &amp;HF1 gives
    ''' 63 bytes when SysCode is 5 or 6 and 68 otherwise, and &amp;HF2 gives 32 in both cases. Any
    ''' other command gives 0, which makes Analize's scan loop run zero times.
    ''' </summary>
    Public ReadOnly Property DataSize As Integer
        Get
            If SysCode = 5 Or SysCode = 6 Then
                Select Case RawData(OFFSET_HEADER_CMD)
                    Case &HF1
                        Return CU_SNAPSHOT_SIZE
                    Case &HF2
                        Return CH_SNAPSHOT_SIZE
                End Select
            Else
                Select Case RawData(OFFSET_HEADER_CMD)
                    Case &HF1
                        Return CU_SNAPSHOT_SIZE_KE67
                    Case &HF2
                        Return CH_SNAPSHOT_SIZE
                End Select
            End If
            Return 0
        End Get
    End Property
    ''' <summary>
    ''' データ文字列の取得を行います。
    ''' </summary>
    Default ReadOnly Property ErrorCode(Pre As FailRecord) As String
        Get
            If Not IsNothing(CurrentErrors) Then
                If CurrentErrors.Count > 1 Then
                    Dim old As String = ""
                    For Each s In CurrentErrors
                        If Not PreHarfErrors.Contains(s) Then
                            old = s
                            Exit For
                        End If
                    Next
                    ' Pre is consulted only when the comparison with the own PrevHarf list found
                    ' nothing new.
                    If String.IsNullOrEmpty(old) AndAlso Not IsNothing(Pre) Then
                        For Each s In CurrentErrors
                            If Not Pre.CurrentErrors.Contains(s) Then
                                old = s
                                Exit For
                            End If
                        Next
                    End If
                    Return If(String.IsNullOrEmpty(old), CurrentErrors(0), old) & "..."
                ElseIf CurrentErrors.Count = 1 Then
                    Return CurrentErrors(0)
                End If
            End If
            Return "-"
        End Get
    End Property
    ''' <summary>
    ''' Builds a four-column grid with one row per index up to the longest of the three error lists,
    ''' and at least one row. Counts of 2, 0 and 3 give three rows, with the header label only on
    ''' the first row and missing cells shown as "-".
    ''' </summary>
    Public Overridable ReadOnly Property ContentsTable(scode As Integer) As DataTable
        Get
            Dim table As DataTable = New DataTable
            table.Columns.Add("header")
            table.Columns.Add("current")
            table.Columns.Add("harf")
            table.Columns.Add("one")
            If InitialFlag Then
                Dim row As DataRow
                Dim max As Integer = CurrentErrors.Count
                If PreHarfErrors.Count > max Then max = PreHarfErrors.Count
                If PreOneErrors.Count > max Then max = PreOneErrors.Count
                If max = 0 Then max = 1
                For i As Integer = 0 To max - 1
                    row = table.NewRow()
                    row("header") = If(i = 0, My.Resources.LogMessages.T_Code, "")
                    row("current") = If(i < CurrentErrors.Count, CurrentErrors(i), "-")
                    row("harf") = If(i < PreHarfErrors.Count, PreHarfErrors(i), "-")
                    row("one") = If(i < PreOneErrors.Count, PreOneErrors(i), "-")
                    table.Rows.Add(row)
                Next
            End If
            Return table
        End Get
    End Property
    ''' <summary>
    ''' RecData is relative to DAT_INDEX only, so unlike the snapshot accessors it ignores
    ''' REC_OFFSET.
    ''' </summary>
    Protected ReadOnly Property RecData(idx As Integer) As Byte
        Get
            Return RawData(DAT_INDEX + idx)
        End Get
    End Property
    ''' <summary>
    ''' The three snapshots sit back to back after DAT_INDEX + REC_OFFSET. With REC_OFFSET 0 and
    ''' DataSize 63, CurrentData(0) is byte 7, PrevHarfData(0) is byte 70 and PrevOneData(0) is byte
    ''' 133. With 68, the last PrevOne byte is 210, still inside the 256-byte buffer.
    ''' </summary>
    Protected ReadOnly Property CurrentData(idx As Integer) As Byte
        Get
            Return RawData(DAT_INDEX + REC_OFFSET + DataSize * 0 + idx)
        End Get
    End Property
    Protected ReadOnly Property PrevHarfData(idx As Integer) As Byte
        Get
            Return RawData(DAT_INDEX + REC_OFFSET + DataSize * 1 + idx)
        End Get
    End Property
    Protected ReadOnly Property PrevOneData(idx As Integer) As Byte
        Get
            Return RawData(DAT_INDEX + REC_OFFSET + DataSize * 2 + idx)
        End Get
    End Property
    ''' <summary>
    ''' Each record gets its own 256-byte buffer and empty error lists, so the lists exist before
    ''' Analize runs.
    ''' </summary>
    Sub New()
        RawData = New Byte(COM_SIZE - 1) {}
        ' データリストの用意
        CurrentErrors = New List(Of String)
        PreHarfErrors = New List(Of String)
        PreOneErrors = New List(Of String)
    End Sub
    Public Shared Function Create(data As Byte(), len As Integer) As FailRecord
        ' The subclass is chosen by name as "SeldeZa.FailRecord" plus the node key that the
        ' INI node table gives for header byte 6. A key with no matching class makes
        ' CreateInstance throw.
        Dim nodekey As String = AppInfo.NodeKey(data(OFFSET_HEADER_NODE))
        Dim record As FailRecord = CType(Activator.CreateInstance(Type.GetType("SeldeZa.FailRecord" & nodekey)), FailRecord)
        ' len bytes are copied into the new record's 256-byte buffer, so len must not exceed the
        ' length of data or 256.
        Array.Copy(data, 0, record.RawData, 0, len)
        record.Node = data(OFFSET_HEADER_NODE)

        ' A record whose Analize reports False is discarded and Create returns Nothing; the base
        ' Analize always reports True.
        If Not record.Analize() Then
            Return Nothing
        End If
        Return record
    End Function
    Public Overridable Function Analize() As Boolean
        Dim offsetUPTIME As Integer
        Dim offsetUSETIME As Integer
        ' Both offset sets hold 0 and 4, so the two branches read the same bytes.
        If SysCode = 5 Or SysCode = 6 Then
            offsetUPTIME = OFFSET_CU_HISTORY_UPTIME
            offsetUSETIME = OFFSET_CU_HISTORY_USETIME
        Else
            offsetUPTIME = OFFSET_CU_HISTORY_UPTIME_67XG
            offsetUSETIME = OFFSET_CU_HISTORY_USETIME_67XG
        End If

        ' The counters are little-endian 32-bit values built from the highest byte down. Bytes 10
        ' 27 00 00 give &H2710 = 10000 seconds.
        UsageTime = RecData(offsetUPTIME + 3) ' Upper byte
        UsageTime = (UsageTime << 8) + RecData(offsetUPTIME + 2)
        UsageTime = (UsageTime << 8) + RecData(offsetUPTIME + 1)
        UsageTime = (UsageTime << 8) + RecData(offsetUPTIME)

        OperationTime = RecData(offsetUSETIME + 3) ' Upper byte
        OperationTime = (OperationTime << 8) + RecData(offsetUSETIME + 2)
        OperationTime = (OperationTime << 8) + RecData(offsetUSETIME + 1)
        OperationTime = (OperationTime << 8) + RecData(offsetUSETIME)

        ' A snapshot counts as present when any of its DataSize bytes differs from &HFF; an
        ' all-&HFF snapshot leaves its flag False.
        CurrentFlag = False
        PreHarfFlag = False
        PreOneFlag = False
        For x As Integer = 0 To DataSize - 1
            If Not CurrentData(x) = 255 Then
                CurrentFlag = True
            End If
            If Not PrevHarfData(x) = 255 Then
                PreHarfFlag = True
            End If
            If Not PrevOneData(x) = 255 Then
                PreOneFlag = True
            End If
        Next
        InitialFlag = True
        Return True
    End Function
    ''' <summary>
    ''' Values at or above 4294967295, the largest UInteger, print as "--". Otherwise the seconds
    ''' split into minutes and seconds: 125 gives 2 and 5. These are formatted with the F_TimeSpan
    ''' resource, or as "       2:05" (minutes right-aligned to 8 characters) when Flag is True.
    ''' </summary>
    Public Shared Function IntervalString(Value As Long, Optional Flag As Boolean = False) As String
        If Value >= 4294967295 Then
            Return "--"
        End If
        Dim min As Long = Value \ 60
        Dim sec As Long = Value Mod 60

        If Not Flag Then
            Return String.Format(My.Resources.LogMessages.F_TimeSpan, min, sec)
        End If
        Return String.Format("{0, 8}:{1:D2}", min, sec)
    End Function
    ''' <summary>
    ''' The helpers combine High and Low as a big-endian 16-bit Short, so a High byte of &amp;H80 or
    ''' more gives a negative value, which the Math.Max clamps print as 0.00. ValueString scales by
    ''' 5/4095: 4095 gives 5.00 and 2048 gives 2.50.
    ''' </summary>
    Public Shared Function ValueString(High As Byte, Low As Byte) As String
        Dim w As Short = (CShort(High) << 8) + Low
        Return Math.Max(Math.Round(w / 4095 * 5, 2, MidpointRounding.AwayFromZero), 0).ToString("0.00")
    End Function
    ''' <summary>
    ''' Scales by 0.0233: a reading of 1000 gives 23.30.
    ''' </summary>
    Public Shared Function PowerString(High As Byte, Low As Byte) As String
        Dim w As Short = (CShort(High) << 8) + Low
        Return Math.Max(Math.Round(w * 0.0233, 2, MidpointRounding.AwayFromZero), 0).ToString("0.00")
    End Function
    ''' <summary>
    ''' Returns an empty string for a key not in Items.
    ''' </summary>
    Public Shared Function DictionaryString(Items As Dictionary(Of Integer, String), Key As Integer) As String
        Return If(Items.ContainsKey(Key), Items(Key), "")
    End Function
    ''' <summary>
    ''' Converts the reading to volts (v / 4095 * 5), divides by 19.8, subtracts 0.005 and divides
    ''' by 0.003. A reading of 4095 gives 82.51, and readings low enough to go negative print 0.00.
    ''' </summary>
    Public Shared Function MoterAmpereString(High As Byte, Low As Byte) As String
        Dim v As Double = (CShort(High) << 8) + Low
        Return Math.Max(Math.Round((((v / 4095 * 5) / 19.8 - 0.005) / 0.003), 2, MidpointRounding.AwayFromZero), 0).ToString("0.00")
    End Function
    ''' <summary>
    ''' With x = w / 4095, d / 100 equals x / (1 - x). The result simplifies to 1 / L - 273, where L
    ''' = ln(d / 100) / 4250 + 0.003355704697986577. A reading of 2048 gives L ≈ 0.0033558 and
    ''' prints 25. The result is rounded to a whole number and is not clamped.
    ''' </summary>
    Public Shared Function ThermistorVoltageString(High As Byte, Low As Byte) As String
        Dim w As Short = (CShort(High) << 8) + Low
        Dim vin As Double = w * 5 / 4095
        Dim d = vin / 5 * 100 / (1 - vin / 5)
        Dim ret As Double = (1 - 273 * (Math.Log(d / 100, Math.E) / 4250 + 0.003355704697986577)) / (Math.Log(d / 100, Math.E) / 4250 + 0.003355704697986577)
        Return Math.Round(ret, 0, MidpointRounding.AwayFromZero).ToString()
    End Function
    ''' <summary>
    ''' The constant equals 5 / 4095, and "/ 750 * 300" multiplies by 0.4, so 4095 gives 2.00.
    ''' </summary>
    Public Shared Function VcanAmpereString(High As Byte, Low As Byte) As String
        Dim w As Short = (CShort(High) << 8) + Low
        Return Math.Max(Math.Round(((w * 0.001221001221001221)) / 750 * 300, 2, MidpointRounding.AwayFromZero), 0).ToString("0.00")
    End Function
    ''' <summary>
    ''' KE67XG_C_043~51
    ''' </summary>
    ''' <param name="High"></param>
    ''' <param name="Low"></param>
    Public Shared Function MoterAmpereString_KE67XG(High As Byte, Low As Byte) As String
        Dim v As Double = (CShort(High) << 8) + Low
        Return Math.Max(Math.Round((((v / 4095 * 5) - 0.05) / 0.03), 2, MidpointRounding.AwayFromZero), 0).ToString("0.00")

    End Function
    ''' <summary>
    ''' 5/4095 volt scaling times 19; 4095 gives 95.00.
    ''' </summary>
    Public Shared Function PowerString_KE67XG(High As Byte, Low As Byte) As String
        Dim v As Short = (CShort(High) << 8) + Low
        Return Math.Max(Math.Round((v * 5) / 4095 * 19, 2, MidpointRounding.AwayFromZero), 0).ToString("0.00")
    End Function
    ''' <summary>
    ''' v is built the same big-endian way in two steps; 4095 × 0.001221584249… gives 5.00.
    ''' </summary>
    Public Shared Function ThrottleVoltageString_KE67XG(High As Byte, Low As Byte) As String
        Dim v As Short = High
        v = (v << 8) + Low
        Return Math.Max(Math.Round(v * 0.001221584249084249, 2, MidpointRounding.AwayFromZero), 0).ToString("0.00")
    End Function
    ''' <summary>
    ''' Multiplies by 0.0006108528998779, then applies "/ 100 * 1000", a net factor of about
    ''' 0.0061085; 1000 gives 6.11.
    ''' </summary>
    Public Shared Function ThrottleCurrentString_KE67XG(High As Byte, Low As Byte) As String
        Dim v As Short = High
        v = (v << 8) + Low
        Return Math.Max(Math.Round(v * 0.0006108528998779 / 100 * 1000, 2, MidpointRounding.AwayFromZero), 0).ToString("0.00")
    End Function
End Class
