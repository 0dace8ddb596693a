''' <summary>
''' Checks logging to a file chosen in the save dialog. Every fifth sample is written with the
''' chosen separator, HALT leaves a gap in the time stamps, and STOP ends the file. A later START
''' rewrites the file until the form closes. AnswerSaveDialog fills in the dialog from a timer that
''' ticks while the modal dialog runs. LogLines splits each line into its fields.
''' </summary>
Public Class LoggingTests
    Inherits FormTest

    Private ReadOnly m_strFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "log.csv")

    ''' <summary>Answers the next save dialog with the log file name, as the user would.</summary>
    Private Sub AnswerSaveDialog(objForm As frmUI)
        Dim objTimer As New Timer With {.Interval = 50}
        AddHandler objTimer.Tick,
            Sub()
                Dim fncPart = Function(strName As String) GetType(FileDialog).GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(objForm.sfdFileName)
                ' The timer may tick before the dialog is shown, so it acts only once the dialog's
                ' form is visible, then stops so that it answers just this dialog.
                If Not CType(fncPart("form"), Form).Visible Then Exit Sub
                objTimer.Stop()
                CType(fncPart("fileNameComboBox"), ComboBox).Text = m_strFile
                CType(fncPart("openSaveButton"), Button).PerformClick()
            End Sub
        objTimer.Start()
    End Sub

    Private Function LogLines(strSeparator As String) As String()()
        ' Fields are joined by the separator and a space, so splitting on both leaves the values
        ' without padding.
        Return File.ReadAllLines(m_strFile).Select(Function(strLine) strLine.Split({strSeparator & " "}, StringSplitOptions.None)).ToArray()
    End Function

    <Fact>
    Public Sub LogsEveryNthSampleHaltsContinuesAndStops()
        StartMeter("")
        Dim objForm = ShowForm()
        objForm.cbbReloadDisk.Text = "5"
        Connect(objForm)
        AnswerSaveDialog(objForm)
        objForm.btnLogFileName.PerformClick()
        ' Choosing a file adds " | " and its name to the window title.
        Assert.EndsWith(" | " & m_strFile, objForm.Text)

        ' The same button acts as START, HALT and CONTINUE in turn, and each state runs for 1.5 s.
        For intClick = 1 To 3 ' START, HALT, CONTINUE
            objForm.btnStartLogging.PerformClick()
            Pause(1500)
        Next
        objForm.btnStopLogging.PerformClick()

        Dim strLines = LogLines(",")
        ' Every line has exactly four fields, the last being the temperature 25.3.
        Assert.All(strLines, Sub(strFields) Assert.Equal({"25.3"}, strFields.Skip(3)))
        Assert.InRange(CDbl(strLines(0)(2)), 1.0, 100.0)
        ' These are the gaps in ms between the time stamps in field 1. Skip(1) shifts the index by
        ' one, so intNdx points at the previous line.
        Dim intGaps = strLines.Skip(1).Select(Function(strFields, intNdx) CInt(strFields(1)) - CInt(strLines(intNdx)(1))).ToArray()
        Assert.Equal("0", strLines(0)(1))
        ' Exactly one gap, the 1.5 s HALT, exceeds 1200 ms. The others come from storing one in
        ' five of ten samples a second, about 500 ms each.
        Assert.Single(intGaps, Function(intGap) intGap > 1200)
        Assert.All(intGaps.Where(Function(intGap) intGap <= 1200), Sub(intGap) Assert.InRange(intGap, 400, 700))

        ' The next START makes a new file, which closing the program ends.
        objForm.btnStartLogging.PerformClick()
        Pause(1000)
        CloseForm(objForm)
        Dim strNewLines = File.ReadAllLines(m_strFile)
        Assert.Equal("Program terminated", strNewLines.Last())
        ' The new run lasted only 1 s and ends with the closing line, so having fewer lines than
        ' the first run shows the file was rewritten, not appended to.
        Assert.InRange(strNewLines.Length, 2, strLines.Length - 1)
    End Sub

    <Fact>
    Public Sub StartAsksForAFileAndLogsPic13NoReadingsWithTheSeparator()
        StartMeter("-u -v 1.3")
        Dim objForm = ShowForm()
        objForm.cbbPICversion.Text = "1.3"
        objForm.cbbLoggingSeperator.Text = "semiColon"
        Connect(objForm)
        AnswerSaveDialog(objForm)
        ' No file is chosen yet, so START first opens the save dialog, which the timer answers.
        objForm.btnStartLogging.PerformClick()
        Pause(500)
        objForm.btnStopLogging.PerformClick()

        Dim strLines = LogLines(";")
        Assert.NotEmpty(strLines)
        Assert.All(strLines, Sub(strFields) Assert.Equal({"204750", "25.3"}, strFields.Skip(2).Take(2)))
        ' Field 4 holds the coded test current that PIC 1.3 packets carry.
        Assert.All(strLines, Sub(strFields) Assert.Contains(strFields(4), {"20mA", "2mA", "200uA", "20uA"}))
    End Sub
End Class
