''' <summary>
''' Runs one CollectControl operation while showing its progress, and reports how it ended through
''' DialogResult and Results. Load hands the requested process, channel, information value and
''' records to DevLog and starts it. Then the Completed, Failed and Progress events drive the bar
''' and the outcome. ExecFlag tracks whether a run is active, and WaitFlag whether TimerWait has
''' ticked. Completed closes the dialog only after the tick, and the tick closes it only after
''' completion, so whichever comes second closes it.
''' </summary>
Public Class DialogProgress
    Public Property ExecProcess As CollectControl.Process
    Public Property ExecCH As Integer
    Public Property ExecInformation As Integer
    Public Property Results As ICommand

    Private WithEvents DevLog As New CollectControl

    ''' <summary>
    ''' True only after a successful ExecStart, until Completed or Failed clears it.
    ''' </summary>
    Private ExecFlag As Boolean
    Private WaitFlag As Boolean

    Private Sub DialogProgress_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        WaitFlag = False
        DevLog.Records = Results
        DevLog.ExecProcess = ExecProcess
        DevLog.ExecCH = ExecCH
        DevLog.ExecInformation = ExecInformation
        ExecFlag = DevLog.ExecStart(Me)

        If Not ExecFlag Then
            LabelInfo.Text = "Can't Open Comm Port"
        Else
            TimerWait.Enabled = True
        End If

    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCancel.Click
        ' With no active run the dialog closes at once; during a run only ExecStop is called here.
        If ExecFlag = False Then
            DialogResult = DialogResult.Cancel
            Close()
        End If
        DevLog.ExecStop()
    End Sub

    Private Sub DevLog_Completed(ByVal sender As Object, ByVal e As CollectControl.CompletedEventArgs) Handles DevLog.Completed
        LogEntry(Level.INF, String.Format("Complete({0})", e.Code.ToString), "DialogProgress.DevLog_Completed")
        Select Case e.Code
            Case CollectControl.Process.Returned, CollectControl.Process.Log,
                 CollectControl.Process.LogAll
                Results.ExecProcess = e.Code
                DialogResult = DialogResult.OK
            Case CollectControl.Process.Clear
                ' Clear hands the caller a new FailRecords instead of the records passed in.
                Results = New FailRecords
                DialogResult = DialogResult.OK
            Case CollectControl.Process.Information
                DialogResult = DialogResult.OK
            Case CollectControl.Process.Cancel
                DialogResult = DialogResult.Cancel
        End Select
        ExecFlag = False
        If WaitFlag Then
            Close()
        End If
    End Sub

    Private Sub DevLog_Failed(ByVal sender As Object, ByVal e As CollectControl.FailedEventArgs) Handles DevLog.Failed
        TimerWait.Enabled = False
        WaitFlag = True
        MessageBox.Show(e.Message, "Error", MessageBoxButtons.OK)
        ExecFlag = False
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub DevLog_Progress(ByVal sender As Object, ByVal e As CollectControl.ProgressEventArgs) Handles DevLog.Progress
        ' A Progress of 0 announces the total (Total 250 sets Maximum to 250); later events set
        ' the bar to that count.
        If e.Progress = 0 Then
            ProgressCollect.Maximum = e.Total
        Else
            ProgressCollect.Value = e.Progress
        End If
    End Sub

    Private Sub TimerWait_Tick(sender As Object, e As EventArgs) Handles TimerWait.Tick
        TimerWait.Enabled = False
        WaitFlag = True
        If Not ExecFlag Then
            Close()
        End If
    End Sub
End Class
