''' <summary>
''' Checks graph storage and the graph scales. With the graph rate at 5, samples are stored only
''' between Reset Graph and Stop. YlogR and YlinT must map values to rows and clamp the extremes to
''' 0.
''' </summary>
Public Class GraphTests
    Inherits FormTest

    <Fact>
    Public Sub StoresSamplesAtTheGraphRateOnlyWhileGraphing()
        StartMeter("")
        Dim objForm = ShowForm()
        objForm.cbbReloadGraph.Text = "5"
        Connect(objForm)
        Dim fncStored = Function() CInt(Field(objForm, "g_intGinsert"))

        ' The form is connected but not graphing, so a second of readings must store nothing.
        Pause(1000)
        Assert.Equal(0, fncStored())

        ' Ten samples a second, one in five stored.
        objForm.btnResetGraph.PerformClick()
        Pause(2000)
        ' 2000 ms at ten samples a second, one in five stored, gives 4; the range allows one
        ' either way for timing.
        Assert.InRange(fncStored(), 3, 5)
        Assert.Equal(253, CType(Field(objForm, "g_intGbuffer"), Integer(,))(0, 1))

        objForm.btnStopLogging.PerformClick()
        Dim intStored = fncStored()
        Pause(1000)
        Assert.Equal(intStored, fncStored())

        ' Reset Graph starts the count again, so 300 ms leaves one or two samples, not the earlier
        ' total.
        objForm.btnResetGraph.PerformClick()
        Pause(300)
        Assert.InRange(fncStored(), 1, 2)
    End Sub

    <Fact>
    Public Sub ScalesPlaceAndClampTheValues()
        Using objForm As New frmUI
            Assert.Equal(238, objForm.YlogR(200000))
            Assert.Equal(0, objForm.YlogR(Integer.MaxValue))
            Assert.Equal(477, objForm.YlogR(0))
            Assert.Equal(447, objForm.YlinT(253))
            Assert.Equal(0, objForm.YlinT(5000))
        End Using
    End Sub
End Class
