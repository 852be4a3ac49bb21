''' <summary>
''' The main window: an MDI container whose menu strip is the command bars, holding the docking
''' panes, skin and image manager that PCStitchExecute hands out, and the tool panels.
''' </summary>
Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' CommandBars is also the form's MainMenuStrip, and AddMenu puts each top-level menu onto its
    ''' Items.
    ''' </summary>
    Public CommandBars As New AxXtremeCommandBars.AxCommandBars
    Public DockingPane As New AxXtremeDockingPane.AxDockingPane
    Public ImageManager As New AxXtremeCommandBars.AxImageManager
    Public SkinFramework As New AxXtremeSkinFramework.AxSkinFramework
    ''' <summary>
    ''' The constructor adds the Available Colors panel here and to Controls, so it is both laid out
    ''' on the form and listed as a tool panel.
    ''' </summary>
    Public ThePanels As New List(Of UserControl)
    ''' <summary>
    ''' Load opens this path after the panels are built. An empty string means no pattern is opened
    ''' at start.
    ''' </summary>
    Public StartPattern As String = ""

    Public Sub New()
        Text = "Cross Stitch Pattern Designer"
        IsMdiContainer = True
        Size = New Size(1000, 700)
        Dim lAvail As New pnlAvailList With {.Dock = DockStyle.Left, .Width = 208}
        ThePanels.Add(lAvail)
        Controls.Add(lAvail)
        Controls.Add(CommandBars)
        MainMenuStrip = CommandBars

        ' AddMenu appends in call order, so the bar reads File, Tools, View, User Group.
        With AddMenu("&File").DropDownItems
            .Add("&Open Pattern...", Nothing, Sub() PatternFiles.OpenPattern())
            .Add("&Export...", Nothing, Sub() PatternFiles.ExportPattern())
            .Add("E&xit", Nothing, Sub() Close())
        End With
        With AddMenu("&Tools").DropDownItems
            .Add("&Floss Editor...", Nothing, Sub() ShowAndDispose(New frmFlossEditor))
            ' Stitched Font does nothing without an active pattern window, because frmSelectFont's
            ' Load reads gActivePattern.ActiveTextRun.
            .Add("&Stitched Font...", Nothing, Sub() If gActivePattern IsNot Nothing Then ShowAndDispose(New frmSelectFont))
            .Add("S&can Image...", Nothing, Sub() ScanFuncs.ScanImage())
            ' SetMode is its own method because it must read the dialog's SelectedMode after the
            ' dialog returns.
            .Add("Set &Mode...", Nothing, AddressOf SetMode)
            .Add("&Debug...", Nothing, Sub() ShowAndDispose(New frmDebugMark))
        End With
        ' Reset Panels rebuilds with True and then activates the initial panels. Load builds with
        ' False and does not call ActivateInitialPanels.
        AddMenu("&View").DropDownItems.Add("&Reset Panels", Nothing, Sub()
                                                                     BuildProPanels(True)
                                                                     ActivateInitialPanels()
                                                                 End Sub)
        With AddMenu("&User Group").DropDownItems
            .Add("&Share Pattern", Nothing, Sub() UserGroupShare())
            .Add("&Browse Patterns", Nothing, Sub() UserGroupBrowse())
        End With
    End Sub

    Private Function AddMenu(ByVal title As String) As ToolStripMenuItem
        Dim lMenu As New ToolStripMenuItem(title)
        CommandBars.Items.Add(lMenu)
        Return lMenu
    End Function

    ''' <summary>
    ''' Only suits dialogs whose results the caller does not read, since the form is disposed as
    ''' soon as ShowPCSDialog returns.
    ''' </summary>
    Private Sub ShowAndDispose(ByVal f As Form)
        ShowPCSDialog(f)
        f.Dispose()
    End Sub

    Private Sub SetMode()
        Dim f As New frmSetMode
        ShowPCSDialog(f)
        ' SelectedMode is read before Dispose, after the dialog has returned.
        Security.PCStitchMode = CType(f.SelectedMode, Security.PCStitchModeType)
        f.Dispose()
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        InitializePCSForm(PCSForms.PCS_FRM_MAINFORM, Me)
        BuildProPanels(False)
        ' Opening comes after BuildProPanels, so the panels exist when the start pattern is
        ' loaded.
        If StartPattern <> "" Then PatternFiles.OpenPatternFile(StartPattern)
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' The docking layout is stored as a string under the "ThePanelState" option each time the
        ' main form closes.
        PCStitchOptions.SetOption("ThePanelState", DockingPane.SaveStateToString())
    End Sub
End Class
