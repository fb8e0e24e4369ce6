''' <summary>
''' Closes with OK only when the entered text matches the fixed string exactly, case included;
''' otherwise it closes with Cancel.
''' </summary>
Public Class DialogPassword
    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        If TextPass.Text = "SP_SETTING" Then
            DialogResult = DialogResult.OK
        Else
            DialogResult = DialogResult.Cancel
        End If
        Me.Close()
    End Sub
End Class
