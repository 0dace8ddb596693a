' Stand-in for SerialPort.DataReceived, compiled into the program only where the build's OS is not
' Windows: Mono never raises that event. Until the form closes, a background thread calls
' DataReceived whenever the open port has bytes to read, polling every few milliseconds so that
' each packet keeps its own time stamp.
Partial Class frmUI
    Private Sub StartDataReceivedPoll(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim objPoll As New System.Threading.Thread(
            Sub()
                Do Until g_blnDie
                    Try
                        ' The port may be closed by Find Ports between the two calls.
                        If SerialPortRT.IsOpen AndAlso SerialPortRT.BytesToRead > 0 Then DataReceived(SerialPortRT, Nothing)
                    Catch ex As Exception
                    End Try
                    System.Threading.Thread.Sleep(5)
                Loop
            End Sub)
        objPoll.IsBackground = True
        objPoll.Start()
    End Sub
End Class
