Public Class TargetTests
    Inherits FormTest

    <Fact>
    Public Sub SetRoundsAndLimitsTheTargetAndKeepsItOnBadText()
        Dim objForm = ShowForm()

        For Each objCase In {("12.6", "13R"), ("not a number", "13R"), ("0", "1R"), ("300000", "200K")}
            objForm.txtTargetOhms.Text = objCase.Item1
            objForm.btnTargetOhmsChange.PerformClick()
            Assert.Equal(objCase.Item2, objForm.txtTargetOhms.Text)
        Next
    End Sub

    <Fact>
    Public Sub FallingReadingFillsLayerAndPrediction()
        StartMeter("-r 100000 -l 10000000")
        Dim objForm = ShowForm()
        Connect(objForm)

        ' Each sample adds 10 kilohms in parallel; readings in whole milliohms put the layer
        ' within a few ohms of that.
        WaitFor(Function() objForm.lblRlayer.Text <> "UNKNOWN")
        Assert.Matches("^(9K9\d*|10K0\d*)$", objForm.lblRlayer.Text)
        WaitFor(Function() objForm.lblTimePredict.Text <> "00:00")
        Assert.Matches("^\d+:\d\d$", objForm.lblTimePredict.Text)
    End Sub

    <Fact>
    Public Sub LayerPredictionAndTargetFollowTheReadings()
        Dim objForm = ShowForm()

        ' The second sample shows no drop, so the layer from 100,000 to 99,000 milliohms took two
        ' samples: 890 layers to the 10-ohm target at 200 ms each.
        For Each intR In {100000, 100000, 99000}
            CallPrivate(objForm, "UpdateUIdisplays", intR, 253, 0, 0)
        Next
        Assert.Equal("9K9", objForm.lblRlayer.Text)
        Assert.Equal("2:58", objForm.lblTimePredict.Text)
        Assert.Equal(SystemColors.ControlText, objForm.lblTargetOhms.ForeColor)

        CallPrivate(objForm, "UpdateUIdisplays", 9000, 253, 0, 0)
        Assert.Equal(Color.Red, objForm.lblTargetOhms.ForeColor)

        CallPrivate(objForm, "UpdateUIdisplays", Integer.MaxValue, 253, 0, 0)
        Assert.Equal("UNKNOWN", objForm.lblRlayer.Text)
        Assert.Equal(SystemColors.ControlText, objForm.lblTargetOhms.ForeColor)
    End Sub
End Class
