''' <summary>
''' Hands out the main window's parts; each answers Nothing while there is no main window.
''' </summary>
Module PCStitchExecute
    Public Function MainPanels() As AxXtremeDockingPane.AxDockingPane
        If gfrmMainForm Is Nothing Then Return Nothing
        Return gfrmMainForm.DockingPane
    End Function

    Public Function MainCommandBars() As AxXtremeCommandBars.AxCommandBars
        If gfrmMainForm Is Nothing Then Return Nothing
        Return gfrmMainForm.CommandBars
    End Function

    Public Function MainImages() As AxXtremeCommandBars.AxImageManager
        If gfrmMainForm Is Nothing Then Return Nothing
        Return gfrmMainForm.ImageManager
    End Function

    ''' <summary>
    ''' Nothing when no skin is loaded.
    ''' </summary>
    Public Function MainSkinFrameWork() As AxXtremeSkinFramework.AxSkinFramework
        If gfrmMainForm Is Nothing Then Return Nothing
        Return gfrmMainForm.SkinFramework
    End Function

    ''' <summary>
    ''' After a saved layout loads, the Available Colors panel shows only when its pane is open.
    ''' </summary>
    Public Sub ActivateInitialPanels()
        Dim lVisible As Boolean = Panels.IsPaneVisible(PCSPanels.AvailList)
        For Each lPanel As UserControl In gfrmMainForm.ThePanels
            If TypeOf lPanel Is pnlAvailList Then lPanel.Visible = lVisible
        Next
    End Sub

    ''' <summary>
    ''' Closes the pane, so IsPaneVisible then reports False.
    ''' </summary>
    Public Sub HidePanel(ByVal thePanel As PCSPanels)
        Dim lPane As XtremeDockingPane.Pane = MainPanels().FindPane(CInt(thePanel))
        If lPane IsNot Nothing Then lPane.Close()
    End Sub

    Public Sub FixAppFocus()
        ' The last dialog still open takes the focus, else the main window. It is enabled too:
        ' Mono leaves the owner of a dialog that ended by hiding itself disabled.
        Dim lTarget As Form = gfrmMainForm
        For Each lForm As Form In Application.OpenForms
            If lForm.Visible AndAlso lForm.Modal Then lTarget = lForm
        Next
        If lTarget IsNot Nothing AndAlso lTarget.Visible Then
            lTarget.Enabled = True
            lTarget.Activate()
        End If
    End Sub

    ''' <summary>
    ''' The pattern control of the active pattern window, or Nothing.
    ''' </summary>
    Public Function GetActivePatternControl() As ucPattern
        If gfrmMainForm Is Nothing OrElse gfrmMainForm.ActiveMdiChild Is Nothing Then Return Nothing
        For Each lCtrl As Control In gfrmMainForm.ActiveMdiChild.Controls
            If TypeOf lCtrl Is ucPattern Then Return CType(lCtrl, ucPattern)
        Next
        Return Nothing
    End Function
End Module
