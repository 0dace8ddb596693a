''' <summary>
''' Checks start-up and settings. Load fills each combo box with its fixed items and selects the
''' saved choice. A target and a choice changed while the form runs must be saved on close and come
''' back at the next start.
''' </summary>
Public Class StartTests
    Inherits FormTest

    <Fact>
    Public Sub LoadFillsTheComboBoxesAndSelectsTheSettings()
        ' These are set before ShowForm so that Load reads them; the FormTest constructor has
        ' already reset the rest.
        Global.SRM.My.MySettings.Default.cbbReloadDisk = "5"
        Global.SRM.My.MySettings.Default.cbbReloadGraph = "2"
        Global.SRM.My.MySettings.Default.cbbPICversion = "1.3"
        Global.SRM.My.MySettings.Default.cbbLoggingSeperator = "tab"

        Dim objForm = ShowForm()

        Assert.Equal("SRM v" & GetType(frmUI).Assembly.GetName().Version.ToString, objForm.Text)
        Assert.Equal({"1", "2", "5", "10"}, objForm.cbbReloadDisk.Items.Cast(Of String))
        Assert.Equal({"1", "2", "5", "10"}, objForm.cbbReloadGraph.Items.Cast(Of String))
        Assert.Equal({"1.2", "1.3"}, objForm.cbbPICversion.Items.Cast(Of String))
        Assert.Equal({"comma", "semiColon", "tab", "vertLine"}, objForm.cbbLoggingSeperator.Items.Cast(Of String))
        Assert.Equal("5", objForm.cbbReloadDisk.SelectedItem)
        Assert.Equal("2", objForm.cbbReloadGraph.SelectedItem)
        Assert.Equal("1.3", objForm.cbbPICversion.SelectedItem)
        Assert.Equal("tab", objForm.cbbLoggingSeperator.SelectedItem)
        ' The constructor empties strTargetOhms, so the target shows its default of 10R.
        Assert.Equal("10R", objForm.txtTargetOhms.Text)
    End Sub

    <Fact>
    Public Sub TargetAndChoicesSavedOnCloseComeBackAtTheNextStart()
        Dim objForm = ShowForm()
        objForm.txtTargetOhms.Text = "250"
        objForm.btnTargetOhmsChange.PerformClick()
        ' Outside Windows, WriteComboBinding carries this selection into My.Settings.
        objForm.cbbReloadDisk.Text = "5"
        CloseForm(objForm)
        ' Reload reads the settings back from storage, so the next form sees what closing saved
        ' rather than values still in memory.
        Global.SRM.My.MySettings.Default.Reload()

        objForm = ShowForm()
        Assert.Equal("250R", objForm.txtTargetOhms.Text)
        Assert.Equal("5", objForm.cbbReloadDisk.SelectedItem)
    End Sub
End Class
