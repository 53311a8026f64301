Imports ElnetoShared

Public Class PageTests
    Public Sub New()
        Reset()
    End Sub

    <Fact>
    Public Sub OpenPage_ShowsTabsCaptionsAndNoRowButtonsWhenEmpty()
        Dim page As UC1 = OpenPage()
        Assert.Equal("&Configure Recurring Emails", page.vsIndexTab1.Text)
        Assert.Equal("&Settings", page.C1DockingTabPage2.Text)
        Assert.Equal("Next Occurrence", page.grdScheduledEmail.Cols(2).Caption)
        Assert.Equal(0, page.C1DockingTab1.SelectedIndex)
        Assert.False(page.cmdEmailEdit.Enabled)
        Assert.False(page.cmdEmailDelete.Enabled)
        Assert.False(page.cmdTestButton.Enabled)
    End Sub
End Class
