''' <summary>
''' Panes, skin colours, colour dialog, mode and OS version through the program's own code; then
''' the option rules and the demo check.
''' </summary>
Public Class CoreTests
    ''' <summary>
    ''' Runs the program's own start-up only when no main form exists yet, so every test in this
    ''' class shares one main form with its docking control, skin framework and menus.
    ''' </summary>
    Private Shared Function MainForm() As frmMain
        If gfrmMainForm Is Nothing Then PCStitch_10.Main.Initialize(New String() {})
        Return gfrmMainForm
    End Function

    ''' <summary>
    ''' Asks the program's Panels code whether a pane counts as shown, rather than reading the
    ''' stub's pane fields directly.
    ''' </summary>
    Private Shared Function Shown(ByVal thePane As PCSPanels) As Boolean
        Return Panels.IsPaneVisible(thePane)
    End Function

    ''' <summary>
    ''' Depth-first search of a menu tree for the first item whose text, with access-key ampersands
    ''' removed, contains the given text; for example "Set &amp;Mode..." becomes "Set Mode...",
    ''' which matches "Set Mode". Separators and other non-menu items are skipped, and Nothing comes
    ''' back when no item matches.
    ''' </summary>
    Private Shared Function FindMenu(ByVal items As ToolStripItemCollection, ByVal text As String) As ToolStripMenuItem
        For Each lItem As ToolStripItem In items
            If TypeOf lItem IsNot ToolStripMenuItem Then Continue For
            If lItem.Text.Replace("&", "").Contains(text) Then Return CType(lItem, ToolStripMenuItem)
            Dim lFound As ToolStripMenuItem = FindMenu(CType(lItem, ToolStripMenuItem).DropDownItems, text)
            If lFound IsNot Nothing Then Return lFound
        Next
        Return Nothing
    End Function

    <Test> Public Sub PanesSavedRestoredAndReset()
        Dim lDock As AxXtremeDockingPane.AxDockingPane = MainForm().DockingPane
        ' True asks for the default layout, in which the test expects the Symbols pane to be
        ' shown.
        Panels.BuildProPanels(True)
        Assert.That(Shown(PCSPanels.Symbols), [Is].True, "default layout")
        ' Closing Symbols before saving makes the saved layout differ from the default, so a
        ' restore can be told apart from a fresh build.
        lDock.FindPane(CInt(PCSPanels.Symbols)).Close()
        ' The saved text is the stub's own state string, so this round trip goes through the
        ' option store and back into the stub's LoadStateFromString.
        PCStitchOptions.SetOption("ThePanelState", lDock.SaveStateToString())
        ' The saved layout is tagged with version 10001; a build with False is expected to apply
        ' it only while the stored version matches.
        PCStitchOptions.SetOption(PCSOption.PanelVersionCheck, 10001)

        ' DestroyAll empties the stub's pane list. State entries only reach panes that already
        ' exist, so the build has to create every pane before the saved state is loaded onto them.
        lDock.DestroyAll()
        Panels.BuildProPanels(False)
        Assert.That(Shown(PCSPanels.Symbols), [Is].False, "saved layout restored")
        Assert.That(Shown(PCSPanels.Notes), [Is].False, "Notes always hidden")

        ' Building with True straight after a restore must bring Symbols back, so a reset is
        ' expected to ignore the saved string.
        Panels.BuildProPanels(True)
        Assert.That(Shown(PCSPanels.Symbols), [Is].True, "reset")

        ' A stored version of 5 no longer matches, so the saved string with Symbols closed must be
        ' ignored; the last assert expects the build to write 10001 back.
        PCStitchOptions.SetOption(PCSOption.PanelVersionCheck, 5)
        lDock.DestroyAll()
        Panels.BuildProPanels(False)
        Assert.That(Shown(PCSPanels.Symbols), [Is].True, "other version ignored")
        Assert.That(PCStitchOptions.GetOption(PCSOption.PanelVersionCheck).theNumber, [Is].EqualTo(10001))
    End Sub

    <Test> Public Sub SkinColoursWithAndWithoutSkin()
        Dim lMain As frmMain = MainForm()
        Dim lSkin As AxXtremeSkinFramework.AxSkinFramework = lMain.SkinFramework
        ' COLOR_3DFACE has no case of its own in the stub's GetColor, so lFace is
        ' SystemColors.Control. ARGB numbers are compared because a named system colour is not
        ' Equal to a plain colour with the same value.
        Dim lFace As Integer = lSkin.GetColor(XtremeSkinFramework.XTPColorManagerColor.COLOR_3DFACE).ToArgb()
        Using f As New Form, p As New Panel, l As New Label, tc As New TabControl, tp As New TabPage
            p.Controls.Add(l) : f.Controls.Add(p) : tc.TabPages.Add(tp) : f.Controls.Add(tc)
            f.Show()
            Try
                lMain.SkinFramework = Nothing
                ' Every control starts red so that any colour the skin routines write can be seen.
                f.BackColor = Color.Red : p.BackColor = Color.Red : l.BackColor = Color.Red : tp.BackColor = Color.Red
                PCStitchForms.PCSSkinFormVisibleChange(f)
                PCStitchForms.PCSSkinTabPageChange(tc)
                Assert.That({f.BackColor, p.BackColor, l.BackColor, tp.BackColor}, [Is].All.EqualTo(Color.Red), "no skin: unchanged")
                Assert.That(PCStitchForms.GetSkinColor(PCStitchForms.SkinColorType.BackGroundColor), [Is].EqualTo(SystemColors.Control))

                ' With the framework back, every control, including the nested label and the tab
                ' page, must take the face colour.
                lMain.SkinFramework = lSkin
                PCStitchForms.PCSSkinFormVisibleChange(f)
                PCStitchForms.PCSSkinTabPageChange(tc)
                Assert.That({f.BackColor.ToArgb(), p.BackColor.ToArgb(), l.BackColor.ToArgb(), tp.BackColor.ToArgb()}, [Is].All.EqualTo(lFace), "skin colours")
                Assert.That(PCStitchForms.GetSkinColor(PCStitchForms.SkinColorType.BackGroundColor), _
                    [Is].EqualTo(lSkin.GetColor(XtremeSkinFramework.XTPColorManagerColor.COLOR_BACKGROUND)))
            Finally
                ' Put back in Finally so that a failed assertion does not leave the shared main
                ' form without its skin for later tests.
                lMain.SkinFramework = lSkin
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The colours are set while the floss dialog is open, then the dialog is cancelled and the
    ''' form closed. A new MRColorDialog made afterwards must still start with them, so they have to
    ''' outlive the dialog that held them.
    ''' </summary>
    <Test> Public Sub ColourDialogCustomColoursSurviveDispose()
        Dim d As New PCStitch_10.frmFlossDetails With {.AddNew = True}
        DialogDriver.Answer(Sub() d.ShowDialog(),
                            Sub(x As Form)
                                d.MrColorDialog1.CustomColors = New Integer() {255, 65280, 16711680}
                                DialogDriver.Click(x, "Cancel")
                            End Sub)
        d.Close() ' as the floss editor ends it
        Using lNext As New MRColorDialog
            ' Only the first three are compared, since the array may hold further slots.
            Assert.That(lNext.CustomColors.Take(3), [Is].EqualTo({255, 65280, 16711680}))
        End Using
    End Sub

    <Test> Public Sub SetModeChoosesTheMode()
        ' The mode dialog is reached through the real menu item. PatternViewer is done first, so
        ' the final PRO pass leaves the program in PRO mode.
        Dim lItem As ToolStripMenuItem = FindMenu(MainForm().CommandBars.Items, "Set Mode")
        For Each lMode As PCStitch_10.Security.PCStitchModeType In {PCStitch_10.Security.PCStitchModeType.PatternViewer, PCStitch_10.Security.PCStitchModeType.PRO}
            DialogDriver.Answer(Sub() lItem.PerformClick(),
                Sub(f As Form)
                    ' Controls.Find with True also searches nested controls, and (0) takes the
                    ' first match; a missing name would throw IndexOutOfRangeException.
                    CType(f.Controls.Find(If(lMode = PCStitch_10.Security.PCStitchModeType.PRO, "optPro", "optPV"), True)(0), RadioButton).Checked = True
                    CType(f.Controls.Find("btnClose", True)(0), Button).PerformClick()
                End Sub)
            Assert.That(PCStitch_10.Security.PCStitchMode, [Is].EqualTo(lMode))
        Next
    End Sub

    <Test> Public Sub OSVersionAnswersForThisMachine()
        ' Assume makes the test inconclusive, not failed, on any platform other than Unix.
        Assume.That(Environment.OSVersion.Platform, [Is].EqualTo(PlatformID.Unix))
        Assert.That(OSFuncs.GetOSVersion(), [Is].EqualTo(OSFuncs.OSVersionType.UNKNOWN))
        Assert.That(OSFuncs.GetOSVersionEx(), [Is].EqualTo(OSFuncs.OSVersionType.UNKNOWN))
    End Sub

    <Test> Public Sub OptionRules()
        Dim lDPI As PCSOption = PCSOption.Export_DPI
        Assert.That(PCStitchOptions.GetOption(lDPI).theNumber, [Is].EqualTo(96))
        Assert.That(PCStitchOptions.GetOption(PCSOption.Export_Gridlines).theBoolean, [Is].True)
        Assert.That(PCStitchOptions.GetOption(PCSOption.InfoSheetFontName).theString, [Is].EqualTo("Arial"))
        Assert.That(PCStitchOptions.GetOption(PCSOption.Export_BackgroundColor).theNumber, [Is].EqualTo(Color.White.ToArgb()))

        ' SetOption is expected to write through to the settings store under PCStitch10/Options,
        ' with the option name as the key; the value is set back to 96 afterwards so that later
        ' readers see the default.
        PCStitchOptions.SetOption(lDPI, 300)
        Assert.That(GetSetting("PCStitch10", "Options", "Export_DPI", ""), [Is].EqualTo("300"), "kept in the lasting store")
        Assert.That(PCStitchOptions.GetOption(lDPI).theNumber, [Is].EqualTo(300))
        PCStitchOptions.SetOption(lDPI, 96)

        ' Options can also be keyed by a free string with a default: a missing key answers its
        ' default, so "7" read through theNumber gives 7.
        PCStitchOptions.SetOption("CoreTestFlag", True)
        Assert.That(PCStitchOptions.GetOption("CoreTestFlag", False).theBoolean, [Is].True)
        Assert.That(PCStitchOptions.GetOption("CoreTestMissing", "7").theNumber, [Is].EqualTo(7))
        ' The same key stored under the Fonts pane and under the Border pane is kept apart, so
        ' Border still answers its default, DMC.
        PCStitchOptions.SetOption(PCSPanels.Fonts, "CoreTestKey", "SUL")
        Assert.That(PCStitchOptions.GetOption(PCSPanels.Fonts, "CoreTestKey", "DMC").theString, [Is].EqualTo("SUL"))
        Assert.That(PCStitchOptions.GetOption(PCSPanels.Border, "CoreTestKey", "DMC").theString, [Is].EqualTo("DMC"), "each pane apart")
    End Sub

    <Test> Public Sub DemoCheckAnswersTrue()
        Assert.That(DemoFuncs.DemoMode(True), [Is].True)
        Assert.That(DemoFuncs.DemoMode(False), [Is].True)
    End Sub
End Class
