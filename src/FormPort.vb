''' <summary>
''' Serial port selection. The list offers the ports that the system reports; a name that it lacks
''' can be typed in.
''' </summary>
Public Class FormPort
    Public Property PortName As String
    ''' <summary>
    ''' True when the stored port failed its check before an operation.
    ''' </summary>
    Public Property StartFlag As Boolean

    Private Sub FormPort_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboPort.Items.AddRange(System.IO.Ports.SerialPort.GetPortNames())
        ComboPort.Text = PortName
        LabelMessage.Text = My.Resources.LogMessages.T_PortSelect
        LabelMessage.Visible = StartFlag
        ButtonCancel.Text = My.Resources.LogMessages.T_Cancel
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        PortName = ComboPort.Text
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
