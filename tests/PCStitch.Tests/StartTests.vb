''' <summary>
''' The program's own start builds the main window, its tool panes, the Available Colors panel and
''' the menu, and opens the pattern named on the command line.
''' </summary>
Public Class StartTests
    <Test> Public Sub StartBuildsMainWindowPanesPanelMenuAndOpensThePattern()
        PCStitch_10.Main.Initialize(New String() {IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Samples", "Sample.pcsx")})
        gfrmMainForm.Show()
        Application.DoEvents()
        Assert.That(Panels.IsPaneVisible(PCSPanels.AvailList), [Is].True)
        Assert.That(Panels.IsPaneVisible(PCSPanels.Notes), [Is].False)
        Assert.That(gfrmMainForm.ThePanels.OfType(Of pnlAvailList)().Single().Visible, [Is].True)
        Dim lItems As New List(Of String)
        For Each lMenu As ToolStripMenuItem In gfrmMainForm.CommandBars.Items
            For Each lItem As ToolStripItem In lMenu.DropDownItems
                lItems.Add(lMenu.Text.Replace("&", "") & ">" & lItem.Text.Replace("&", "").Replace("...", ""))
            Next
        Next
        Assert.That(lItems, [Is].EqualTo(New String() {"File>Open Pattern", "File>Export", "File>Exit", "Tools>Floss Editor",
            "Tools>Stitched Font", "Tools>Scan Image", "Tools>Set Mode", "Tools>Debug", "View>Reset Panels",
            "User Group>Share Pattern", "User Group>Browse Patterns"}))
        Assert.That(gActivePattern.thePath, Does.EndWith("Sample.pcsx"))
        Assert.That(gfrmMainForm.ActiveMdiChild, [Is].Not.Null)
    End Sub
End Class
