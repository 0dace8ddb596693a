''' <summary>
''' Runs the form against the meter script to check finding ports, connecting, and the reading
''' labels. Each test starts the meter with options; as the assertions show, -r 123456 gives
''' 123R456, -t 253 gives 25.3, -u gives no reading and -v 1.3 the version 1.3 packets.
''' </summary>
Public Class MeterTests
    Inherits FormTest

    <Fact>
    Public Sub FindPortsListsTheMeterAndKeepsTheSelection()
        StartMeter("")
        Dim objForm = ShowForm()

        objForm.btnPortNames.PerformClick()
        Assert.Contains(MeterPort, objForm.cbbCOMPortsRT.Items.Cast(Of String))
        objForm.cbbCOMPortsRT.Text = MeterPort
        ' A second Find Ports refills the list and must keep the chosen port.
        objForm.btnPortNames.PerformClick()
        Assert.Equal(MeterPort, objForm.cbbCOMPortsRT.Text)
    End Sub

    <Fact>
    Public Sub ConnectTellsThePortState()
        Const strDeadPort As String = "/dev/ttyUSB91"
        StartMeter("")
        ' A link to /dev/null gives a port name that exists but that the form reports as in use by
        ' other; the Finally removes it.
        Process.Start("ln", "-sf /dev/null " & strDeadPort).WaitForExit()
        Try
            Dim objForm = ShowForm()
            ' The FormTest constructor empties the saved port, so nothing is selected yet.
            objForm.btnConnect.PerformClick()
            Assert.Equal("Resistance/Temp. port not selected.", objForm.lblMessage.Text)

            objForm.btnPortNames.PerformClick()
            objForm.cbbCOMPortsRT.Text = strDeadPort
            objForm.btnConnect.PerformClick()
            Assert.Equal(strDeadPort & " in use by other.", objForm.lblMessage.Text)

            Connect(objForm)
        Finally
            File.Delete(strDeadPort)
        End Try
    End Sub

    <Fact>
    Public Sub ShowsTheReadingsOfPicVersion12()
        StartMeter("-r 123456 -l 0 -t 253")
        Dim objForm = ShowForm()
        Connect(objForm)

        WaitFor(Function() objForm.lblRvalue.Text = "123R456")
        Assert.Equal("25.3", objForm.lblTvalue.Text)
        ' Version 1.2 packets carry no test current, so that label stays UNKNOWN.
        Assert.Equal("UNKNOWN", objForm.lblGvalue.Text)
    End Sub

    <Fact>
    Public Sub ShowsTheCodedTestCurrentOfPicVersion13()
        StartMeter("-v 1.3")
        Dim objForm = ShowForm()
        objForm.cbbPICversion.Text = "1.3"
        Connect(objForm)

        ' Waiting for two values in turn shows the label follows changes in the coded current.
        WaitFor(Function() objForm.lblGvalue.Text = "2mA")
        WaitFor(Function() objForm.lblGvalue.Text = "200uA")
        Assert.Equal("25.3", objForm.lblTvalue.Text)
    End Sub

    <Fact>
    Public Sub NoReadingShowsUnknownForReadingLayerAndPrediction()
        StartMeter("-u")
        Dim objForm = ShowForm()
        Connect(objForm)

        ' Temperature arrives even without a reading, so this proves a packet was handled before
        ' the UNKNOWN labels are checked.
        WaitFor(Function() objForm.lblTvalue.Text = "25.3")
        Assert.Equal("UNKNOWN", objForm.lblRvalue.Text)
        Assert.Equal("UNKNOWN", objForm.lblRlayer.Text)
        Assert.Equal("UNKNOWN", objForm.lblTimePredict.Text)
    End Sub

    <Fact>
    Public Sub SilenceTurnsTheReadingsToNoReceive()
        StartMeter("")
        Dim objForm = ShowForm()
        Connect(objForm)
        WaitFor(Function() objForm.lblTvalue.Text = "25.3")

        StopMeters()
        ' Once the meter is stopped, all three readings must turn to NoRECEIVE within 1.5 s.
        WaitFor(Function() objForm.lblTvalue.Text = "NoRECEIVE", 1500)
        Assert.Equal("NoRECEIVE", objForm.lblRvalue.Text)
        Assert.Equal("NoRECEIVE", objForm.lblGvalue.Text)
    End Sub
End Class
