''' <summary>
''' System selection. A system button sets SelSysCode, the code that Process.SetSystem sends.
''' </summary>
Public Class DialogSelectSystem
    Private Sub DialogSelectSystem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LabelSelect.Text = My.Resources.LogMessages.T_SelectSystem
        ButtonKE6XG.Text = My.Resources.LogMessages.T_Ke6xg
        ButtonKE7XG.Text = My.Resources.LogMessages.T_Ke7xg
        ButtonCancel.Text = My.Resources.LogMessages.T_Cancel
    End Sub

    Private Sub ButtonSystem_Click(sender As Object, e As EventArgs) Handles ButtonKE6XG.Click, ButtonKE7XG.Click
        SelSysCode = If(sender Is ButtonKE6XG, 7, 8)
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
