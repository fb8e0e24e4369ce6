''' <summary>
''' User code / serial code input. The code is checked as FormSetting checks SerialCode.txt and
''' written to the unit with Process.Serial.
''' </summary>
Public Class DialogSerialCode
    ''' <summary>
    ''' DevInf runs the write session against the unit, and its Completed and Failed events are
    ''' handled below; WithEvents is what binds those Handles clauses to this instance.
    ''' </summary>
    Private WithEvents DevInf As New CollectControl
    ''' <summary>
    ''' The same InfoRecord is reused on every press: it carries the typed code in and brings
    ''' SettingResults back for DevInf_Completed.
    ''' </summary>
    Private Results As New InfoRecord
    ''' <summary>
    ''' The progress dialog is kept in a field so the two session event handlers can finish it or
    ''' close it.
    ''' </summary>
    Private FormExec As DialogExec

    Private Sub DialogSerialCode_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LabelSerial.Text = My.Resources.LogMessages.T_Serial
        ButtonWrite.Text = My.Resources.LogMessages.T_WriteSerial
        ButtonClose.Text = My.Resources.LogMessages.T_ButtonClose
    End Sub

    Private Sub ButtonWrite_Click(sender As Object, e As EventArgs) Handles ButtonWrite.Click
        ' 1 to 16 printable ASCII characters, 0x20 to 0x7E.
        Dim Code As String = TextSerial.Text
        ' For example, "AB-042" passes, while an empty box, 17 characters, a tab (0x09) or "é"
        ' (0xE9) ends in the input error without contacting the unit.
        If Code.Length = 0 Or Code.Length > 16 Or Code.Any(Function(c) AscW(c) < &H20 Or AscW(c) > &H7E) Then
            ShowMessage(My.Resources.LogMessages.T_InputError)
            Exit Sub
        End If

        ' The record and DevInf are both given the Serial process before ExecStart reads them.
        Results.SettingFlag = True
        Results.SerialCode = Code
        Results.ExecProcess = CollectControl.Process.Serial
        DevInf.Records = Results
        DevInf.ExecProcess = CollectControl.Process.Serial
        If DevInf.ExecStart(Me) = False Then
            ShowMessage(My.Resources.LogMessages.T_ComError)
            Exit Sub
        End If
        ' The progress dialog opens only once the session has started, and this press waits here
        ' until Complete or Close ends it.
        FormExec = New DialogExec
        FormExec.StartPosition = FormStartPosition.CenterParent
        FormExec.ShowDialog(Me)
    End Sub

    Private Sub ShowMessage(ByVal Message As String)
        Using MessageForm As New DialogMessage
            MessageForm.Text = My.Resources.LogMessages.T_Error
            MessageForm.TextBox1.Text = Message
            MessageForm.Yes_Button.Visible = True
            MessageForm.No_Button.Visible = False
            MessageForm.Yes_Button.Text = My.Resources.LogMessages.T_OK
            MessageForm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' The second argument passed with the setting result is always 0 on this path.
    ''' </summary>
    Private Sub DevInf_Completed(ByVal eventSender As Object, ByVal eventArgs As CollectControl.CompletedEventArgs) Handles DevInf.Completed
        FormExec.Complete(Results.SettingResults, 0)
    End Sub

    ''' <summary>
    ''' After the error box, closing the progress dialog returns control from the ShowDialog in
    ''' ButtonWrite_Click.
    ''' </summary>
    Private Sub DevInf_Failed(ByVal eventSender As Object, ByVal eventArgs As CollectControl.FailedEventArgs) Handles DevInf.Failed
        MessageBox.Show(eventArgs.Message, "Error", MessageBoxButtons.OK)
        FormExec.Close()
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub
End Class
