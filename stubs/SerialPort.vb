''' <summary>
''' Stand-in for the DataReceived event of System.IO.Ports.SerialPort, which Mono 6.8 declares but
''' never raises. CollectControl's unqualified SerialPort resolves to this class of the project's
''' namespace: the same port, whose Open also starts a thread that raises DataReceived every few
''' milliseconds while bytes wait to be read, as long as the port is open.
''' </summary>
Public Class SerialPort
    Inherits System.IO.Ports.SerialPort

    Public Shadows Event DataReceived As System.IO.Ports.SerialDataReceivedEventHandler

    Public Shadows Sub Open()
        MyBase.Open()
        Dim watch As New Threading.Thread(AddressOf WatchBytes) With {.IsBackground = True}
        watch.Start()
    End Sub

    Private Sub WatchBytes()
        Try
            While IsOpen
                If BytesToRead > 0 Then RaiseEvent DataReceived(Me, Nothing)
                Threading.Thread.Sleep(5)
            End While
        Catch ex As Exception
            ' The port was closed between the look at IsOpen and the read of BytesToRead.
        End Try
    End Sub
End Class
