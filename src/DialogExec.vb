''' <summary>
''' Shows a waiting message until Complete is called, then swaps it for a result message and reveals
''' the close button, which starts hidden on load. A Type of 0 picks one of two resource messages;
''' any other Type enlarges the label font and shows a blue success or red failure text. A Result of
''' 0 counts as success; any other value counts as failure.
''' </summary>
Public Class DialogExec
    Private Sub DialogExec_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LabelComplete.Visible = False
        ButtonClose.Visible = False
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    Public Sub Complete(ByVal Result As Integer, ByVal Type As Integer)
        If Type = 0 Then
            If Result = 0 Then
                LabelComplete.Text = My.Resources.LogMessages.SettingOK
            Else
                LabelComplete.Text = My.Resources.LogMessages.SettingNG
            End If
        Else
            LabelComplete.Font = New Font("MS UI Gothic", 18, FontStyle.Regular)
            If Result = 0 Then
                LabelComplete.ForeColor = Color.Blue
                LabelComplete.Text = "書き込みが終了しました。"
            Else
                LabelComplete.ForeColor = Color.Red
                LabelComplete.Text = "書き込みに失敗しました！"
            End If
        End If
        LabelWait.Visible = False
        LabelComplete.Visible = True
        ButtonClose.Visible = True
        ' Focus goes to the close button so that the user can dismiss the dialog straight away.
        ButtonClose.Focus()
    End Sub
End Class
