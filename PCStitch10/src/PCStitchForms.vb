' Applies the skin framework's colors and window styling to forms, user controls and their child
' controls, maps color roles to skin or system colors, and shows modal dialogs owned by the main
' command bars. Each skinning entry point fetches the shared skin from MainSkinFrameWork and does
' nothing when none exists. The visible-change handlers skin the top window, set its back color
' and hand each direct child to the private PCSSkinCheckControl, which dispatches on control type
' and recurses into containers. The containing color is passed down the tree. Tab controls have
' only their selected page skinned during that walk; PCSSkinTabPageChange skins whichever page is
' selected when it is called. ShowPCSDialog wraps every modal dialog and calls FixAppFocus
' afterwards.
Imports XtremeSkinFramework


Module PCStitchForms

    '*****************************************************************************************
    ' PCStitchForms contains PCSTitch specific code to work with forms
    '*****************************************************************************************

    '----------------------------------------------------------
    ' Various functions for form specific pc-stitch code.  I'm trying to keep
    ' all form specific code for ALL forms in a single module so code is easy to find and
    ' I don't have too much clutter on form code for other functions.
    '----------------------------------------------------------
    Private Const SkinFormBackground As XtremeSkinFramework.XTPColorManagerColor = XTPColorManagerColor.COLOR_3DFACE
    ''' <summary>
    ''' Unlike SkinFormBackground, which uses COLOR_3DFACE, this uses COLOR_BACKGROUND, the same
    ''' skin entry that GetSkinColor returns for BackGroundColor when a skin exists.
    ''' </summary>
    Private Const SkinPictureBoxBackground As XtremeSkinFramework.XTPColorManagerColor = XTPColorManagerColor.COLOR_BACKGROUND

    ''' <summary>
    ''' Values start at 1, so an unset zero value matches no name in GetSkinColor. It resolves to
    ''' the Control system color without a skin and to COLOR_3DFACE with one.
    ''' </summary>
    Public Enum SkinColorType
        BackGroundColor = 1
        HighlightColor = 2
        HighlightText = 3
        WindowColor = 4
        ControlColor = 5
        ''' <summary>
        ''' GetSkinColor has no case for this value, so it resolves like the default: the Control
        ''' system color without a skin, COLOR_3DFACE with one.
        ''' </summary>
        ContainerColor = 6
        WindowFrameColor = 7
        WindowTextColor = 8
        MenuTextColor = 9
        GrayTextColor = 10
        AppWorkspace = 11
    End Enum


    '----------------------------------------------------------
    ' InitializePCSForm sets various skin properties
    '----------------------------------------------------------
    Sub InitializePCSForm(ByVal theFormID As PCSForms, ByVal TheForm As System.Windows.Forms.Form)

        ' Only the main form identifier is matched and its branch contains no statements, so a
        ' call leaves TheForm as it was.
        Select Case theFormID

            Case PCSForms.PCS_FRM_MAINFORM


        End Select


    End Sub

    '----------------------------------------------------------
    ' Catch all for PCStitch Forms to Display Dialog
    ' to make sure we use the current window handle as
    ' the owner of the dialog.  This should
    ' keep the dialog always ontop of our mainform window.
    ' Also set the current app focusing after we finish with it.
    ' Not sure why the app looses focus after doing certain exes
    ' of certain file dialogs, but this seems to fix it.
    ' Most of the code needing window focussing is in PCStitchMain
    ' which will do this in the final sub Main exit.
    '----------------------------------------------------------
    Function ShowPCSDialog(ByVal frmX As System.Object) As DialogResult

        Dim rt As DialogResult
        Dim Parent As System.Windows.Forms.IWin32Window
        Dim Cbars As AxXtremeCommandBars.AxCommandBars


        Cbars = MainCommandBars()
        Parent = Nothing

        ' The command bars become the owner only when both the main form and the bars exist.
        ' Otherwise Parent stays Nothing and ShowDialog runs without an explicit owner.
        If Not gfrmMainForm Is Nothing Then
            If Not Cbars Is Nothing Then
                Parent = Cbars
            End If
        End If

        ' Each known type is cast to its own class so that its ShowDialog(owner) call runs. The
        ' checks run in order, and anything unmatched falls to the Form cast, which throws
        ' InvalidCastException for objects that are not forms.
        If TypeOf frmX Is System.Windows.Forms.OpenFileDialog Then
            rt = CType(frmX, System.Windows.Forms.OpenFileDialog).ShowDialog(Parent)
        ElseIf TypeOf frmX Is System.Windows.Forms.PrintDialog Then
            rt = CType(frmX, System.Windows.Forms.PrintDialog).ShowDialog(Parent)
        ElseIf TypeOf frmX Is System.Windows.Forms.SaveFileDialog Then
            rt = CType(frmX, System.Windows.Forms.SaveFileDialog).ShowDialog(Parent)
        ElseIf TypeOf frmX Is System.Windows.Forms.PrintPreviewDialog Then
            rt = CType(frmX, System.Windows.Forms.PrintPreviewDialog).ShowDialog(Parent)
        ElseIf TypeOf frmX Is System.Windows.Forms.PageSetupDialog Then
            rt = CType(frmX, System.Windows.Forms.PageSetupDialog).ShowDialog(Parent)
        ElseIf TypeOf frmX Is MRColorDialog Then
            rt = CType(frmX, MRColorDialog).ShowDialog(Parent)
        ElseIf TypeOf frmX Is System.Windows.Forms.FontDialog Then
            ' Only the font dialog is guarded. An exception from it is reported through
            ' PCStitchError and turned into Cancel, so callers treat it like a dismissed dialog.
            Try
                rt = CType(frmX, System.Windows.Forms.FontDialog).ShowDialog(Parent)
            Catch ex As Exception
                Call PCStitchError(ex.Message, MsgBoxStyle.Exclamation)
                rt = System.Windows.Forms.DialogResult.Cancel
            End Try
        Else
            rt = CType(frmX, System.Windows.Forms.Form).ShowDialog(Parent)
        End If

        ' This runs after every branch, including the font error path, before the result is
        ' returned.
        Call FixAppFocus()
        Return rt

    End Function
    '-------------------------------------------------------------
    ' Check for certain conditions for the skin.
    '----------------------------------------------------------
    Sub PCSSkinFormVisibleChange(ByVal uc As System.Windows.Forms.UserControl)

        ' This overload handles user controls. It acts only when the control is visible and a skin
        ' exists, sets the control's back color to the skin face color, and passes that color to
        ' each direct child.
        Dim ctrl As System.Windows.Forms.Control
        Dim Skin As AxXtremeSkinFramework.AxSkinFramework
        Skin = MainSkinFrameWork()


        If uc.Visible = True Then
            If Not Skin Is Nothing Then
                Skin.ApplyWindow(uc.Handle.ToInt32)
                uc.BackColor = Skin.GetColor(SkinFormBackground)
                For Each ctrl In uc.Controls
                    Call PCSSkinCheckControl(Skin, ctrl, uc.BackColor)
                Next
            End If
        End If

    End Sub
    ''' <summary>
    ''' Color.Empty tells the two-argument overload to give the children the skin face color.
    ''' </summary>
    Sub PCSSkinFormVisibleChange(ByVal frm As System.Windows.Forms.Form)
        Call PCSSkinFormVisibleChange(frm, Drawing.Color.Empty)
    End Sub
    Sub PCSSkinFormVisibleChange(ByVal frm As System.Windows.Forms.Form, ByVal BGColor As System.Drawing.Color)

        Dim ctrl As System.Windows.Forms.Control
        Dim Skin As AxXtremeSkinFramework.AxSkinFramework
        Skin = MainSkinFrameWork()

        If frm.Visible = True Then
            If Not Skin Is Nothing Then
                ' Color.Empty is the marker for no color given. Any other color goes to the
                ' children unchanged, while the form itself always takes the skin face color
                ' below. For example, with BGColor red the form is face-colored and its labels and
                ' panels turn red.
                If BGColor = System.Drawing.Color.Empty Then
                    BGColor = Skin.GetColor(SkinFormBackground)
                End If
                Skin.ApplyWindow(frm.Handle.ToInt32)
                frm.BackColor = Skin.GetColor(SkinFormBackground)
                For Each ctrl In frm.Controls
                    Call PCSSkinCheckControl(Skin, ctrl, BGColor)
                Next

            End If
        End If

    End Sub
    '----------------------------------------------------------
    ' GetSkinColor gets the color of a particular Skin Color Type.
    ' It checks to see if the skin is null and returns the 
    ' default color for that window item if that is the case.
    ' Defaults are based on the default system color settings.
    '----------------------------------------------------------
    Function GetSkinColor(ByVal theType As SkinColorType) As System.Drawing.Color

        Dim Skin As AxXtremeSkinFramework.AxSkinFramework
        Dim ThisColor As System.Drawing.Color
        Skin = MainSkinFrameWork()

        '---------------------------------------
        ' Set Default if skin is null
        '---------------------------------------
        ThisColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)

        ' Without a skin, each role maps to a Windows system color, such as HighlightColor to
        ' KnownColor.Highlight. A role with no case keeps the Control color set above.
        If Skin Is Nothing Then

            Select Case theType
                Case SkinColorType.BackGroundColor
                    ThisColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)

                Case SkinColorType.HighlightColor
                    ThisColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Highlight)

                Case SkinColorType.HighlightText
                    ThisColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.HighlightText)

                Case SkinColorType.WindowColor
                    ThisColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Window)

                Case SkinColorType.ControlColor
                    ThisColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)

                Case SkinColorType.WindowFrameColor
                    ThisColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.WindowFrame)

                Case SkinColorType.WindowTextColor
                    ThisColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.WindowText)

                Case SkinColorType.MenuTextColor
                    ThisColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.MenuText)

                Case SkinColorType.GrayTextColor
                    ThisColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.GrayText)

                Case SkinColorType.AppWorkspace
                    ThisColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.AppWorkspace)

            End Select

            Return ThisColor

        End If

        ' With a skin, roles map to the skin's color entries. BackGroundColor differs from the
        ' no-skin path: here it is COLOR_BACKGROUND, not the face color.
        Select Case theType
            Case SkinColorType.BackGroundColor
                ThisColor = Skin.GetColor(XTPColorManagerColor.COLOR_BACKGROUND)

            Case SkinColorType.HighlightColor
                ThisColor = Skin.GetColor(XTPColorManagerColor.COLOR_HIGHLIGHT)

            Case SkinColorType.HighlightText
                ThisColor = Skin.GetColor(XTPColorManagerColor.COLOR_HIGHLIGHTTEXT)

            Case SkinColorType.WindowColor
                ThisColor = Skin.GetColor(XTPColorManagerColor.COLOR_WINDOW)

            Case SkinColorType.ControlColor
                ThisColor = Skin.GetColor(XTPColorManagerColor.COLOR_3DFACE)

            Case SkinColorType.WindowFrameColor
                ThisColor = Skin.GetColor(XTPColorManagerColor.COLOR_WINDOWFRAME)

            Case SkinColorType.WindowTextColor
                ThisColor = Skin.GetColor(XTPColorManagerColor.COLOR_WINDOWTEXT)

            Case SkinColorType.MenuTextColor
                ThisColor = Skin.GetColor(XTPColorManagerColor.COLOR_MENUTEXT)

            Case SkinColorType.GrayTextColor
                ThisColor = Skin.GetColor(XTPColorManagerColor.COLOR_GRAYTEXT)

            Case SkinColorType.AppWorkspace
                ThisColor = Skin.GetColor(XTPColorManagerColor.COLOR_APPWORKSPACE)
            ' This catches ContainerColor and any value outside the enumeration.
            Case Else
                ThisColor = Skin.GetColor(XTPColorManagerColor.COLOR_3DFACE)
        End Select

        Return ThisColor

    End Function


    '----------------------------------------------------------
    ' call the internal skin apply control function for each control.
    ' This sub automatically uses the background color 
    '----------------------------------------------------------
    Sub PCSSkinCheckControl(ByVal ctrl As System.Windows.Forms.Control)

        ' This is the single-control entry point. It skips a Nothing control or a missing skin and
        ' uses the skin face color as the container color, so a label passed here gets the face
        ' color as its background.
        Dim Skin As AxXtremeSkinFramework.AxSkinFramework
        Skin = MainSkinFrameWork()

        If Not ctrl Is Nothing Then
            If Not Skin Is Nothing Then
                Call PCSSkinCheckControl(Skin, ctrl, Skin.GetColor(SkinFormBackground))
            End If
        End If

    End Sub

    '----------------------------------------------------------
    ' Check all controls and fix up for the skin if they need it
    ' passing the background color of the containing controls
    ' This is recursive by called because of containers
    ' containing containers with children and this code
    ' is the simplest way to take care of this.
    '----------------------------------------------------------
    Private Sub PCSSkinCheckControl(ByVal lskin As AxXtremeSkinFramework.AxSkinFramework, ByVal ctrl As System.Windows.Forms.Control, ByVal ContainerColor As System.Drawing.Color)

        ' Branches are tested in order and only the first match runs. Control types not listed,
        ' such as text boxes, are left untouched. TabPage and SplitterPanel both derive from
        ' Panel, so if one is passed directly it takes the Panel branch.
        Dim i As Integer
        Dim aPanel As System.Windows.Forms.Panel
        Dim cctrl As System.Windows.Forms.Control
        Dim iSelected As Integer

        If TypeOf ctrl Is System.Windows.Forms.TabControl Then

            ' The tab control itself is skinned, but only the page at SelectedIndex is walked.
            ' When SelectedIndex is -1, no page matches and no page is skinned.
            lskin.ApplyWindow(ctrl.Handle.ToInt32)
            iSelected = CType(ctrl, System.Windows.Forms.TabControl).SelectedIndex

            For i = 0 To CType(ctrl, System.Windows.Forms.TabControl).TabPages.Count - 1
                If i = iSelected Then
                    Call PCSSkinTabPage(lskin, CType(ctrl, System.Windows.Forms.TabControl).TabPages(i), ctrl.BackColor)
                End If
            Next

        ElseIf TypeOf ctrl Is ucLogin Then

            ' Each holder panel goes through the public one-argument overload. That overload
            ' fetches the skin again and uses the skin face color instead of ContainerColor. Only
            ' Holders is walked here, not the control's own Controls collection.
            For Each aPanel In CType(ctrl, ucLogin).Holders
                Call PCSSkinCheckControl(aPanel)
            Next

        ElseIf TypeOf ctrl Is System.Windows.Forms.Panel Then

            ' The panel takes the container color and then passes its own back color down. As a
            ' result, nested panels and labels all inherit the outermost color; for example, a red
            ' container makes an inner panel and its labels red.
            lskin.ApplyWindow(ctrl.Handle.ToInt32)
            ctrl.BackColor = ContainerColor
            For Each cctrl In ctrl.Controls
                Call PCSSkinCheckControl(lskin, cctrl, ctrl.BackColor)
            Next

        ElseIf TypeOf ctrl Is System.Windows.Forms.SplitContainer Then

            ' Both halves are skinned but keep their own back colors. Each half's children receive
            ' that half's BackColor rather than ContainerColor.
            lskin.ApplyWindow(CType(ctrl, System.Windows.Forms.SplitContainer).Panel1.Handle.ToInt32)
            lskin.ApplyWindow(CType(ctrl, System.Windows.Forms.SplitContainer).Panel2.Handle.ToInt32)
            For Each cctrl In CType(ctrl, System.Windows.Forms.SplitContainer).Panel1.Controls
                Call PCSSkinCheckControl(lskin, cctrl, CType(ctrl, System.Windows.Forms.SplitContainer).Panel1.BackColor)
            Next

            For Each cctrl In CType(ctrl, System.Windows.Forms.SplitContainer).Panel2.Controls
                Call PCSSkinCheckControl(lskin, cctrl, CType(ctrl, System.Windows.Forms.SplitContainer).Panel2.BackColor)
            Next

        ElseIf TypeOf ctrl Is System.Windows.Forms.GroupBox Then

            ' The group box is skinned without changing its back color, so its children get the
            ' group box's color rather than ContainerColor.
            lskin.ApplyWindow(ctrl.Handle.ToInt32)
            For Each cctrl In ctrl.Controls
                Call PCSSkinCheckControl(lskin, cctrl, ctrl.BackColor)
            Next

        ElseIf TypeOf ctrl Is System.Windows.Forms.Label Then

            ' System flat style plus the container color lets the label blend with whatever holds
            ' it.
            CType(ctrl, System.Windows.Forms.Label).FlatStyle = Windows.Forms.FlatStyle.System
            ctrl.BackColor = ContainerColor

        ElseIf TypeOf ctrl Is System.Windows.Forms.Button Then

            ' Buttons with an image or background image keep their own look. Only plain buttons
            ' switch to system style and receive the skin. Both conditions are evaluated, since
            ' And does not short-circuit.
            If ctrl.BackgroundImage Is Nothing And _
            CType(ctrl, System.Windows.Forms.Button).Image Is Nothing Then
                CType(ctrl, System.Windows.Forms.Button).FlatStyle = Windows.Forms.FlatStyle.System
                lskin.ApplyWindow(ctrl.Handle.ToInt32)
            End If

        ElseIf TypeOf ctrl Is System.Windows.Forms.ComboBox Then

            ' Combo boxes get only the skin window styling; their colors are not changed.
            lskin.ApplyWindow(ctrl.Handle.ToInt32)

        End If


    End Sub

    '-----------------------------------------------------------
    ' Changes Tab Control
    ' Doesn't seem to work.
    '-----------------------------------------------------------
    Sub PCSSkinTabPageChange(ByVal TabCtrl As System.Windows.Forms.TabControl)
        ' This skins the page selected at the time of the call. A tab control with no selected
        ' page is left unchanged.
        Dim Skin As AxXtremeSkinFramework.AxSkinFramework
        Dim tPage As System.Windows.Forms.TabPage

        Skin = MainSkinFrameWork()
        tPage = TabCtrl.SelectedTab
        If Not tPage Is Nothing Then
            Call PCSSkinTabPage(Skin, tPage, TabCtrl.BackColor)
        End If

    End Sub
    Private Sub PCSSkinTabPage(ByVal Skin As AxXtremeSkinFramework.AxSkinFramework, ByVal tabPage As System.Windows.Forms.TabPage, ByVal BackgroundColor As System.Drawing.Color)

        Dim ctrl As System.Windows.Forms.Control
        Dim lskin As AxXtremeSkinFramework.AxSkinFramework
        ' The page's color comes from the skin fetched here. When no skin exists, the page is left
        ' unchanged. Otherwise the page takes the skin face color and passes it to each child,
        ' which then recurses through PCSSkinCheckControl.
        lskin = MainSkinFrameWork()

        If Not lskin Is Nothing Then
            tabPage.BackColor = lskin.GetColor(SkinFormBackground)
            For Each ctrl In tabPage.Controls
                Call PCSSkinCheckControl(lskin, ctrl, tabPage.BackColor)
            Next ctrl
        End If

    End Sub

End Module
