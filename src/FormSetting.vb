' Shows the device's configuration values in a grid and lets the user edit, load from file, save
' to file and write them back through one CollectControl instance (DevInf). Each write-type
' operation follows the same sequence. It sets Results.ExecProcess, hands Results to DevInf and
' calls ExecStart, then shows a modeless DialogExec and starts TimerWait. DevInf_Completed and
' TimerWait_Tick between them decide when that dialog is told to complete. When the dialog closes,
' a fresh Information read starts unless DevInf_Failed set RetryFlag. Grid rows are built once per
' system code, and their order must match the per-system LogTools enum used by the edit, load and
' save handlers.
Imports System.Text
Imports System.IO

''' <summary>
''' One instance keeps its state across repeated operations. Results is handed to DevInf by
''' assignment before every call, so edits made in this form are made to the record that the next
''' ExecStart receives.
''' </summary>
Public Class FormSetting

    ' *********************************************************************************
    '	定数定義
    ' *********************************************************************************
    Private Const TYPE_DIPSW As Integer = 0                 ' DIPON設定

    ' *********************************************************************************
    '	変数定義
    ' *********************************************************************************
    Private InitializeFlag As Boolean                       '初期データ取得
    ''' <summary>
    ''' Stays Nothing until the first Information read completes. After that, every successful
    ''' Information read replaces it. The cell-edit, Load and Inspection handlers change its
    ''' MemoryConfig in place before it is handed to DevInf for a write.
    ''' </summary>
    Private Results As InfoRecord                           '取得後達
    ''' <summary>
    ''' Replaced by a new DialogExec at the start of every write-type operation. TimerWait_Tick and
    ''' DevInf_Completed call Complete on whichever instance is current, and DevInf_Failed closes it
    ''' if it is visible.
    ''' </summary>
    Private FormExec As DialogExec                          '処理実行用別スレッド

    'ドキュメントコントロール定義
    Private WithEvents DevInf As New CollectControl           ' 装置情報取得
    ''' <summary>
    ''' Holds the return of the latest ExecStart and is cleared by DevInf_Completed and
    ''' DevInf_Failed. True therefore means an operation was started and has not reported back yet.
    ''' ButtonClose stops DevInf only while it is True, and TimerWait_Tick uses it to tell whether
    ''' DevInf has already finished.
    ''' </summary>
    Private ExecFlag As Boolean                             '処理実行

    ''' <summary>
    ''' Reset before each write-type operation and set only by TimerWait_Tick. DevInf_Completed
    ''' completes the progress dialog only once it is True, so the dialog stays up for at least one
    ''' timer interval even when the device answers at once.
    ''' </summary>
    Private WaitFlag As Boolean                             'ウェイト完了フラグ
    ''' <summary>
    ''' False means FormExec_FormClosed starts a new Information read when the progress dialog
    ''' closes. DevInf_Failed sets it True just before closing the dialog, so a failed operation is
    ''' not followed by a read.
    ''' </summary>
    Private RetryFlag As Boolean
    ''' <summary>
    ''' Filled at load, in debug mode only, from SerialCode.txt when that file passes the length and
    ''' character checks. ButtonSerial_Click copies it into Results.SerialCode before sending it.
    ''' </summary>
    Private SerialCode As String

#Region "フォームイベント処理"
    ' *********************************************************************************
    '	機能	: フォームロード処理
    '	返り値	: なし
    '	機能説明:
    '	備考	:
    ' *********************************************************************************
    Private Sub FormSetting_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim buf() As Byte                                   'データ格納用
        Dim strSerial As String                             'シリアルコード
        Dim bFlag As Boolean                                'データ有効フラグ
        Dim i As Integer                                    '添え字

        ' Cleared so that DevInf_Failed can tell through IsNothing(Results) that no read has
        ' succeeded yet, and keep the buttons off in that case.
        Results = Nothing
        ' Rows are added on the first successful Information read of this form instance and after
        ' a system change. Other reads refresh columns 1 and 2 only.
        InitializeFlag = False

        '言語設定
        Select Case AppInfo.Language
            ' The index order 0, 1, 2 must match ComboLanguage_SelectionChangeCommitted, which
            ' maps the indexes back to these same codes. A language code other than these three
            ' leaves SelectedIndex as it was.
            Case "ja-JP"
                ComboLanguage.SelectedIndex = 0
            Case "en-US"
                ComboLanguage.SelectedIndex = 1
            Case "zh-CN"
                ComboLanguage.SelectedIndex = 2
        End Select

        '各種ボタンディセーブル
        Call ButtonEnable(False)

        'シリアルコードボタン処理
        If AppInfo.DebugFlag = True Then
            ' ButtonSerial's visibility is changed only in debug mode and only when the file
            ' exists. In every other case it keeps the value it was created with.
            If File.Exists(My.Application.Info.DirectoryPath & "\SerialCode.txt") Then

                ' Starts False, so a file longer than 16 bytes, or an exception thrown before the
                ' checks run, leaves the serial button hidden.
                bFlag = False

                Try
                    ' The file is opened read-only and the Using block closes it even when the
                    ' checks below reject it.
                    Using fs As FileStream = New FileStream(My.Application.Info.DirectoryPath & "\SerialCode.txt", FileMode.Open, FileAccess.Read)

                        '長さチェック
                        If fs.Length <= 16 Then
                            ' A file of at most 16 bytes is read whole into buf, and a 17-byte
                            ' file is rejected without being read. A zero-length file also passes,
                            ' because the byte loop below never runs.
                            bFlag = True

                            'データ格納用  
                            ReDim buf(fs.Length - 1)

                            'ファイルから読み取る  
                            fs.Read(buf, 0, fs.Length)

                            '内容が文字コードの範囲内かどうかチェック
                            For i = 0 To fs.Length - 1
                                ' Each byte must be printable ASCII, 0x20 to 0x7E inclusive. For
                                ' example, ten letters followed by CR LF fail because 0x0D is
                                ' below 0x20, so the serial file must not end with a line break.
                                If (buf(i) < &H20) Or (buf(i) > &H7E) Then
                                    bFlag = False
                                    Exit For
                                End If
                            Next

                            If bFlag = True Then
                                Dim enc As Encoding = Encoding.GetEncoding("shift_jis")
                                ' Every byte was already checked, so the whole buffer, at most 16
                                ' bytes, is decoded as one string.
                                strSerial = enc.GetString(buf, 0, fs.Length)

                                SerialCode = strSerial

                            End If
                        End If

                    End Using

                Catch ex As Exception
                    ' Any I/O error is logged under the FormSetting.Load tag and loading
                    ' continues, so a faulty serial file never blocks the form.
                    Call LogEntry(Level.ERR, ex.Message, "FormSetting.Load")
                End Try

                '表示
                ButtonSerial.Visible = bFlag

            End If
        End If

        '特殊モジュール判定(故障診断時)
        If (AppInfo.ProcessingFlag And 8) = 8 Then
            ' The value-8 bit of AppInfo.ProcessingFlag selects inspection mode: the inspection
            ' button is shown and user initialization is hidden. DevInf_Completed tests the same
            ' bit again when it decides which initialize button to show.
            ButtonInspec.Visible = True
            ButtonUserInit.Visible = False
        End If

        ' The first read uses the Information process with INF_DIPSW. FormExec_FormClosed
        ' starts the same read after each write, so the two places must stay alike.
        DevInf.Records = New InfoRecord
        DevInf.ExecProcess = CollectControl.Process.Information
        DevInf.ExecInformation = CollectControl.INF_DIPSW

        ' The result goes to ExecFlag so that ButtonClose can stop a read still in progress. This
        ' read shows no progress dialog, and the buttons stay off until DevInf_Completed enables
        ' them.
        ExecFlag = DevInf.ExecStart(Me)

    End Sub

#End Region

#Region "画面パーツイベント処理"
    ' *********************************************************************************
    '	機能	: Viewセル選択処理
    '	返り値	: なし
    '	機能説明:
    '	備考	:
    ' *********************************************************************************
    Private Sub ViewSetting_CellContentClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles ViewSetting.CellContentClick
        Dim col As Integer                                          '選択列
        Dim row As Integer                                          '選択行

        col = eventArgs.ColumnIndex
        row = eventArgs.RowIndex

        ' Only clicks on the label column open an editor. Row -1 is the header row and is ignored.
        If col = 0 Then
            If row <> -1 Then

                ' SysCode picks one of four parallel branches for codes 5 to 8, which differ only
                ' in the LogTools enum and helper set used (no suffix, _5XG, _6XG, _7XG). The grid
                ' row index is converted straight to that enum, so row i edits enum value i. The
                ' label lists built in DevInf_Completed must therefore be in enum order.
                If SysCode = 5 Then
                    ' For example, clicking the first row under code 5 passes enum value 0, which
                    ' must be the setting labelled C_ShiftPose in the code 5 row list.
                    Dim WkConfig As LogTools.ConfigType_4XG = row
                    Dim WkTlist As List(Of KeyValuePair(Of Integer, String))
                    Dim WkVal As Integer = 0

                    ' The same value list is given to the dialog twice, as MemorytList and as
                    ' SettingList. MemoryVal is decoded from Results.MemoryConfig, so the dialog
                    ' opens on the value currently held for this row.
                    WkTlist = LogTools.ConfigDataList(WkConfig)

                    Using SettingForm As New DialogSetting
                        SettingForm.ConfigTitle = LogTools.ConfigTitle(WkConfig)
                        SettingForm.MemorytList = WkTlist
                        SettingForm.MemoryVal = LogTools.AnalizeConfig(Me.Results.MemoryConfig, WkConfig)
                        SettingForm.SettingList = LogTools.ConfigDataList(WkConfig)
                        ' Any result other than OK, such as closing the dialog, abandons the edit
                        ' before anything is changed or sent.
                        If SettingForm.ShowDialog = DialogResult.OK Then
                            WkVal = SettingForm.SettingVal
                        Else
                            Exit Sub
                        End If
                    End Using

                    If IsNothing(WkVal) Then
                        Exit Sub
                    End If

                    '設定値の保存
                    Me.Results.MemoryConfig = LogTools.SetConfig(Me.Results.MemoryConfig, WkConfig, WkVal)

                ElseIf SysCode = 6 Then
                    ' Same steps as the code 5 branch, using the _5XG helpers. The row index must
                    ' follow ConfigType_5XG order, which the 12-row list for code 6 has to match.
                    Dim WkConfig As LogTools.ConfigType_5XG = row
                    Dim WkTlist As List(Of KeyValuePair(Of Integer, String))
                    Dim WkVal As Integer = 0

                    WkTlist = LogTools.ConfigDataList_5XG(WkConfig)

                    Using SettingForm As New DialogSetting
                        SettingForm.ConfigTitle = LogTools.ConfigTitle_5XG(WkConfig)
                        SettingForm.MemorytList = WkTlist
                        SettingForm.MemoryVal = LogTools.AnalizeConfig_5XG(Me.Results.MemoryConfig, WkConfig)
                        SettingForm.SettingList = LogTools.ConfigDataList_5XG(WkConfig)
                        If SettingForm.ShowDialog = DialogResult.OK Then
                            WkVal = SettingForm.SettingVal
                        Else
                            Exit Sub
                        End If
                    End Using

                    If IsNothing(WkVal) Then
                        Exit Sub
                    End If

                    '設定値の保存
                    Me.Results.MemoryConfig = LogTools.SetConfig_5XG(Me.Results.MemoryConfig, WkConfig, WkVal)

                ElseIf SysCode = 7 Then
                    ' Same steps with the _6XG helpers for code 7. Its 12-row list must follow
                    ' ConfigType_6XG order.
                    Dim WkConfig As LogTools.ConfigType_6XG = row
                    Dim WkTlist As List(Of KeyValuePair(Of Integer, String))
                    Dim WkVal As Integer = 0

                    WkTlist = LogTools.ConfigDataList_6XG(WkConfig)

                    Using SettingForm As New DialogSetting
                        SettingForm.ConfigTitle = LogTools.ConfigTitle_6XG(WkConfig)
                        SettingForm.MemorytList = WkTlist
                        SettingForm.MemoryVal = LogTools.AnalizeConfig_6XG(Me.Results.MemoryConfig, WkConfig)
                        SettingForm.SettingList = LogTools.ConfigDataList_6XG(WkConfig)
                        If SettingForm.ShowDialog = DialogResult.OK Then
                            WkVal = SettingForm.SettingVal
                        Else
                            Exit Sub
                        End If
                    End Using

                    If IsNothing(WkVal) Then
                        Exit Sub
                    End If

                    '設定値の保存
                    Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, WkConfig, WkVal)

                ElseIf SysCode = 8 Then
                    ' Same steps with the _7XG helpers for code 8. Its 10-row list must follow
                    ' ConfigType_7XG order.
                    Dim WkConfig As LogTools.ConfigType_7XG = row
                    Dim WkTlist As List(Of KeyValuePair(Of Integer, String))
                    Dim WkVal As Integer = 0

                    WkTlist = LogTools.ConfigDataList_7XG(WkConfig)

                    Using SettingForm As New DialogSetting
                        SettingForm.ConfigTitle = LogTools.ConfigTitle_7XG(WkConfig)
                        SettingForm.MemorytList = WkTlist
                        SettingForm.MemoryVal = LogTools.AnalizeConfig_7XG(Me.Results.MemoryConfig, WkConfig)
                        SettingForm.SettingList = LogTools.ConfigDataList_7XG(WkConfig)
                        If SettingForm.ShowDialog = DialogResult.OK Then
                            WkVal = SettingForm.SettingVal
                        Else
                            Exit Sub
                        End If
                    End Using

                    If IsNothing(WkVal) Then
                        Exit Sub
                    End If

                    '設定値の保存
                    Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, WkConfig, WkVal)

                End If


                '画面遷移抑止
                RetryFlag = False
                ' The write below runs after whichever branch ran. It also runs when SysCode is
                ' none of 5 to 8, and then MemoryConfig is sent as it was. RetryFlag False lets
                ' the dialog's close trigger a re-read, and WaitFlag False makes DevInf_Completed
                ' wait for the timer.
                WaitFlag = False

                '設定値格納
                Me.Results.SettingFlag = True

                '実行プロセス
                Me.Results.ExecProcess = CollectControl.Process.Setting
                '装置情報取得通信開始
                DevInf.Records = Me.Results
                ' DevInf's own ExecProcess is set to the same value just stored in Results, and
                ' every operation in this form keeps the two equal.
                DevInf.ExecProcess = CollectControl.Process.Setting
                ' The edited value now lives only in Results.MemoryConfig, and column 2 of the
                ' grid is not refreshed here. It shows the new value only after the read that
                ' follows a successful write.
                ExecFlag = DevInf.ExecStart(Me)

                If ExecFlag = False Then
                    '通信失敗

                    Using MessageForm As New DialogMessage
                        ' Communication could not start, so no progress dialog or timer is created
                        ' and the buttons keep their current state. The edited value remains in
                        ' Results and goes with the next write.
                        MessageForm.Text = My.Resources.LogMessages.T_Error
                        MessageForm.TextBox1.Text = My.Resources.LogMessages.T_ComError
                        MessageForm.Yes_Button.Visible = True
                        MessageForm.No_Button.Visible = False

                        MessageForm.Yes_Button.Text = My.Resources.LogMessages.T_OK
                        MessageForm.ShowDialog()
                    End Using

                Else
                    '通信成功

                    FormExec = New DialogExec
                    ' A new dialog is hooked on every operation. Its FormClosed event is what
                    ' starts the Information read that refreshes the grid afterwards.
                    AddHandler FormExec.FormClosed, New System.Windows.Forms.FormClosedEventHandler(AddressOf FormExec_FormClosed)
                    FormExec.StartPosition = FormStartPosition.Manual
                    ' Centres the dialog over this form. For a 600-wide form at X 100 and a
                    ' 300-wide dialog, X = 300 - 150 + 100 = 250. The height is worked out the
                    ' same way, and CInt rounds any half pixel.
                    Dim newLocation As New Point(CInt((Me.Width / 2) - (FormExec.Width / 2) + Me.Location.X), CInt((Me.Height / 2) - (FormExec.Height / 2) + Me.Location.Y))
                    FormExec.Location = newLocation
                    ' Shown modeless with this form as owner, so the handler returns at once. The
                    ' outcome arrives later through DevInf_Completed or DevInf_Failed.
                    FormExec.Show(Me)

                    'Timerスタート
                    TimerWait.Enabled = True

                    ' Buttons stay off until the read after the dialog closes reaches
                    ' DevInf_Completed, or until DevInf_Failed restores them.
                    Call ButtonEnable(False)
                End If

            End If
        End If

    End Sub

    ' *********************************************************************************
    '	機能	: 初期化ボタン処理
    '	返り値	: なし
    '	機能説明:
    '	備考	:
    ' *********************************************************************************
    Private Sub ButtonInit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonInit.Click

        ' Asks for confirmation first. Only Yes continues; No or closing the prompt sends nothing.
        Using DeleteMessage As New DialogMessage
            DeleteMessage.Text = My.Application.Info.Title
            DeleteMessage.TextBox1.Text = My.Resources.LogMessages.InitCheck
            DeleteMessage.Yes_Button.Visible = True
            DeleteMessage.No_Button.Visible = True

            DeleteMessage.Yes_Button.Text = My.Resources.LogMessages.T_Yes
            DeleteMessage.No_Button.Text = My.Resources.LogMessages.T_No
            If DeleteMessage.ShowDialog = DialogResult.Yes Then
                '初期化処理
            Else
                '処理終了
                Exit Sub
            End If
        End Using


        '画面遷移抑止
        RetryFlag = False
        ' From here the steps match the cell-edit write but use Process.Initialize. Results is
        ' handed over as it stands, including any values loaded from file but not yet written.
        WaitFlag = False

        '設定値格納
        Me.Results.SettingFlag = True

        '実行プロセス
        Me.Results.ExecProcess = CollectControl.Process.Initialize
        '設定値変更通信開始
        DevInf.Records = Me.Results
        DevInf.ExecProcess = CollectControl.Process.Initialize
        ExecFlag = DevInf.ExecStart(Me)

        If ExecFlag = False Then
            '通信失敗

            Using MessageForm As New DialogMessage
                MessageForm.Text = My.Resources.LogMessages.T_Error
                MessageForm.TextBox1.Text = My.Resources.LogMessages.T_ComError
                MessageForm.Yes_Button.Visible = True
                MessageForm.No_Button.Visible = False

                MessageForm.Yes_Button.Text = My.Resources.LogMessages.T_OK
                MessageForm.ShowDialog()
            End Using

        Else
            '通信成功

            FormExec = New DialogExec
            ' Same progress-dialog, centring and timer steps as every other operation, so
            ' completion and the follow-up read behave identically.
            AddHandler FormExec.FormClosed, New System.Windows.Forms.FormClosedEventHandler(AddressOf FormExec_FormClosed)
            FormExec.StartPosition = FormStartPosition.Manual
            Dim newLocation As New Point(CInt((Me.Width / 2) - (FormExec.Width / 2) + Me.Location.X), CInt((Me.Height / 2) - (FormExec.Height / 2) + Me.Location.Y))
            FormExec.Location = newLocation
            FormExec.Show(Me)

            'Timerスタート
            TimerWait.Enabled = True

            Call ButtonEnable(False)
        End If

    End Sub

    ' *********************************************************************************
    '	機能	: シリアルコードボタン処理
    '	返り値	: なし
    '	機能説明:
    '	備考	:
    ' *********************************************************************************
    Private Sub ButtonSerial_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonSerial.Click


        '画面遷移抑止
        RetryFlag = False
        ' Unlike initialization, no confirmation is asked. The button can only have been shown
        ' when SerialCode.txt passed the load-time checks, and SerialCode is copied into Results
        ' just below, before DevInf receives the record.
        WaitFlag = False

        '設定値格納
        Me.Results.SettingFlag = True

        'シリアルコードセット
        Me.Results.SerialCode = SerialCode

        '実行プロセス
        Me.Results.ExecProcess = CollectControl.Process.Serial
        '設定値変更通信開始
        DevInf.Records = Me.Results
        DevInf.ExecProcess = CollectControl.Process.Serial
        ' ExecStart receives the record with SerialCode filled in. Other fields of Results,
        ' including any staged MemoryConfig edits, are handed over unchanged.
        ExecFlag = DevInf.ExecStart(Me)

        If ExecFlag = False Then
            '通信失敗

            Using MessageForm As New DialogMessage
                MessageForm.Text = My.Resources.LogMessages.T_Error
                MessageForm.TextBox1.Text = My.Resources.LogMessages.T_ComError
                MessageForm.Yes_Button.Visible = True
                MessageForm.No_Button.Visible = False

                MessageForm.Yes_Button.Text = My.Resources.LogMessages.T_OK
                MessageForm.ShowDialog()
            End Using

        Else
            '通信成功

            FormExec = New DialogExec
            AddHandler FormExec.FormClosed, New System.Windows.Forms.FormClosedEventHandler(AddressOf FormExec_FormClosed)
            FormExec.StartPosition = FormStartPosition.Manual
            Dim newLocation As New Point(CInt((Me.Width / 2) - (FormExec.Width / 2) + Me.Location.X), CInt((Me.Height / 2) - (FormExec.Height / 2) + Me.Location.Y))
            FormExec.Location = newLocation
            FormExec.Show(Me)

            'Timerスタート
            TimerWait.Enabled = True

            Call ButtonEnable(False)
        End If

    End Sub

    ' *********************************************************************************
    '	機能	: 閉じるボタン処理
    '	返り値	: なし
    '	機能説明:
    '	備考	:
    ' *********************************************************************************
    Private Sub ButtonClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonClose.Click
        ' A running operation is stopped before the form closes, and ExecFlag is cleared so that
        ' nothing afterwards treats it as still running.
        If ExecFlag = True Then
            '通信中止
            Call DevInf.ExecStop()
            ExecFlag = False

        End If

        ' Returns OK, which differs from the Retry that a language change returns.
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    ' *********************************************************************************
    '	機能	: 処理実行ダイアログクロース
    '	返り値	: なし
    '	機能説明:
    '	備考:
    ' *********************************************************************************
    Private Sub FormExec_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        '画面遷移あり

        If RetryFlag = False Then

            'データ初期化
            DevInf.Records = New InfoRecord
            ' Runs for every progress dialog, however it closed. With RetryFlag False it repeats
            ' the load-time read so that the grid, system label and buttons reflect the device
            ' after the operation.
            DevInf.ExecProcess = CollectControl.Process.Information
            DevInf.ExecInformation = CollectControl.INF_DIPSW

            '通信開始
            ExecFlag = DevInf.ExecStart(Me)
        End If

    End Sub
#End Region

#Region "ドキュメントコントロールイベント処理"
    ' *********************************************************************************
    '	機能	: 取得完了処理
    '	返り値	: なし
    '	機能説明:
    '	備考	:
    ' *********************************************************************************
    Private Sub DevInf_Completed(ByVal eventSender As Object, ByVal eventArgs As CollectControl.CompletedEventArgs) Handles DevInf.Completed
        ' eventArgs.Code names the operation that finished, and every completion is logged with it
        ' before the branching below.
        Call LogEntry(Level.INF, String.Format("Complete({0})", eventArgs.Code.ToString), "FormSetting.DevInf_Completed")

        Dim dtOP As DataTable
        Dim dtMem As DataTable
        Dim DISPInfo As String

        '完了コード分岐
        If eventArgs.Code = CollectControl.Process.Information Then

            '取得成功
            Me.Results = eventArgs.Results

            ' Rows are created on the first read of this form instance and again after a system
            ' change. InitializeFlag is set here even when the system code is unknown and no rows
            ' were built.
            If InitializeFlag = False Then

                'システムコード判定
                If SysCode = 5 Then

                    'ビュー作成
                    Dim ViewParas As New List(Of String) From {My.Resources.LogMessages.C_ShiftPose, My.Resources.LogMessages.C_ShiftDirect, My.Resources.LogMessages.C_TReady,
                                                                My.Resources.LogMessages.C_BackingT, My.Resources.LogMessages.C_OngoingT, My.Resources.LogMessages.C_TDirect,
                                                                My.Resources.LogMessages.C_Engine34, My.Resources.LogMessages.C_BackingS, My.Resources.LogMessages.C_BackingSS, My.Resources.LogMessages.C_OngoingSS, My.Resources.LogMessages.C_OngoingTS}

                    ' Each label becomes one row with its text in column 0. This order is the enum
                    ' order used by cell clicks and the row order ButtonSave reads: 11 rows for
                    ' code 5.
                    For Each WkString As String In ViewParas
                        ViewSetting.Rows.Add()
                        ViewSetting.Rows(ViewSetting.Rows.Count - 1).Cells(0).Value = WkString
                    Next

                    ' The left alignment of ColumnConfig is applied again each time rows are
                    ' built.
                    ViewSetting.Columns("ColumnConfig").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                ElseIf SysCode = 6 Then

                    'ビュー作成
                    Dim ViewParas As New List(Of String) From {My.Resources.LogMessages.C_IVS, My.Resources.LogMessages.C_NeutralSignal, My.Resources.LogMessages.C_ShiftFeedback, My.Resources.LogMessages.C_ShiftPose, My.Resources.LogMessages.C_TReady, My.Resources.LogMessages.C_BackingT,
                                                                My.Resources.LogMessages.C_OngoingT, My.Resources.LogMessages.C_Engine34, My.Resources.LogMessages.C_BackingS, My.Resources.LogMessages.C_OngoingVoltOut, My.Resources.LogMessages.C_OngoingPwmOut, My.Resources.LogMessages.C_OngoingAmpOut}

                    ' 12 rows for code 6, starting with C_IVS. ButtonSave reads rows 0 to 11 in
                    ' this same order.
                    For Each WkString As String In ViewParas
                        ViewSetting.Rows.Add()
                        ViewSetting.Rows(ViewSetting.Rows.Count - 1).Cells(0).Value = WkString
                    Next

                    ViewSetting.Columns("ColumnConfig").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                ElseIf SysCode = 7 Then

                    'ビュー作成
                    Dim ViewParas As New List(Of String) From {My.Resources.LogMessages.C_ShiftPose, My.Resources.LogMessages.C_ShiftDirect, My.Resources.LogMessages.C_TReady, My.Resources.LogMessages.C_BackingT, My.Resources.LogMessages.C_OngoingT,
                                                                My.Resources.LogMessages.C_Engine34, My.Resources.LogMessages.C_BackingS, My.Resources.LogMessages.C_BackingSS, My.Resources.LogMessages.C_OngoingSS, My.Resources.LogMessages.C_OngoingVoltOut, My.Resources.LogMessages.C_OngoingPwmOut, My.Resources.LogMessages.C_OngoingAmpOut}
                    ' 12 rows for code 7. Unlike the lists for codes 5 and 8, it has no C_TDirect
                    ' row and ends with the three output settings.
                    For Each WkString As String In ViewParas
                        ViewSetting.Rows.Add()
                        ViewSetting.Rows(ViewSetting.Rows.Count - 1).Cells(0).Value = WkString
                    Next

                    ViewSetting.Columns("ColumnConfig").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                    'System記憶機能追加
                    ButtonSystemSelect.Visible = True
                    ' Code 7 also shows system selection and user initialization. The
                    ' ProcessingFlag test below may hide user initialization again.
                    ButtonUserInit.Visible = True

                    '故障診断対応
                    If (AppInfo.ProcessingFlag And 8) = 0 Then                 'Off
                        ' Without inspection mode, user initialization replaces the plain
                        ' initialize button. In inspection mode user initialization is hidden and
                        ' ButtonInit keeps its current visibility.
                        ButtonUserInit.Visible = True
                        ButtonInit.Visible = False
                    Else                                                       'On
                        ButtonUserInit.Visible = False
                    End If

                ElseIf SysCode = 8 Then

                    'ビュー作成
                    Dim ViewParas As New List(Of String) From {My.Resources.LogMessages.C_NeutralSignal, My.Resources.LogMessages.C_ShiftFeedback, My.Resources.LogMessages.C_ShiftPose, My.Resources.LogMessages.C_TReady, My.Resources.LogMessages.C_BackingT, My.Resources.LogMessages.C_OngoingT,
                                                                My.Resources.LogMessages.C_TDirect, My.Resources.LogMessages.C_Engine34, My.Resources.LogMessages.C_BackingS, My.Resources.LogMessages.C_OngoingTS}
                    ' 10 rows for code 8, matching the rows 0 to 9 that ButtonSave reads.
                    For Each WkString As String In ViewParas
                        ViewSetting.Rows.Add()
                        ViewSetting.Rows(ViewSetting.Rows.Count - 1).Cells(0).Value = WkString
                    Next

                    ViewSetting.Columns("ColumnConfig").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                    'System記憶機能追加
                    ButtonSystemSelect.Visible = True

                    '故障診断対応
                    If (AppInfo.ProcessingFlag And 8) = 0 Then                 'Off
                        ' Same inspection-mode rule as for code 7.
                        ButtonUserInit.Visible = True
                        ButtonInit.Visible = False
                    Else                                                       'On
                        ButtonUserInit.Visible = False
                    End If
                Else
                    'それ以外の場合はシステム選択画面表示

                    'System記憶機能追加
                    ButtonSystemSelect.Visible = True

                    '故障診断対応
                    If (AppInfo.ProcessingFlag And 8) = 0 Then                 'Off
                        ' Same button rules as for codes 7 and 8, but no rows are built, so the
                        ' grid stays empty. DevInf is then asked to raise SelSys, whose handler
                        ' DevInf_SelSys opens the system selection dialog.
                        ButtonUserInit.Visible = True
                        ButtonInit.Visible = False
                    Else                                                       'On
                        ButtonUserInit.Visible = False
                    End If

                    'システム選択
                    DevInf.OnSelSys(New CollectControl.SelSysEventArgs(DevInf.ExecProcess, DevInf.Records))

                End If

                '初期化完了
                InitializeFlag = True

            End If

            '現在設定値格納
            dtOP = LogTools.AnalizeConfig(Me.Results.OperateConfig)
            ' Both tables are decoded with the one-argument AnalizeConfig whatever the system
            ' code. Column 1 takes the operating values and column 2 the memory values.
            dtMem = LogTools.AnalizeConfig(Me.Results.MemoryConfig)

            For i = 0 To ViewSetting.Rows.Count - 1
                ' Row i of each table fills row i of the grid. With 12 table rows against 10 grid
                ' rows, only rows 0 to 9 are filled. A shorter table leaves the remaining cells
                ' holding their previous values.
                If dtOP.Rows.Count > i Then
                    ViewSetting.Rows(i).Cells(1).Value = dtOP.Rows(i).Item("value")
                End If
                If dtMem.Rows.Count > i Then
                    ViewSetting.Rows(i).Cells(2).Value = dtMem.Rows(i).Item("value")
                End If
            Next

            'System
            Select Case Me.Results.SystemCode
                ' Uses the SystemCode of the record just read, not SysCode. Code 0 shows the
                ' not-set text, and any code other than 0 and 5 to 8 shows three dashes.
                Case 0
                    DISPInfo = My.Resources.LogMessages.T_NotSet
                Case 5
                    DISPInfo = My.Resources.LogMessages.T_Ke4xg
                Case 6
                    DISPInfo = My.Resources.LogMessages.T_Ke5xg
                Case 7
                    DISPInfo = My.Resources.LogMessages.T_Ke6xg
                Case 8
                    DISPInfo = My.Resources.LogMessages.T_Ke7xg
                Case Else
                    DISPInfo = "---"
            End Select
            LabelSystem.Text = String.Format("{0} : {1}", My.Resources.LogMessages.T_System, DISPInfo)

            'ボタン有効化
            Call Me.ButtonEnable(True)

            ' A read clears the pending-load highlight. The panel returns to the normal colour,
            ' and ButtonWrite, which ButtonEnable has just enabled, is turned off again until
            ' ButtonLoad stages new values.
            Me.PanelSetting.BackColor = System.Drawing.SystemColors.Control
            ButtonWrite.Enabled = False
            ButtonWrite.BackColor = System.Drawing.SystemColors.Control

        ElseIf eventArgs.Code = CollectControl.Process.Setting Or
               eventArgs.Code = CollectControl.Process.Initialize Or
               eventArgs.Code = CollectControl.Process.Serial Or
               eventArgs.Code = CollectControl.Process.UserInit Or
               eventArgs.Code = CollectControl.Process.SetSystem Then

            ' A new system has other rows, so they are built again by the read that follows.
            If eventArgs.Code = CollectControl.Process.SetSystem Then
                InitializeFlag = False
                ViewSetting.Rows.Clear()
            End If

            ' If TimerWait has already fired, this completion finishes the dialog. Otherwise
            ' TimerWait_Tick will, because ExecFlag is cleared at the end of this handler.
            ' Results.SettingResults is passed as it stands when the operation ends.
            If WaitFlag = True Then
                FormExec.Complete(Results.SettingResults, TYPE_DIPSW)
            End If

        End If

        '処理実行中以外
        ExecFlag = False

    End Sub

    ' **********************************************************************************
    '	機能	: 取得失敗処理
    '	返り値	: なし
    '	機能説明:
    '	備考	:
    ' **********************************************************************************
    Private Sub DevInf_Failed(ByVal eventSender As Object, ByVal eventArgs As CollectControl.FailedEventArgs) Handles DevInf.Failed

        ' Shown before any cleanup. While this box is open TimerWait can still tick, but ExecFlag
        ' is still True at that point, so the tick only sets WaitFlag and does not complete the
        ' dialog.
        MessageBox.Show(eventArgs.Message, "Error", MessageBoxButtons.OK)

        '処理実行中以外
        ExecFlag = False
        ' The progress dialog is closed below, so the timer must not complete it later.
        TimerWait.Enabled = False

        ' RetryFlag is set before Close so that FormExec_FormClosed skips the follow-up read. A
        ' dialog that is not visible, or was never created, is left alone.
        If IsNothing(FormExec) = False Then
            If FormExec.Visible = True Then
                RetryFlag = True
                FormExec.Close()
            End If
        End If

        ' The buttons come back without a new read, so the table still holds the values from
        ' before the failed operation. If the first read failed there are no values, and they
        ' stay off.
        Call ButtonEnable(IsNothing(Me.Results) = False)

    End Sub

#End Region

#Region "内部処理"

    ' *********************************************************************************
    '	機能	: Timer処理
    '	返り値	: なし
    '	機能説明:
    '	備考	:
    ' *********************************************************************************
    Private Sub TimerWait_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerWait.Tick

        ' One-shot: the timer switches itself off on its first tick and is restarted by each
        ' operation.
        TimerWait.Enabled = False

        '待ち完了フラグ
        WaitFlag = True

        '取得完了後の場合
        If ExecFlag = False Then
            ' ExecFlag False means DevInf has already reported completion, so the dialog is
            ' completed here. If DevInf is still busy, the WaitFlag just set tells
            ' DevInf_Completed to do it instead. After a failure the timer is already off, so this
            ' does not run.
            FormExec.Complete(Results.SettingResults, TYPE_DIPSW)
        End If

    End Sub

    ' *********************************************************************************
    '	機能	: 故障診断処理
    '	返り値	: なし
    '	機能説明:
    '	備考	:
    ' *********************************************************************************
    Private Sub ButtonInspec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonInspec.Click

        ' Confirms with the inspection prompt; only Yes continues.
        Using DialogMessage As New DialogMessage
            DialogMessage.Text = My.Application.Info.Title
            DialogMessage.TextBox1.Text = My.Resources.LogMessages.InspecCheck
            DialogMessage.Yes_Button.Visible = True
            DialogMessage.No_Button.Visible = True

            DialogMessage.Yes_Button.Text = My.Resources.LogMessages.T_Yes
            DialogMessage.No_Button.Text = My.Resources.LogMessages.T_No
            If DialogMessage.ShowDialog = DialogResult.Yes Then
                '書き込み処理
            Else
                '処理終了
                Exit Sub
            End If
        End Using

        '画面遷移抑止
        RetryFlag = False
        WaitFlag = False

        ' Code 5 sets four fixed memory values and code 6 two, without reading any file. Codes 7
        ' and 8 take every value from LoadConfigSettings_insp. Any other code returns without
        ' writing.
        If SysCode = 5 Then
            Me.Results.MemoryConfig = LogTools.SetConfig(Me.Results.MemoryConfig, LogTools.ConfigType_4XG.BackingStroke, 2)
            Me.Results.MemoryConfig = LogTools.SetConfig(Me.Results.MemoryConfig, LogTools.ConfigType_4XG.BackingShift, 7)
            Me.Results.MemoryConfig = LogTools.SetConfig(Me.Results.MemoryConfig, LogTools.ConfigType_4XG.OngoingShift, 7)
            Me.Results.MemoryConfig = LogTools.SetConfig(Me.Results.MemoryConfig, LogTools.ConfigType_4XG.OngoingThrottleStroke, 25)

        ElseIf SysCode = 6 Then
            Me.Results.MemoryConfig = LogTools.SetConfig_5XG(Me.Results.MemoryConfig, LogTools.ConfigType_5XG.NeutralSignal, 1)
            Me.Results.MemoryConfig = LogTools.SetConfig_5XG(Me.Results.MemoryConfig, LogTools.ConfigType_5XG.ShiftFeedback, 1)
        ElseIf SysCode = 7 Then
            ' If the inspection settings cannot be read, an error is shown and nothing is changed
            ' or sent. The flag resets above have no effect because no operation starts.
            If SettingInfo.LoadConfigSettings_insp() = RetCode.Normal Then

                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.ShiftPose, SettingInfo.Setting_ShiftPose)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.ShiftDirect, SettingInfo.Setting_ShiftDirect)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.ThrottleReady, SettingInfo.Setting_TReady)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.BackingThrottle, SettingInfo.Setting_BackingT)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.OngoingThrottle, SettingInfo.Setting_OngoingT)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.Engine34, SettingInfo.Setting_Engine34)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.BackingStroke, SettingInfo.Setting_BackingS)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.BackingShift, SettingInfo.Setting_BackingSS)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.OngoingShift, SettingInfo.Setting_OngoingSS)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.OngoingVoltOut, SettingInfo.Setting_OngoingVoltOut)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.OngoingPwmOut, SettingInfo.Setting_OngoingPwmOut)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.OngoingAmpOut, SettingInfo.Setting_OngoingAmpOut)
            Else
                Using MessageForm As New DialogMessage
                    MessageForm.Text = My.Resources.LogMessages.T_Error
                    MessageForm.TextBox1.Text = My.Resources.LogMessages.T_FileReadError
                    MessageForm.Yes_Button.Visible = True
                    MessageForm.No_Button.Visible = False

                    MessageForm.Yes_Button.Text = My.Resources.LogMessages.T_OK
                    MessageForm.ShowDialog()
                End Using
                Exit Sub
            End If

        ElseIf SysCode = 8 Then
            ' Same as code 7, applying the ten code 8 settings in grid row order.
            If SettingInfo.LoadConfigSettings_insp() = RetCode.Normal Then

                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.NeutralSignal, SettingInfo.Setting_NeutralSignal)
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.ShiftFeedback, SettingInfo.Setting_ShiftFeedback)
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.ShiftPose, SettingInfo.Setting_ShiftPose)
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.ThrottleReady, SettingInfo.Setting_TReady)
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.BackingThrottle, SettingInfo.Setting_BackingT)
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.OngoingThrottle, SettingInfo.Setting_OngoingT)
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.ThrottleDirect, SettingInfo.Setting_TDirect)
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.Engine34, SettingInfo.Setting_Engine34)
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.BackingStroke, SettingInfo.Setting_BackingS)
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.OngoingThrottleStroke, SettingInfo.Setting_OngoingTS)
            Else
                Using MessageForm As New DialogMessage
                    MessageForm.Text = My.Resources.LogMessages.T_Error
                    MessageForm.TextBox1.Text = My.Resources.LogMessages.T_FileReadError
                    MessageForm.Yes_Button.Visible = True
                    MessageForm.No_Button.Visible = False

                    MessageForm.Yes_Button.Text = My.Resources.LogMessages.T_OK
                    MessageForm.ShowDialog()
                End Using
                Exit Sub
            End If

        Else
            ' No inspection values exist for other codes, so nothing is sent and no message is
            ' shown.
            Exit Sub
        End If

        '格納
        Me.Results.SettingFlag = True

        'プロセス設定
        Me.Results.ExecProcess = CollectControl.Process.Setting

        '書き込み開始
        DevInf.Records = Me.Results
        DevInf.ExecProcess = CollectControl.Process.Setting
        ' From here on the write is the same as in ButtonWrite_Click, but it starts without a
        ' second confirmation.
        ExecFlag = DevInf.ExecStart(Me)

        If ExecFlag = False Then
            '通信失敗

            Using MessageForm As New DialogMessage
                MessageForm.Text = My.Resources.LogMessages.T_Error
                MessageForm.TextBox1.Text = My.Resources.LogMessages.T_ComError
                MessageForm.Yes_Button.Visible = True
                MessageForm.No_Button.Visible = False

                MessageForm.Yes_Button.Text = My.Resources.LogMessages.T_OK
                MessageForm.ShowDialog()
            End Using

        Else
            '通信成功

            FormExec = New DialogExec
            AddHandler FormExec.FormClosed, New System.Windows.Forms.FormClosedEventHandler(AddressOf FormExec_FormClosed)

            FormExec.StartPosition = FormStartPosition.Manual
            Dim newLocation As New Point(CInt((Me.Width / 2) - (FormExec.Width / 2) + Me.Location.X), CInt((Me.Height / 2) - (FormExec.Height / 2) + Me.Location.Y))
            FormExec.Location = newLocation

            ' Same centred, modeless progress dialog as every other operation.
            FormExec.Show(Me)

            'Timerスタート
            TimerWait.Enabled = True

            '各種ボタンディセーブル
            Call ButtonEnable(False)
        End If

    End Sub

    ' *********************************************************************************
    '	機能	: ロードボタン処理
    '	返り値	: なし
    '	機能説明:
    '	備考	:
    ' *********************************************************************************
    Private Sub ButtonLoad_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonLoad.Click
        Dim Ret As Integer
        Dim dtOP As DataTable
        Dim dtMem As DataTable

        '設定値を呼び込む
        Ret = SettingInfo.LoadConfigSettings()
        ' Only Normal applies the file. ErrFileRead and ErrSysCode each show a message, and any
        ' other return code does nothing.
        If RetCode.Normal = Ret Then

            ' Each system's assignments follow its grid row order. The values change only
            ' Results.MemoryConfig in memory; the device is untouched until ButtonWrite sends
            ' them.
            If SysCode = 5 Then
                Me.Results.MemoryConfig = LogTools.SetConfig(Me.Results.MemoryConfig, LogTools.ConfigType_4XG.ShiftPose, SettingInfo.Setting_ShiftPose)
                Me.Results.MemoryConfig = LogTools.SetConfig(Me.Results.MemoryConfig, LogTools.ConfigType_4XG.ShiftDirect, SettingInfo.Setting_ShiftDirect)
                Me.Results.MemoryConfig = LogTools.SetConfig(Me.Results.MemoryConfig, LogTools.ConfigType_4XG.ThrottleReady, SettingInfo.Setting_TReady)
                Me.Results.MemoryConfig = LogTools.SetConfig(Me.Results.MemoryConfig, LogTools.ConfigType_4XG.BackingThrottle, SettingInfo.Setting_BackingT)
                Me.Results.MemoryConfig = LogTools.SetConfig(Me.Results.MemoryConfig, LogTools.ConfigType_4XG.OngoingThrottle, SettingInfo.Setting_OngoingT)
                Me.Results.MemoryConfig = LogTools.SetConfig(Me.Results.MemoryConfig, LogTools.ConfigType_4XG.ThrottleDirect, SettingInfo.Setting_TDirect)
                Me.Results.MemoryConfig = LogTools.SetConfig(Me.Results.MemoryConfig, LogTools.ConfigType_4XG.Engine34, SettingInfo.Setting_Engine34)
                Me.Results.MemoryConfig = LogTools.SetConfig(Me.Results.MemoryConfig, LogTools.ConfigType_4XG.BackingStroke, SettingInfo.Setting_BackingS)
                Me.Results.MemoryConfig = LogTools.SetConfig(Me.Results.MemoryConfig, LogTools.ConfigType_4XG.BackingShift, SettingInfo.Setting_BackingSS)
                Me.Results.MemoryConfig = LogTools.SetConfig(Me.Results.MemoryConfig, LogTools.ConfigType_4XG.OngoingShift, SettingInfo.Setting_OngoingSS)
                Me.Results.MemoryConfig = LogTools.SetConfig(Me.Results.MemoryConfig, LogTools.ConfigType_4XG.OngoingThrottleStroke, SettingInfo.Setting_OngoingTS)

            ElseIf SysCode = 6 Then
                ' Code 6 is the only code that uses Setting_IVS, matching its C_IVS first row.
                Me.Results.MemoryConfig = LogTools.SetConfig_5XG(Me.Results.MemoryConfig, LogTools.ConfigType_5XG.Ivs, SettingInfo.Setting_IVS)
                Me.Results.MemoryConfig = LogTools.SetConfig_5XG(Me.Results.MemoryConfig, LogTools.ConfigType_5XG.NeutralSignal, SettingInfo.Setting_NeutralSignal)
                Me.Results.MemoryConfig = LogTools.SetConfig_5XG(Me.Results.MemoryConfig, LogTools.ConfigType_5XG.ShiftFeedback, SettingInfo.Setting_ShiftFeedback)
                Me.Results.MemoryConfig = LogTools.SetConfig_5XG(Me.Results.MemoryConfig, LogTools.ConfigType_5XG.ShiftPose, SettingInfo.Setting_ShiftPose)
                Me.Results.MemoryConfig = LogTools.SetConfig_5XG(Me.Results.MemoryConfig, LogTools.ConfigType_5XG.ThrottleReady, SettingInfo.Setting_TReady)
                Me.Results.MemoryConfig = LogTools.SetConfig_5XG(Me.Results.MemoryConfig, LogTools.ConfigType_5XG.BackingThrottle, SettingInfo.Setting_BackingT)
                Me.Results.MemoryConfig = LogTools.SetConfig_5XG(Me.Results.MemoryConfig, LogTools.ConfigType_5XG.OngoingThrottle, SettingInfo.Setting_OngoingT)
                Me.Results.MemoryConfig = LogTools.SetConfig_5XG(Me.Results.MemoryConfig, LogTools.ConfigType_5XG.Engine34, SettingInfo.Setting_Engine34)
                Me.Results.MemoryConfig = LogTools.SetConfig_5XG(Me.Results.MemoryConfig, LogTools.ConfigType_5XG.BackingStroke, SettingInfo.Setting_BackingS)
                Me.Results.MemoryConfig = LogTools.SetConfig_5XG(Me.Results.MemoryConfig, LogTools.ConfigType_5XG.OngoingVoltOut, SettingInfo.Setting_OngoingVoltOut)
                Me.Results.MemoryConfig = LogTools.SetConfig_5XG(Me.Results.MemoryConfig, LogTools.ConfigType_5XG.OngoingPwmOut, SettingInfo.Setting_OngoingPwmOut)
                Me.Results.MemoryConfig = LogTools.SetConfig_5XG(Me.Results.MemoryConfig, LogTools.ConfigType_5XG.OngoingAmpOut, SettingInfo.Setting_OngoingAmpOut)

            ElseIf SysCode = 7 Then
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.ShiftPose, SettingInfo.Setting_ShiftPose)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.ShiftDirect, SettingInfo.Setting_ShiftDirect)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.ThrottleReady, SettingInfo.Setting_TReady)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.BackingThrottle, SettingInfo.Setting_BackingT)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.OngoingThrottle, SettingInfo.Setting_OngoingT)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.Engine34, SettingInfo.Setting_Engine34)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.BackingStroke, SettingInfo.Setting_BackingS)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.BackingShift, SettingInfo.Setting_BackingSS)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.OngoingShift, SettingInfo.Setting_OngoingSS)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.OngoingVoltOut, SettingInfo.Setting_OngoingVoltOut)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.OngoingPwmOut, SettingInfo.Setting_OngoingPwmOut)
                Me.Results.MemoryConfig = LogTools.SetConfig_6XG(Me.Results.MemoryConfig, LogTools.ConfigType_6XG.OngoingAmpOut, SettingInfo.Setting_OngoingAmpOut)

            ElseIf SysCode = 8 Then
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.NeutralSignal, SettingInfo.Setting_NeutralSignal)
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.ShiftFeedback, SettingInfo.Setting_ShiftFeedback)
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.ShiftPose, SettingInfo.Setting_ShiftPose)
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.ThrottleReady, SettingInfo.Setting_TReady)
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.BackingThrottle, SettingInfo.Setting_BackingT)
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.OngoingThrottle, SettingInfo.Setting_OngoingT)
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.ThrottleDirect, SettingInfo.Setting_TDirect)
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.Engine34, SettingInfo.Setting_Engine34)
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.BackingStroke, SettingInfo.Setting_BackingS)
                Me.Results.MemoryConfig = LogTools.SetConfig_7XG(Me.Results.MemoryConfig, LogTools.ConfigType_7XG.OngoingThrottleStroke, SettingInfo.Setting_OngoingTS)
            End If

            '現在設定値格納
            dtOP = LogTools.AnalizeConfig(Me.Results.OperateConfig)
            ' Refreshes the grid the same way as after a read. Column 2 now shows the loaded
            ' values, while column 1 still shows the operating values last read from the device.
            dtMem = LogTools.AnalizeConfig(Me.Results.MemoryConfig)

            For i = 0 To ViewSetting.Rows.Count - 1
                If dtOP.Rows.Count > i Then
                    ViewSetting.Rows(i).Cells(1).Value = dtOP.Rows(i).Item("value")
                End If
                If dtMem.Rows.Count > i Then
                    ViewSetting.Rows(i).Cells(2).Value = dtMem.Rows(i).Item("value")
                End If
            Next

            ' Gold on the panel and on ButtonWrite marks loaded values that have not been written.
            ' DevInf_Completed resets both after the next read.
            Me.PanelSetting.BackColor = System.Drawing.Color.Gold
            ButtonWrite.Enabled = True
            ButtonWrite.BackColor = System.Drawing.Color.Gold

        ElseIf RetCode.ErrFileRead = Ret Then
            ' LoadConfigSettings reported a read error; Results is left unchanged.
            Using MessageForm As New DialogMessage
                MessageForm.Text = My.Resources.LogMessages.T_Error
                MessageForm.TextBox1.Text = My.Resources.LogMessages.T_FileReadError
                MessageForm.Yes_Button.Visible = True
                MessageForm.No_Button.Visible = False

                MessageForm.Yes_Button.Text = My.Resources.LogMessages.T_OK
                MessageForm.ShowDialog()
            End Using

        ElseIf RetCode.ErrSysCode = Ret Then
            ' LoadConfigSettings reported a system code error; Results is left unchanged.
            Using MessageForm As New DialogMessage
                MessageForm.Text = My.Resources.LogMessages.T_Error
                MessageForm.TextBox1.Text = My.Resources.LogMessages.T_SystemCodeError
                MessageForm.Yes_Button.Visible = True
                MessageForm.No_Button.Visible = False

                MessageForm.Yes_Button.Text = My.Resources.LogMessages.T_OK
                MessageForm.ShowDialog()
            End Using
        End If

    End Sub

    ' *********************************************************************************
    '	機能	: セーブボタン処理
    '	返り値	: なし
    '	機能説明:
    '	備考	:
    ' *********************************************************************************
    Private Sub ButtonSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonSave.Click
        ' Saves whatever Results.MemoryConfig holds now. After ButtonLoad, or after an edit whose
        ' write did not start, this can differ from the device.
        Dim dt As DataTable
        Dim Ret As Integer

        'データ取得
        dt = LogTools.AnalizeConfig(Me.Results.MemoryConfig)

        'データ保存
        If SysCode = 5 Then
            ' Each value comes from the second column, ItemArray(1), of the matching row of the
            ' decoded table. Code 5 needs at least 11 rows, read in the same order as its grid
            ' labels.
            SettingInfo.Setting_ShiftPose = dt.Rows(0).ItemArray(1)
            SettingInfo.Setting_ShiftDirect = dt.Rows(1).ItemArray(1)
            SettingInfo.Setting_TReady = dt.Rows(2).ItemArray(1)
            SettingInfo.Setting_BackingT = dt.Rows(3).ItemArray(1)
            SettingInfo.Setting_OngoingT = dt.Rows(4).ItemArray(1)
            SettingInfo.Setting_TDirect = dt.Rows(5).ItemArray(1)
            SettingInfo.Setting_Engine34 = dt.Rows(6).ItemArray(1)
            SettingInfo.Setting_BackingS = dt.Rows(7).ItemArray(1)
            SettingInfo.Setting_BackingSS = dt.Rows(8).ItemArray(1)
            SettingInfo.Setting_OngoingSS = dt.Rows(9).ItemArray(1)
            SettingInfo.Setting_OngoingTS = dt.Rows(10).ItemArray(1)

        ElseIf SysCode = 6 Then
            ' Code 6 reads rows 0 to 11 in the order of its 12 grid labels.
            SettingInfo.Setting_IVS = dt.Rows(0).ItemArray(1)
            SettingInfo.Setting_NeutralSignal = dt.Rows(1).ItemArray(1)
            SettingInfo.Setting_ShiftFeedback = dt.Rows(2).ItemArray(1)
            SettingInfo.Setting_ShiftPose = dt.Rows(3).ItemArray(1)
            SettingInfo.Setting_TReady = dt.Rows(4).ItemArray(1)
            SettingInfo.Setting_BackingT = dt.Rows(5).ItemArray(1)
            SettingInfo.Setting_OngoingT = dt.Rows(6).ItemArray(1)
            SettingInfo.Setting_Engine34 = dt.Rows(7).ItemArray(1)
            SettingInfo.Setting_BackingS = dt.Rows(8).ItemArray(1)
            SettingInfo.Setting_OngoingVoltOut = dt.Rows(9).ItemArray(1)
            SettingInfo.Setting_OngoingPwmOut = dt.Rows(10).ItemArray(1)
            SettingInfo.Setting_OngoingAmpOut = dt.Rows(11).ItemArray(1)

        ElseIf SysCode = 7 Then
            ' Code 7 reads rows 0 to 11 in the order of its 12 grid labels.
            SettingInfo.Setting_ShiftPose = dt.Rows(0).ItemArray(1)
            SettingInfo.Setting_ShiftDirect = dt.Rows(1).ItemArray(1)
            SettingInfo.Setting_TReady = dt.Rows(2).ItemArray(1)
            SettingInfo.Setting_BackingT = dt.Rows(3).ItemArray(1)
            SettingInfo.Setting_OngoingT = dt.Rows(4).ItemArray(1)
            SettingInfo.Setting_Engine34 = dt.Rows(5).ItemArray(1)
            SettingInfo.Setting_BackingS = dt.Rows(6).ItemArray(1)
            SettingInfo.Setting_BackingSS = dt.Rows(7).ItemArray(1)
            SettingInfo.Setting_OngoingSS = dt.Rows(8).ItemArray(1)
            SettingInfo.Setting_OngoingVoltOut = dt.Rows(9).ItemArray(1)
            SettingInfo.Setting_OngoingPwmOut = dt.Rows(10).ItemArray(1)
            SettingInfo.Setting_OngoingAmpOut = dt.Rows(11).ItemArray(1)

        ElseIf SysCode = 8 Then
            ' Code 8 reads rows 0 to 9 in the order of its 10 grid labels.
            SettingInfo.Setting_NeutralSignal = dt.Rows(0).ItemArray(1)
            SettingInfo.Setting_ShiftFeedback = dt.Rows(1).ItemArray(1)
            SettingInfo.Setting_ShiftPose = dt.Rows(2).ItemArray(1)
            SettingInfo.Setting_TReady = dt.Rows(3).ItemArray(1)
            SettingInfo.Setting_BackingT = dt.Rows(4).ItemArray(1)
            SettingInfo.Setting_OngoingT = dt.Rows(5).ItemArray(1)
            SettingInfo.Setting_TDirect = dt.Rows(6).ItemArray(1)
            SettingInfo.Setting_Engine34 = dt.Rows(7).ItemArray(1)
            SettingInfo.Setting_BackingS = dt.Rows(8).ItemArray(1)
            SettingInfo.Setting_OngoingTS = dt.Rows(9).ItemArray(1)

        Else
            ' Other codes save nothing and show no message.
            Exit Sub
        End If

        'データ保存
        Ret = SettingInfo.SaveConfigSettings()

        ' Only ErrFileWrite is reported. Every other return code, success included, ends silently.
        If Ret = RetCode.ErrFileWrite Then
            'ファイル書き込み失敗
            Using MessageForm As New DialogMessage
                MessageForm.Text = My.Resources.LogMessages.T_Error
                MessageForm.TextBox1.Text = My.Resources.LogMessages.T_FileWriteError
                MessageForm.Yes_Button.Visible = True
                MessageForm.No_Button.Visible = False

                MessageForm.Yes_Button.Text = My.Resources.LogMessages.T_OK
                MessageForm.ShowDialog()
            End Using
            Exit Sub

        Else
            Exit Sub

        End If

    End Sub

    ' *********************************************************************************
    '	機能	: ライトボタン処理
    '	返り値	: なし
    '	機能説明:
    '	備考	:
    ' *********************************************************************************
    Private Sub ButtonWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWrite.Click

        ' Confirms with UpdateCheck; only Yes sends. This is the write that ButtonLoad enables,
        ' and it sends whatever Results.MemoryConfig currently holds.
        Using UpdateMessage As New DialogMessage
            UpdateMessage.Text = My.Application.Info.Title
            UpdateMessage.TextBox1.Text = My.Resources.LogMessages.UpdateCheck
            UpdateMessage.Yes_Button.Visible = True
            UpdateMessage.No_Button.Visible = True

            UpdateMessage.Yes_Button.Text = My.Resources.LogMessages.T_Yes
            UpdateMessage.No_Button.Text = My.Resources.LogMessages.T_No
            If UpdateMessage.ShowDialog = DialogResult.Yes Then
                '書き込み処理
            Else
                '処理終了
                Exit Sub
            End If
        End Using

        '画面遷移抑止
        RetryFlag = False
        WaitFlag = False

        '格納
        Me.Results.SettingFlag = True

        'プロセス設定
        Me.Results.ExecProcess = CollectControl.Process.Setting

        '書き込み開始
        DevInf.Records = Me.Results
        DevInf.ExecProcess = CollectControl.Process.Setting
        ExecFlag = DevInf.ExecStart(Me)

        ' If ExecStart fails, the staged values stay in Results and the gold highlight remains, so
        ' the user can try the write again.
        If ExecFlag = False Then
            '通信失敗

            Using MessageForm As New DialogMessage
                MessageForm.Text = My.Resources.LogMessages.T_Error
                MessageForm.TextBox1.Text = My.Resources.LogMessages.T_ComError
                MessageForm.Yes_Button.Visible = True
                MessageForm.No_Button.Visible = False

                MessageForm.Yes_Button.Text = My.Resources.LogMessages.T_OK
                MessageForm.ShowDialog()
            End Using

        Else
            '通信成功

            FormExec = New DialogExec
            AddHandler FormExec.FormClosed, New System.Windows.Forms.FormClosedEventHandler(AddressOf FormExec_FormClosed)

            FormExec.StartPosition = FormStartPosition.Manual
            Dim newLocation As New Point(CInt((Me.Width / 2) - (FormExec.Width / 2) + Me.Location.X), CInt((Me.Height / 2) - (FormExec.Height / 2) + Me.Location.Y))
            FormExec.Location = newLocation

            FormExec.Show(Me)

            'Timerスタート
            TimerWait.Enabled = True

            '各種ボタンディセーブル
            Call ButtonEnable(False)

        End If

    End Sub

    ' *********************************************************************************
    '	機能	: ボタンディセーブル処理
    '	返り値	: なし
    '	機能説明:
    '	備考	:
    ' *********************************************************************************
    Private Sub ButtonEnable(bFlag As Boolean)
        ' These three buttons follow bFlag in both directions.
        ButtonSerial.Enabled = bFlag
        ButtonInit.Enabled = bFlag
        ButtonSystemSelect.Enabled = bFlag
        ' Disabling turns off the panel and the remaining buttons unconditionally.
        If bFlag = False Then
            PanelSetting.Enabled = bFlag
            ButtonLoad.Enabled = bFlag
            ButtonSave.Enabled = bFlag
            ButtonWrite.Enabled = bFlag
            ButtonUserInit.Enabled = bFlag
        Else
            ' Enabling the rest needs a nonzero SysCode. With SysCode 0 they keep the state the
            ' last disable left them in, so the grid and the Load, Save, Write and UserInit
            ' buttons stay off until a system is known. ButtonInspec is only ever enabled here and
            ' is never disabled by this method.
            If SysCode <> 0 Then
                PanelSetting.Enabled = bFlag
                ButtonLoad.Enabled = bFlag
                ButtonSave.Enabled = bFlag
                ButtonWrite.Enabled = bFlag
                ButtonUserInit.Enabled = bFlag
                ButtonInspec.Enabled = True
            End If
        End If

    End Sub

    ' *********************************************************************************
    '	機能	: 言語選択処理
    '	返り値	: なし
    '	機能説明:
    '	備考	:
    ' *********************************************************************************
    Private Sub ComboLanguage_SelectionChangeCommitted(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboLanguage.SelectionChangeCommitted
        ' Indexes mirror the mapping in FormSetting_Load. Any other index leaves AppInfo.Language
        ' unchanged, but the culture is still reapplied and the form still closes.
        Select Case ComboLanguage.SelectedIndex
            Case 0
                AppInfo.Language = "ja-JP"
            Case 1
                AppInfo.Language = "en-US"
            Case 2
                AppInfo.Language = "zh-CN"
            Case Else
        End Select

        '言語設定
        My.Application.ChangeUICulture(AppInfo.Language)

        ' 画面再読み込み
        Me.DialogResult = DialogResult.Retry
        ' Returns Retry, which differs from the OK that ButtonClose returns.
        Me.Close()

    End Sub


    ''' <summary>
    ''' Sends Process.UserInit after a UserInitCheck confirmation, using the same start,
    ''' progress-dialog and timer steps as ButtonInit_Click.
    ''' </summary>
    Private Sub ButtonUserInit_Click(sender As Object, e As EventArgs) Handles ButtonUserInit.Click

        Using DeleteMessage As New DialogMessage
            DeleteMessage.Text = My.Application.Info.Title
            DeleteMessage.TextBox1.Text = My.Resources.LogMessages.UserInitCheck
            DeleteMessage.Yes_Button.Visible = True
            DeleteMessage.No_Button.Visible = True

            DeleteMessage.Yes_Button.Text = My.Resources.LogMessages.T_Yes
            DeleteMessage.No_Button.Text = My.Resources.LogMessages.T_No
            If DeleteMessage.ShowDialog = DialogResult.Yes Then
                '初期化処理
            Else
                '処理終了
                Exit Sub
            End If
        End Using

        '画面遷移抑止
        RetryFlag = False
        WaitFlag = False

        '設定値格納
        Me.Results.SettingFlag = True

        '実行プロセス
        Me.Results.ExecProcess = CollectControl.Process.UserInit
        '設定値変更通信開始
        DevInf.Records = Me.Results
        DevInf.ExecProcess = CollectControl.Process.UserInit
        ' The same record is handed over as for a write, with ExecProcess set to UserInit.
        ExecFlag = DevInf.ExecStart(Me)

        If ExecFlag = False Then
            '通信失敗

            Using MessageForm As New DialogMessage
                MessageForm.Text = My.Resources.LogMessages.T_Error
                MessageForm.TextBox1.Text = My.Resources.LogMessages.T_ComError
                MessageForm.Yes_Button.Visible = True
                MessageForm.No_Button.Visible = False

                MessageForm.Yes_Button.Text = My.Resources.LogMessages.T_OK
                MessageForm.ShowDialog()
            End Using

        Else
            '通信成功

            FormExec = New DialogExec
            AddHandler FormExec.FormClosed, New System.Windows.Forms.FormClosedEventHandler(AddressOf FormExec_FormClosed)
            FormExec.StartPosition = FormStartPosition.Manual
            Dim newLocation As New Point(CInt((Me.Width / 2) - (FormExec.Width / 2) + Me.Location.X), CInt((Me.Height / 2) - (FormExec.Height / 2) + Me.Location.Y))
            FormExec.Location = newLocation
            FormExec.Show(Me)

            'Timerスタート
            TimerWait.Enabled = True

            ' Buttons stay off until the read after the dialog closes, or until DevInf_Failed
            ' restores them.
            Call ButtonEnable(False)
        End If


    End Sub

    ''' <summary>
    ''' Lets the user pick a system at any time, through the same routine that an unknown system
    ''' code opens automatically.
    ''' </summary>
    Private Sub ButtonSelectSystem_Click(sender As Object, e As EventArgs) Handles ButtonSystemSelect.Click

        SelectSystem()

    End Sub

#Region "DevInf_SelSys"
    ''' <summary>
    ''' Reached when DevInf_Completed asks DevInf to raise SelSys after a read that found no known
    ''' system code.
    ''' </summary>
    Private Sub DevInf_SelSys(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DevInf.SelSys
        SelectSystem()
    End Sub

    ''' <summary>
    ''' Opens DialogSelectSystem and then sends Process.SetSystem with the usual progress dialog.
    ''' The button for the current system is disabled so it cannot be chosen again; for codes other
    ''' than 7 and 8 both buttons are on.
    ''' </summary>
    Private Sub SelectSystem()

        '強制選択画面の場合
        Using SelectSystemForm As New DialogSelectSystem

            'システムにより選択項目を制御
            If SysCode = 7 Then
                'KE6XG
                SelectSystemForm.ButtonKE6XG.Enabled = False

            ElseIf SysCode = 8 Then
                'KE7XG
                SelectSystemForm.ButtonKE7XG.Enabled = False
            Else

                'Default(3XG,UnKnown)
                SelectSystemForm.ButtonKE6XG.Enabled = True
                SelectSystemForm.ButtonKE7XG.Enabled = True
            End If


            ' Only Cancel stops here; any other dialog result goes on to the write.
            If SelectSystemForm.ShowDialog() = DialogResult.Cancel Then
                Exit Sub
            End If
        End Using

        '画面遷移抑止
        RetryFlag = False
        ' After SetSystem completes, DevInf_Completed clears the grid rows and InitializeFlag. The
        ' read started when the progress dialog closes then builds the rows for the system now
        ' reported.
        WaitFlag = False

        '設定値格納
        Me.Results.SettingFlag = True

        '実行プロセス
        Me.Results.ExecProcess = CollectControl.Process.SetSystem
        '設定値変更通信開始
        DevInf.Records = Me.Results
        DevInf.ExecProcess = CollectControl.Process.SetSystem
        ' The same start, progress-dialog and timer pattern as the other operations follows.
        ExecFlag = DevInf.ExecStart(Me)

        If ExecFlag = False Then
            '通信失敗

            Using MessageForm As New DialogMessage
                MessageForm.Text = My.Resources.LogMessages.T_Error
                MessageForm.TextBox1.Text = My.Resources.LogMessages.T_ComError
                MessageForm.Yes_Button.Visible = True
                MessageForm.No_Button.Visible = False

                MessageForm.Yes_Button.Text = My.Resources.LogMessages.T_OK
                MessageForm.ShowDialog()
            End Using

        Else
            '通信成功

            FormExec = New DialogExec
            AddHandler FormExec.FormClosed, New System.Windows.Forms.FormClosedEventHandler(AddressOf FormExec_FormClosed)
            FormExec.StartPosition = FormStartPosition.Manual
            Dim newLocation As New Point(CInt((Me.Width / 2) - (FormExec.Width / 2) + Me.Location.X), CInt((Me.Height / 2) - (FormExec.Height / 2) + Me.Location.Y))
            FormExec.Location = newLocation
            FormExec.Show(Me)

            'Timerスタート
            TimerWait.Enabled = True

            Call ButtonEnable(False)
        End If

    End Sub


#End Region

#End Region


End Class
