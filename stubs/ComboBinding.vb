' Stand-in for the TextChanged event that Mono's ComboBox does not raise when an item of a
' DropDownList box is selected, compiled into the program only where the build's OS is not
' Windows: it carries the choice through the Designer's Text binding into My.Settings, as on
' Windows.
Partial Class frmUI
    Private Sub WriteComboBinding(ByVal sender As Object, ByVal e As EventArgs) Handles cbbCOMPortsRT.SelectedIndexChanged, cbbReloadDisk.SelectedIndexChanged, cbbReloadGraph.SelectedIndexChanged, cbbPICversion.SelectedIndexChanged, cbbLoggingSeperator.SelectedIndexChanged
        CType(sender, ComboBox).DataBindings("Text").WriteValue()
    End Sub
End Class
