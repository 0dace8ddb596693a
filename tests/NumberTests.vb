''' <summary>
''' Checks the resistance text: RtoStr takes milliohms, so 123456 is 123R456, and R64toStr takes
''' tenths of an ohm, so 1000 is 100R.
''' </summary>
Public Class NumberTests
    <Fact>
    Public Sub ResistancesShowAsTheCommentsSay()
        Using objForm As New frmUI
            Assert.Equal("123R456", objForm.RtoStr(123456))
            Assert.Equal("12K345", objForm.RtoStr(12345678))
            Assert.Equal("12K5", objForm.RtoStr(12500000))
            Assert.Equal("1M234", objForm.R64toStr(12345670))
            Assert.Equal("100R", objForm.R64toStr(1000))
        End Using
    End Sub
End Class
