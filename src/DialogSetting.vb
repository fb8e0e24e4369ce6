''' <summary>
''' Shows a current value next to a list of choices and returns the chosen one. The caller sets
''' ConfigTitle, both lists and MemoryVal before showing the dialog. Load binds each list to a combo
''' box by its integer key and locks the current-value box. The button is enabled only when the
''' chosen key differs from the current one. After a yes/no confirmation, the chosen key goes into
''' SettingVal and the dialog closes with OK.
''' </summary>
Public Class DialogSetting
    Property ConfigTitle As String
    Property MemorytList As List(Of KeyValuePair(Of Integer, String))
    Property SettingList As List(Of KeyValuePair(Of Integer, String))
    Property MemoryVal As Integer
    Property SettingVal As Integer

    Dim InitializeFlag As Boolean

    Private Sub DialogSetting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The flag stays False while binding, so selection-change events raised by setting
        ' DataSource skip the button check until both boxes are bound.
        Me.InitializeFlag = False

        LabelTitle.Text = Me.ConfigTitle

        Me.ComboMemory.DataSource = Me.MemorytList
        Me.ComboMemory.DisplayMember = "Value"
        Me.ComboMemory.ValueMember = "Key"
        Me.ComboMemory.SelectedValue = Me.MemoryVal
        Me.ComboMemory.Enabled = False

        Me.ComboSetting.DataSource = Me.SettingList
        Me.ComboSetting.DisplayMember = "Value"
        Me.ComboSetting.ValueMember = "Key"
        ' If MemoryVal is 1 and the first setting's key is also 1, the button starts disabled.
        Me.ButtonSetting.Enabled = Not (ComboMemory.SelectedValue = ComboSetting.SelectedValue)
        Me.InitializeFlag = True
    End Sub

    Private Sub ButtonSetting_Click(sender As Object, e As EventArgs) Handles ButtonSetting.Click
        Using frm As New DialogMessage
            frm.Text = My.Application.Info.Title
            frm.TextBox1.Text = My.Resources.LogMessages.UpdateCheck

            frm.Yes_Button.Visible = True
            frm.No_Button.Visible = True
            frm.Yes_Button.Text = My.Resources.LogMessages.T_Yes
            frm.No_Button.Text = My.Resources.LogMessages.T_No

            ' Any answer but Yes leaves this dialog open with SettingVal unchanged. Exit Sub still
            ' disposes the message form through Using.
            If frm.ShowDialog() <> DialogResult.Yes Then Exit Sub
        End Using

        Me.SettingVal = CInt(ComboSetting.SelectedValue)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ComboSetting_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboSetting.SelectedIndexChanged
        If Me.InitializeFlag = True Then
            Me.ButtonSetting.Enabled = Not (ComboMemory.SelectedValue = ComboSetting.SelectedValue)
        End If
    End Sub
End Class
