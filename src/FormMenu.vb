Public Class FormMenu

    Private SerialCode As String
    Public bRedrawFlag As Boolean

    Private Sub FormMenu_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' アプリケーション情報取得
        Me.Text = My.Application.Info.Title & " " &
            "Ver." & My.Application.Info.Version.ToString()
        'Copyright
        LabelCopy.Text = My.Application.Info.Copyright

        'アプリケーション環境設定を読込む
        AppInfo.LoadSettings()

        'プロセス機能制限
        If (AppInfo.ProcessingFlag And &H1) = &H1 Then      'Bit0:業務ログ機能の無効
            ButtonLog.Visible = False
        End If
        If (AppInfo.ProcessingFlag And &H2) = &H2 Then      'Bit1:スイッチ設定の無効
            ButtonDIP.Visible = False
        End If
        ' Bit 2 is the only flag here that shows a button; when it is clear, ButtonSerial's
        ' visibility is left unchanged.
        If (AppInfo.ProcessingFlag And &H4) = &H4 Then      'Bit2:シリアルコードの有効
            ButtonSerial.Visible = True
        End If

        ' 言語設定ボタン
        My.Application.ChangeUICulture(AppInfo.Language)

        ' Dip再描写
        bRedrawFlag = False

    End Sub

    ''' <summary>
    ''' Click時に発生するイベントハンドラ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonExec_Click(sender As Object, e As EventArgs) Handles ButtonLog.Click, ButtonDIP.Click, ButtonSerial.Click
        'パスワード省略で入場する場合があるため
        If (AppInfo.ProcessingFlag And &H80) = &H0 Then         'Bit7:パスワード省略で入場可能
            ' Only the switch-setting button asks for a password while bit 7 is clear. Example:
            ' with ProcessingFlag = &H0, the first dipsw click shows the dialog, and OK turns the
            ' flag into &H80, so later clicks skip the dialog while that bit stays set.
            If CType(sender, Button).Tag = "dipsw" Then         'ディップスイッチから先に設定
                Using _DialogPassword As New DialogPassword
                    If _DialogPassword.ShowDialog() = DialogResult.OK Then
                        'パスワード省略で入場可能
                        AppInfo.ProcessingFlag = AppInfo.ProcessingFlag Or &H80        'Bit7:パスワード省略で入場可能
                    Else
                        Exit Sub
                    End If
                End Using
            End If
        End If

        'ポート番号の確認
        Dim bSetPort As Boolean = True
        ' CheckUSBPort is passed an empty string; when it returns False the user must pick a port,
        ' and cancelling that stops the click before any feature screen opens.
        If Not AppInfo.CheckUSBPort("") Then
            'ポートを選択
            Using _FormPort As New FormPort
                ' StartFlag is set to True only on this path; ButtonPort_Click leaves it at its
                ' default.
                _FormPort.StartFlag = True
                _FormPort.PortName = AppInfo.PortNumber
                If _FormPort.ShowDialog() = DialogResult.OK Then
                    AppInfo.PortNumber = _FormPort.PortName
                Else
                    bSetPort = False
                End If
            End Using
        End If
        If bSetPort = False Then Exit Sub

        '業務処理
        Select Case CType(sender, Button).Tag
            Case "log"      '業務処理
                Using _FormLog As New FormLog
                    _FormLog.ShowDialog()
                End Using
            Case "dipsw"    'ディップスイッチ設定
                Do
                    Using _FormSetting As New FormSetting
                        ' Retry disposes this FormSetting and opens a new one, with bRedrawFlag
                        ' True while the new one is shown; any other result clears the flag and
                        ' leaves the loop.
                        If (_FormSetting.ShowDialog() = DialogResult.Retry) Then
                            bRedrawFlag = True
                            Continue Do
                        End If
                        bRedrawFlag = False
                    End Using
                    Exit Do
                Loop
            Case "serial"    'ユーザーコード・シリアルコードの入力
                Using _DialogSerialCode As New DialogSerialCode
                    _DialogSerialCode.ShowDialog()
                End Using
        End Select

    End Sub

    ''' <summary>
    ''' Click時に発生するイベントハンドラ　COMポートの設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonPort_Click(sender As Object, e As EventArgs) Handles ButtonPort.Click
        ' Cancelling here keeps the previous port and nothing else follows, unlike the port prompt
        ' in ButtonExec_Click.
        Using _FormPort As New FormPort
            _FormPort.PortName = AppInfo.PortNumber
            If _FormPort.ShowDialog() = DialogResult.OK Then
                AppInfo.PortNumber = _FormPort.PortName
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The handler has no body, so clicking ButtonInfo has no effect.
    ''' </summary>
    Private Sub ButtonInfo_Click(sender As Object, e As EventArgs) Handles ButtonInfo.Click

    End Sub

    ''' <summary>
    ''' Click時に発生するイベントハンドラ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Close()
    End Sub

End Class
