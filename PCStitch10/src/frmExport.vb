' Lets the user export the pattern as a picture file or its legend as an RTF file, with a scaled
' live preview. Setting thePattern creates the PCSPatternExport object and calls
' InitializeControls, which fills the combos and restores saved or default settings. From then on,
' each change event compares the control's value with what lExport last received and rebuilds the
' preview through PreviewCheck only when they differ. UpdateExportFields is the one place that
' copies control values into lExport; preview, saving and closing all call it first. The legend is
' built from gActivePattern rather than from lPattern.
Imports PCStitch_10.PCStitchStructures
Imports PCStitch_10.PCStitchFuncs
Imports PCStitch_10.Security

Partial Public Class frmExport
    Inherits System.Windows.Forms.Form

    Private lPattern As aPattern
    ''' <summary>
    ''' Holds the image last built for saving to disk; the preview draws lExport.theImage directly
    ''' instead.
    ''' </summary>
    Private lImage As System.Drawing.Bitmap
    Private blnZoomChanged As Boolean
    ''' <summary>
    ''' Pixel margin kept clear around the preview image; the non-PRO layout also uses it as the
    ''' vertical gap under the lines combo.
    ''' </summary>
    Const ImageBorder As Integer = 10
    ''' <summary>
    ''' Selection in zero-based pattern cells. InitializeControls reads it, so a selection only
    ''' takes effect if it is set before thePattern.
    ''' </summary>
    Private lSelectorArea As New Rectangle
    Private dlgKrn As New LTRASTERDLGKRNLib.LEADRasterDlgKrnClass
    ''' <summary>
    ''' Builds the image; it stays Nothing until thePattern is set, and every handler that touches
    ''' it checks for that first.
    ''' </summary>
    Private lExport As PCSPatternExport = Nothing
    ''' <summary>
    ''' True while InitializeControls is setting controls, so that the change events those settings
    ''' raise do not each rebuild the preview; Preview returns at once while it is set.
    ''' </summary>
    Private PausePreview As Boolean = False
    Property thePattern() As aPattern
        Get
            Return lPattern
        End Get
        Set(ByVal Value As aPattern)
            ' The order matters: InitializeControls reads lPattern's size and title, and its
            ' closing PreviewCheck needs lExport to exist already.
            lPattern = Value
            ' Each assignment replaces the export object, so settings held in the previous one are
            ' not carried over and are rebuilt from the controls.
            lExport = New PCSPatternExport
            lExport.thePattern = lPattern
            InitializeControls()
        End Set
    End Property
    Property theSelectorArea() As Rectangle
        Get
            Return lSelectorArea
        End Get
        Set(ByVal Value As Rectangle)
            ' Copies the four fields into the existing rectangle and does not call
            ' InitializeControls, so the form only picks up the new area on the next
            ' InitializeControls run.
            lSelectorArea.X = Value.X
            lSelectorArea.Y = Value.Y
            lSelectorArea.Width = Value.Width
            lSelectorArea.Height = Value.Height
        End Set
    End Property

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Size = Me.MinimumSize
        ' Runs with no pattern and no export object, so only the combos and defaults are loaded
        ' here; previews are skipped because lExport is Nothing.
        InitializeControls()
    End Sub

#End Region

    ''' <summary>
    ''' Saves the window geometry for frmExport_Load to restore, then releases the export object so
    ''' its image is freed along with the form.
    ''' </summary>
    Private Sub frmExport_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_WindowX, Me.Left)
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_WindowY, Me.Top)
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_WindowWidth, Me.Width)
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_WindowHeight, Me.Height)
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_WindowState, CInt(Me.WindowState))
        If Me.lExport IsNot Nothing Then
            lExport.Dispose()
            lExport = Nothing
        End If
    End Sub

    Private Sub frmExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.HelpProvider1.HelpNamespace = PCSHelp.HELP_FILE
        Me.HelpProvider1.SetHelpKeyword(Me, "Exporting_to_a_Graphic_File.htm")
        ' Sets up the raster dialog object once per load; the argument is passed through
        ' unchanged.
        Me.dlgKrn.InitDlg(0)
        Dim lLeft As Integer
        Dim lTop As Integer
        Dim lWidth As Integer
        Dim lHeight As Integer
        Dim lState As FormWindowState
        lLeft = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_WindowX).theNumber
        lTop = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_WindowY).theNumber
        lWidth = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_WindowWidth).theNumber
        lHeight = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_WindowHeight).theNumber
        lState = CType(PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_WindowState).theNumber, FormWindowState)
        ' A minimized saved state is reopened as Normal. Any other state that is not Maximized
        ' matches no case and leaves the designer's state as it is.
        Select Case lState
            Case Windows.Forms.FormWindowState.Maximized
                Me.WindowState = FormWindowState.Maximized
            Case Windows.Forms.FormWindowState.Minimized, Windows.Forms.FormWindowState.Normal
                ' Position and size are restored only when both parts are positive, so a zero or
                ' missing saved value keeps the designer's defaults; a window saved exactly at x =
                ' 0 is therefore not moved.
                If lLeft > 0 And lTop > 0 Then
                    Me.Location = New System.Drawing.Point(lLeft, lTop)
                End If
                If lWidth > 0 And lHeight > 0 Then
                    Me.Size = New Size(lWidth, lHeight)
                End If
                Me.WindowState = FormWindowState.Normal
        End Select
    End Sub

    Private Sub frmExport_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible = True Then
            SkinChanged()
        End If
    End Sub

    Sub SkinChanged()
        PCStitchForms.PCSSkinFormVisibleChange(Me)
        picExport.BackColor = PCStitchForms.GetSkinColor(PCStitchForms.SkinColorType.BackGroundColor)
    End Sub

#Region "Export Settings"

    ''' <summary>
    ''' Fills every combo, then picks values in this order: saved global defaults, then either this
    ''' pattern's saved area and overlap or fresh defaults, then the PRO selection override. The
    ''' preview is paused for all of this and runs once at the end.
    ''' </summary>
    Private Sub InitializeControls()
        PausePreview = True
        'Load background color combo
        Me.cmbBGColor.Items.Clear()
        Dim lColorObj As PCSComboColorItem
        Dim lColor As aPCSColor
        Dim i As Integer
        ' Each cloth colour becomes a colour item that keeps its ID and Flag; the colour overload
        ' of SetTheCombo uses an item whose Flag is 3 as the slot for colours that are not in the
        ' list.
        For i = 0 To gClothColorList.Count - 1
            lColor = DirectCast(gClothColorList.Item(i), aPCSColor)
            lColorObj = New PCSComboColorItem(lColor.theColor, lColor.Description, lColor.ID, lColor.Flag)
            Me.cmbBGColor.Items.Add(lColorObj)
        Next
        'Load SDA combo
        Me.cmbSDA.Items.Clear()
        ' These keys are cast straight to aPattern.StitchesRenderAs in UpdateExportFields and
        ' stored as options. The list order is only the display order.
        Me.cmbSDA.Items.Add(New PCSComboItem(aPattern.StitchesRenderAs.SolidBlocks, Language.CLang("Solid Blocks")))
        Me.cmbSDA.Items.Add(New PCSComboItem(aPattern.StitchesRenderAs.Symbols, Language.CLang("Symbols")))
        Me.cmbSDA.Items.Add(New PCSComboItem(aPattern.StitchesRenderAs.VirtualStitches, Language.CLang("Virtual Stitches")))
        Me.cmbSDA.Items.Add(New PCSComboItem(aPattern.StitchesRenderAs.BlocksAndSymbols, Language.CLang("Blocks & Symbols")))
        Me.cmbSDA.Items.Add(New PCSComboItem(aPattern.StitchesRenderAs.Stitches, Language.CLang("Stitches")))
        'Load LDA combo
        Me.cmbLDA.Items.Clear()
        ' The same holds here, with aPattern.LinesRenderAs.
        Me.cmbLDA.Items.Add(New PCSComboItem(aPattern.LinesRenderAs.SymbolColorsNoStyle, Language.CLang("Symbol Colors (no style)")))
        Me.cmbLDA.Items.Add(New PCSComboItem(aPattern.LinesRenderAs.SymbolColorsWithStyle, Language.CLang("Symbol Colors (w/ style)")))
        Me.cmbLDA.Items.Add(New PCSComboItem(aPattern.LinesRenderAs.FlossColorsNoStyle, Language.CLang("Floss Colors (no style)")))
        Me.cmbLDA.Items.Add(New PCSComboItem(aPattern.LinesRenderAs.FlossColorsWithStyle, Language.CLang("Floss Colors (w/ style)")))
        Me.cmbLDA.Items.Add(New PCSComboItem(aPattern.LinesRenderAs.None, Language.CLang("None")))
        'Load DPI combo
        Me.cmbDPI.Items.Clear()
        Me.cmbDPI.Items.Add(New PCSComboItem(72, "72"))
        Me.cmbDPI.Items.Add(New PCSComboItem(96, "96"))
        Me.cmbDPI.Items.Add(New PCSComboItem(150, "150"))
        Me.cmbDPI.Items.Add(New PCSComboItem(200, "200"))
        Me.cmbDPI.Items.Add(New PCSComboItem(300, "300"))
        ' Only PRO offers 400 and 600 DPI. In the other modes, a saved 400 or 600 finds no item in
        ' SetTheCombo, so the DPI box stays unselected.
        If PCStitchMode() = PCStitchModeType.PRO Then
            Me.cmbDPI.Items.Add(New PCSComboItem(400, "400"))
            Me.cmbDPI.Items.Add(New PCSComboItem(600, "600"))
        Else
            ' Non-PRO modes drop the overlay and options tabs, hide the border and background
            ' controls, force whole-pattern export with no line numbers, and move the grid-lines
            ' box up into the space left under the lines combo.
            With TabControl1
                .Controls.Remove(tpOverlay)
                .Controls.Remove(tpOptions)
            End With
            Me.txtBorderSize.Visible = False
            Me.lblBorderSize.Visible = False
            Me.lblBorderSize2.Visible = False
            Me.lblBackground.Visible = False
            Me.cmbBGColor.Visible = False
            Me.btnBGColor.Visible = False
            Me.cbDisplayLineNumbers.Visible = False
            Me.cbDisplayLineNumbers.Checked = False
            Me.cbEntireArea.Checked = True
            cbDisplayGridLines.Top = cmbLDA.Top + cmbLDA.Height + ImageBorder
        End If
        'Load shading combo boxes
        Me.cbOverlapRight.Items.Clear()
        Me.cbOverlapTop.Items.Clear()
        Me.cbOverlapLeft.Items.Clear()
        Me.cbOverlapBottom.Items.Clear()
        ' Each overlap combo offers keys 0 to 5, the same range SetTheCombo is later given for the
        ' saved overlap values.
        For i = 0 To 5
            Me.cbOverlapRight.Items.Add(New PCSComboItem(i, i.ToString))
            Me.cbOverlapTop.Items.Add(New PCSComboItem(i, i.ToString))
            Me.cbOverlapLeft.Items.Add(New PCSComboItem(i, i.ToString))
            Me.cbOverlapBottom.Items.Add(New PCSComboItem(i, i.ToString))
        Next
        'Set defaults from previous settings
        SetTheCombo(Me.cmbDPI, PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_DPI).theNumber)
        SetTheCombo(Me.cmbSDA, PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_SDA).theNumber)
        SetTheCombo(Me.cmbLDA, PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_LDA).theNumber)
        ' The background is saved as an ARGB integer; a colour that is not in the list is placed
        ' into the Flag 3 item by the colour overload of SetTheCombo.
        SetTheCombo(Me.cmbBGColor, Color.FromArgb(PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_BackgroundColor).theNumber))
        If PCStitchMode() = PCStitchModeType.PRO Then
            Me.cbDisplayLineNumbers.Checked = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_LineNumbers).theBoolean
        End If
        Me.cbDisplayGridLines.Checked = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_Gridlines).theBoolean
        Me.txtBorderSize.Value = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_BorderSize).theNumber
        Dim lRestorePreviousSettings As Boolean = False
        Dim lPatternActive As Boolean = False
        If lPattern IsNot Nothing Then
            lPatternActive = True
            If PCStitchMode() = PCStitchModeType.PRO Then 'lite will have different default settings than PRO so don't restore
                ' Saved area and overlap are reused only if this pattern matches the last exported
                ' one on width, height and title, with the title compared case-insensitively. For
                ' example, a 200x150 pattern titled "rose" matches a saved 200x150 "Rose".
                If lPattern.Width = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_LastPatWidth).theNumber AndAlso _
                lPattern.Height = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_LastPatHeight).theNumber AndAlso _
                lPattern.Title.ToUpper = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_LastPatTitle).theString.ToUpper Then
                    lRestorePreviousSettings = True
                End If
            End If
        End If
        If lRestorePreviousSettings = True Then
            Me.cbEntireArea.Checked = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_AreaEntirePat).theBoolean
            Me.txtArea1X.Value = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_Area1X).theNumber
            Me.txtArea1Y.Value = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_Area1Y).theNumber
            Me.txtArea2X.Value = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_Area2X).theNumber
            Me.txtArea2Y.Value = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_Area2Y).theNumber
            Me.cbUseOverlap.Checked = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_UseOverlap).theBoolean
            SetTheCombo(Me.cbOverlapLeft, PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_OverlapLeft).theNumber)
            SetTheCombo(Me.cbOverlapRight, PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_OverlapRight).theNumber)
            SetTheCombo(Me.cbOverlapTop, PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_OverlapTop).theNumber)
            SetTheCombo(Me.cbOverlapBottom, PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_OverlapBottom).theNumber)
            Me.cbAutoPreview.Checked = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_AutoPreview).theBoolean
        Else 'clear out stale settings if they dont make sense for this pattern
            Me.cbEntireArea.Checked = True 'override restoring the default settings of no if some one turned on the previewing 
            Me.cbAutoPreview.Checked = False
            ' With a pattern, the default area is the whole grid in one-based cells, 1,1 to
            ' Width,Height, with 2 cells of overlap shading at the left and top. Without a
            ' pattern, everything is set to 1 or 0.
            If lPatternActive = True Then
                Me.txtArea1X.Value = 1
                Me.txtArea1Y.Value = 1
                Me.txtArea2X.Value = lPattern.Width
                Me.txtArea2Y.Value = lPattern.Height
                Me.cbUseOverlap.Checked = False
                SetTheCombo(Me.cbOverlapLeft, 2)
                SetTheCombo(Me.cbOverlapRight, 0)
                SetTheCombo(Me.cbOverlapTop, 2)
                SetTheCombo(Me.cbOverlapBottom, 0)
            Else
                Me.txtArea1X.Value = 1
                Me.txtArea1Y.Value = 1
                Me.txtArea2X.Value = 1
                Me.txtArea2Y.Value = 1
                Me.cbUseOverlap.Checked = False
                SetTheCombo(Me.cbOverlapLeft, 0)
                SetTheCombo(Me.cbOverlapRight, 0)
                SetTheCombo(Me.cbOverlapTop, 0)
                SetTheCombo(Me.cbOverlapBottom, 0)
            End If
        End If
        'override selection atribute if it is active
        If PCStitchMode() = PCStitchModeType.PRO AndAlso (Me.lSelectorArea.Width > 0 And Me.lSelectorArea.Height > 0) Then
            Me.txtArea1X.Value = lSelectorArea.X + 1
            Me.txtArea1Y.Value = lSelectorArea.Y + 1
            Me.txtArea2X.Value = lSelectorArea.Right
            Me.txtArea2Y.Value = lSelectorArea.Bottom
            Me.cbEntireArea.Checked = False
        End If
        ' Clears the pause before the single PreviewCheck, so one build or clear reflects every
        ' value set above.
        PausePreview = False
        PreviewCheck()
    End Sub

    ''' <summary>
    ''' Copies every control into lExport. The change handlers compare against the values stored
    ''' here, so they must keep to the same conversions: the area, for example, is one-based and
    ''' inclusive in the boxes and zero-based with a width in lExport.
    ''' </summary>
    Private Sub UpdateExportFields()
        Dim li As Integer
        li = GetComboValue(Me.cmbDPI)
        ' An empty DPI box (a PRO-only DPI saved before, or cleared text) keeps the last DPI.
        If li > 0 Then lExport.DPI = li
        ' With overlap turned off, all four shades are sent as 0 whatever the combos show, so the
        ' combos keep their values for the next time overlap is turned on.
        If cbUseOverlap.Checked = True Then
            lExport.ShadeLeft = GetComboValue(Me.cbOverlapLeft)
            lExport.ShadeRight = GetComboValue(Me.cbOverlapRight)
            lExport.ShadeTop = GetComboValue(Me.cbOverlapTop)
            lExport.ShadeBottom = GetComboValue(Me.cbOverlapBottom)
        Else
            lExport.ShadeLeft = 0
            lExport.ShadeRight = 0
            lExport.ShadeTop = 0
            lExport.ShadeBottom = 0
        End If
        lExport.StitchsDisplayAs = CType(GetComboValue(Me.cmbSDA), aPattern.StitchesRenderAs)
        lExport.LinesPrintAs = CType(GetComboValue(Me.cmbLDA), aPattern.LinesRenderAs)
        lExport.DisplayGridLines = cbDisplayGridLines.Checked
        lExport.DisplayLineNumbers = cbDisplayLineNumbers.Checked
        Dim lColor As Color
        ' An unselected colour combo gives 0, which FromArgb turns into fully transparent black.
        lColor = Color.FromArgb(GetColorComboValue(Me.cmbBGColor))
        lExport.BackgroundColor = lColor
        Dim lRect As Rectangle
        If Me.cbEntireArea.Checked Then
            lRect.X = 0
            lRect.Y = 0
            lRect.Width = lPattern.Width
            lRect.Height = lPattern.Height
        Else
            ' Corner boxes are one-based and inclusive. For example, columns 5 to 20 give X = 4
            ' and Width = 20 - 4 = 16 cells.
            lRect.X = CInt(txtArea1X.Value) - 1
            lRect.Y = CInt(txtArea1Y.Value) - 1
            lRect.Width = CInt(txtArea2X.Value) - lRect.X
            lRect.Height = CInt(txtArea2Y.Value) - lRect.Y
        End If
        lExport.AreaToExport = lRect
        li = CInt(Me.txtBorderSize.Value)
        ' Negative border sizes are clamped to 0 before they reach the exporter.
        If li < 0 Then li = 0
        lExport.BorderSize = li
        ' Grid line, line number font and overlap hatch styling come from the global print
        ' options, not from this form, so they are re-read on every update.
        With lExport
            .BoldGridLineColor = Color.FromArgb(PCStitchOptions.GetOption(PCStitchOptions.PCSOption.PBoldGridLineColor).theNumber)
            .BoldGridlineWidth = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.PBoldGridLineWidth).theNumber
            .NormalGridLineColor = Color.FromArgb(PCStitchOptions.GetOption(PCStitchOptions.PCSOption.PNormalGridLineColor).theNumber)
            .NormalGridlineWidth = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.PNormalGridLineWidth).theNumber
            .LineNumberFontName = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.LineNumberFontName).theString
            .LineNumberFontSize = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.LineNumberFontSize).theNumber
            .LineNumberFontStyle = CType(PCStitchOptions.GetOption(PCStitchOptions.PCSOption.LineNumberFontStyle).theNumber, FontStyle)
            .OverlapHatchStyle = CType(PCStitchOptions.GetOption(PCStitchOptions.PCSOption.PageOverlapHatch).theNumber, Drawing2D.HatchStyle)
            .OverlapColor1 = Color.FromArgb(PCStitchOptions.GetOption(PCStitchOptions.PCSOption.PageOverlapColor1).theNumber)
            .OverlapColor2 = Color.FromArgb(PCStitchOptions.GetOption(PCStitchOptions.PCSOption.PageOverlapColor2).theNumber)
        End With

    End Sub

    ''' <summary>
    ''' Persists the export settings. The DPI, render modes, colour, grid, line number and border
    ''' values are read back from lExport, so UpdateExportFields must run first, as btnClose_Click
    ''' does. The last pattern's width, height and title are what InitializeControls later matches
    ''' against to decide whether to restore area and overlap.
    ''' </summary>
    Private Sub SaveDefaultSettings()
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_DPI, lExport.DPI)
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_SDA, CInt(lExport.StitchsDisplayAs))
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_LDA, CInt(lExport.LinesPrintAs))
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_BackgroundColor, lExport.BackgroundColor.ToArgb)
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_Gridlines, lExport.DisplayGridLines)
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_LineNumbers, lExport.DisplayLineNumbers)
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_BorderSize, lExport.BorderSize)
        If Me.cbEntireArea.Checked Then
            PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_AreaEntirePat, True)
        Else
            PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_AreaEntirePat, False)
        End If
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_Area1X, CInt(txtArea1X.Value))
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_Area1Y, CInt(txtArea1Y.Value))
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_Area2X, CInt(txtArea2X.Value))
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_Area2Y, CInt(txtArea2Y.Value))
        If cbUseOverlap.Checked = True Then
            PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_UseOverlap, True)
        Else
            PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_UseOverlap, False)
        End If
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_OverlapLeft, GetComboValue(Me.cbOverlapLeft))
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_OverlapRight, GetComboValue(Me.cbOverlapRight))
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_OverlapTop, GetComboValue(Me.cbOverlapTop))
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_OverlapBottom, GetComboValue(Me.cbOverlapBottom))
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_LastPatWidth, lPattern.Width)
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_LastPatHeight, lPattern.Height)
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_LastPatTitle, lPattern.Title)
        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_AutoPreview, Me.cbAutoPreview.Checked)
    End Sub

    ''' <summary>
    ''' Selects the first item whose Key equals theValue. If none matches, the selection is left
    ''' unchanged, so an invalid saved value keeps whatever was selected before.
    ''' </summary>
    Private Sub SetTheCombo(ByVal theCnt As ComboBox, ByVal theValue As Integer)
        Dim lCBox As PCSComboItem
        Dim i As Integer
        Dim fIndex As Integer = -1
        For i = 0 To theCnt.Items.Count - 1
            lCBox = DirectCast(theCnt.Items.Item(i), PCSComboItem)
            If lCBox.Key = theValue Then
                fIndex = i
                ' Pushing i past the end ends the For loop after the first match.
                i = theCnt.Items.Count
            End If
        Next
        If fIndex >= 0 Then
            theCnt.SelectedIndex = fIndex
        End If
    End Sub

    ''' <summary>
    ''' Selects the item with the same ARGB value. If there is none, it reuses a fallback item,
    ''' changes that item's colour to the requested one and selects it, so any colour can be shown.
    ''' </summary>
    Private Sub SetTheCombo(ByVal theCnt As ComboBox, ByVal theColor As Color)
        Dim lCBox As PCSComboColorItem
        Dim i As Integer
        Dim fIndex As Integer = -1
        ' Without a Flag 3 item the fallback stays at index 1.
        Dim tempIndex As Integer = 1 'this variable makes sure that you have a good index in case you pass in a color that isnt in the list
        Dim fFound As Boolean = False
        For i = 0 To theCnt.Items.Count - 1
            lCBox = DirectCast(theCnt.Items.Item(i), PCSComboColorItem)
            If lCBox.theColor.ToArgb = theColor.ToArgb Then
                fFound = True
                fIndex = i
                i = theCnt.Items.Count
            End If
            ' This runs for every item visited, so the fallback is the last Flag 3 item seen
            ' before a match or before the end of the list.
            If lCBox.Flag = 3 Then tempIndex = i
        Next
        If fFound = False AndAlso tempIndex <> -1 Then
            fIndex = tempIndex
            lCBox = DirectCast(theCnt.Items(tempIndex), PCSComboColorItem)
            lCBox.UpdateColor(theColor) 'update the color for that file
        End If
        If fIndex >= 0 Then
            theCnt.SelectedIndex = fIndex
        End If
    End Sub
    Private Function GetColorComboValue(ByVal theCnt As ComboBox) As Integer
        Dim theColor As PCSComboColorItem
        If Not theCnt.SelectedItem Is Nothing Then
            theColor = DirectCast(theCnt.SelectedItem, PCSComboColorItem)
            Return theColor.theColor.ToArgb
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Returns the selected item's key. If nothing is selected but the text is numeric, for example
    ''' a DPI of 250 typed into the box, it returns the parsed text; otherwise it returns 0, which
    ''' callers treat as no value.
    ''' </summary>
    Private Function GetComboValue(ByVal theCNT As ComboBox) As Integer
        Dim lReturnValue As Integer = 0
        If Not theCNT.SelectedItem Is Nothing Then
            Dim lCBox As PCSComboItem
            lCBox = DirectCast(theCNT.SelectedItem, PCSComboItem)
            lReturnValue = lCBox.Key
        ElseIf theCNT.Text <> "" AndAlso IsNumeric(theCNT.Text) Then
            lReturnValue = CType(theCNT.Text, Integer)
        End If
        Return lReturnValue
    End Function

#End Region

#Region "Previewing"

    ''' <summary>
    ''' The single entry point used by change handlers: it rebuilds when auto preview is on and
    ''' otherwise blanks the preview area.
    ''' </summary>
    Private Sub PreviewCheck()
        If cbAutoPreview.Checked = True Then
            Preview()
        Else
            ClearPreview()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the image from the current controls and paints it. An out-of-memory failure, which
    ''' large DPI or areas can cause, is reported to the user; any other exception is rethrown after
    ''' the cursor is restored.
    ''' </summary>
    Private Sub Preview()
        If PausePreview = True Then Exit Sub
        Try
            If Not lExport Is Nothing Then
                Me.Cursor = Cursors.WaitCursor
                UpdateExportFields()
                lExport.BuildImage()
                PaintTheImage()
                Me.Cursor = Cursors.Default
            End If
        Catch ex As System.Exception
            Me.Cursor = Cursors.Default
            If TypeOf ex Is OutOfMemoryException Then
                PCStitchFuncs.PCSMessage(aPCSMessage.PCSMessageID.EXPORT_NO_MEM, "", "")
            Else
                Throw ex
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Not affected by PausePreview: it drops the built image and repaints only the background.
    ''' </summary>
    Private Sub ClearPreview()
        If lExport Is Nothing Then Exit Sub
        lExport.ClearImage()
        PaintTheImage()
    End Sub

#End Region

#Region "Exporting"

    ''' <summary>
    ''' Asks for a target file in the last used folder and format, builds a fresh image from the
    ''' current controls whether or not a preview exists, and saves it in the format chosen.
    ''' </summary>
    Private Sub btnSaveImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveImage.Click
        Dim lPath As String = ""
        Dim lSaveFileDialog As New SaveFileDialog()
        Dim lFilePath As String
        'get file path
        lPath = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_FilePath).theString
        If System.IO.Directory.Exists(lPath) Then lSaveFileDialog.InitialDirectory = lPath
        lSaveFileDialog.RestoreDirectory = True
        lSaveFileDialog.AddExtension = True
        lPath = "Windows Bitmap (*.BMP)|*.bmp"
        lPath = lPath & "|JPG Graphics File (*.JPG)|*.jpg"
        lPath = lPath & "|Tiff Graphics File (*.TIF)|*.tif"
        lPath = lPath & "|Png Graphics File (*.PNG)|*.png"
        lPath = lPath & "|Gif Graphics File (*.GIF)|*.gif"
        lSaveFileDialog.Filter = lPath
        'Get file type
        lPath = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_FileFormat).theString
        ' Maps the saved extension to the one-based filter position; an unknown or empty value
        ' leaves the dialog's default filter.
        Select Case lPath.ToLower
            Case "bmp"
                lSaveFileDialog.FilterIndex = 1
            Case "jpg"
                lSaveFileDialog.FilterIndex = 2
            Case "tif"
                lSaveFileDialog.FilterIndex = 3
            Case "png"
                lSaveFileDialog.FilterIndex = 4
            Case "gif"
                lSaveFileDialog.FilterIndex = 5
        End Select
        'get file name
        lPath = ""
        ' The default file name is the pattern file's name without its extension; an unsaved
        ' pattern falls back to a filename-safe copy of its title.
        If Me.lPattern.thePath <> "" Then
            lPath = System.IO.Path.GetFileNameWithoutExtension(lPattern.thePath)
        Else
            lPath = DiskFuncs.MakeSafeFileNameCopy(lPattern.Title)
        End If
        lSaveFileDialog.FileName = lPath
        Dim lResult As System.Windows.Forms.DialogResult
        lResult = PCStitchForms.ShowPCSDialog(lSaveFileDialog)
        If lResult = Windows.Forms.DialogResult.OK Then
            Dim lFormat As System.Drawing.Imaging.ImageFormat
            Dim lFileType As String = ""
            ' FilterIndex is one-based and follows the order of the filter string above; any index
            ' outside 1 to 5 falls back to JPEG.
            Select Case lSaveFileDialog.FilterIndex
                Case 1
                    lFormat = Drawing.Imaging.ImageFormat.Bmp
                    lFileType = "bmp"
                Case 2
                    lFormat = Drawing.Imaging.ImageFormat.Jpeg
                    lFileType = "jpg"
                Case 3
                    lFormat = Drawing.Imaging.ImageFormat.Tiff
                    lFileType = "tif"
                Case 4
                    lFormat = Drawing.Imaging.ImageFormat.Png
                    lFileType = "png"
                Case 5
                    lFormat = Drawing.Imaging.ImageFormat.Gif
                    lFileType = "gif"
                Case Else
                    lFormat = Drawing.Imaging.ImageFormat.Jpeg
                    lFileType = "jpg"
            End Select
            Dim lLastUsedFile As String = ""
            lLastUsedFile = lSaveFileDialog.FileName
            ' Saving the folder and format preferences is kept apart, so a failure there cannot
            ' stop the image from being written.
            Try 'do this separately as we dont care if we fail
                PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_FileFormat, lFileType)
                lFilePath = System.IO.Path.GetDirectoryName(lLastUsedFile)
                If lFilePath <> "" Then
                    PCStitchOptions.SetOption(PCStitchOptions.PCSOption.Export_FilePath, lFilePath)
                End If
            Catch ex As Exception
                'don't care if this failed, just continue
            End Try
            Me.Cursor = Cursors.WaitCursor
            Try
                UpdateExportFields()
                lExport.BuildImage()
                ' The built image is kept in lImage as well as in lExport.
                lImage = lExport.theImage
                lImage.Save(lLastUsedFile, lFormat)
            Catch ex As Exception
                ' Build and save failures, including out-of-memory, go to the general error
                ' handler rather than the preview's message.
                PCStitchError(ex, "")
            End Try
            Me.Cursor = Cursors.Default
        End If
        lSaveFileDialog.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the whole legend in an off-screen RichTextBox before asking for a file name, and
    ''' writes it as RTF only if the dialog returns OK.
    ''' </summary>
    Private Sub btnSaveLegend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveLegend.Click
        Dim rtf1 As New RichTextBox
        ExportLegend(rtf1)
        Dim SaveFileDialog1 As New SaveFileDialog
        Dim lPath As String
        Dim lFileName As String
        lPath = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.Export_FilePath).theString
        If System.IO.Directory.Exists(lPath) Then SaveFileDialog1.InitialDirectory = lPath
        lFileName = ""
        If Me.lPattern.thePath <> "" Then
            lFileName = System.IO.Path.GetFileNameWithoutExtension(lPattern.thePath)
        Else
            lFileName = DiskFuncs.MakeSafeFileNameCopy(lPattern.Title)
        End If
        SaveFileDialog1.FileName = lFileName
        SaveFileDialog1.AddExtension = True
        SaveFileDialog1.RestoreDirectory = True
        SaveFileDialog1.Filter = "Rich Text Files|*.RTF"
        SaveFileDialog1.DefaultExt = ".RTF"
        Dim lResult As System.Windows.Forms.DialogResult
        lResult = PCStitchForms.ShowPCSDialog(SaveFileDialog1)
        If lResult = Windows.Forms.DialogResult.OK Then
            rtf1.SaveFile(SaveFileDialog1.FileName, RichTextBoxStreamType.RichText)
        End If
        SaveFileDialog1.Dispose()
        rtf1.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the pattern's information, size and one section per stitch type, then instructions
    ''' and notes, into rtf1. Labels and values are split by tabs, whose stops are set near the end.
    ''' It reads gActivePattern throughout, not lPattern.
    ''' </summary>
    Public Sub ExportLegend(ByVal rtf1 As RichTextBox)
        Dim lFontName As String
        Dim lFontSize As Integer
        lFontName = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.InfoSheetFontName).theString
        lFontSize = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.InfoSheetFontSize).theNumber
        Dim lFont As New System.Drawing.Font(lFontName, lFontSize, FontStyle.Regular)
        Dim lFontBold As New System.Drawing.Font(lFontName, lFontSize, FontStyle.Bold)
        ' Each information line is written only when its field is not blank, so empty fields leave
        ' no label behind.
        If Trim(gActivePattern.Title) <> "" Then
            AppendRTF(rtf1, "Title:" & Chr(9), lFontBold)
            AppendRTF(rtf1, gActivePattern.Title & vbCrLf, lFont)
        End If
        If Trim(gActivePattern.Author) <> "" Then
            AppendRTF(rtf1, "Author:" & Chr(9), lFontBold)
            AppendRTF(rtf1, gActivePattern.Author & vbCrLf, lFont)
        End If
        If Trim(gActivePattern.Company) <> "" Then
            AppendRTF(rtf1, "Company:" & Chr(9), lFontBold)
            AppendRTF(rtf1, gActivePattern.Company & vbCrLf, lFont)
        End If
        If Trim(gActivePattern.Copyright) <> "" Then
            AppendRTF(rtf1, "Copyright:" & Chr(9), lFontBold)
            AppendRTF(rtf1, gActivePattern.Copyright & vbCrLf, lFont)
        End If
        If Trim(gActivePattern.Fabric) <> "" Then
            AppendRTF(rtf1, "Fabric:" & Chr(9), lFontBold)
            AppendRTF(rtf1, gActivePattern.Fabric & vbCrLf, lFont)
        End If
        ' lFontName is reused from here on as a text buffer for the size lines and the unit
        ' suffix.
        lFontName = gActivePattern.Width & "W x " & gActivePattern.Height & "H"
        AppendRTF(rtf1, "Grid Size:" & Chr(9), lFontBold)
        AppendRTF(rtf1, lFontName & vbCrLf, lFont)
        Dim lTrimArea As Rectangle
        lTrimArea = gActivePattern.GetTrimRect
        Dim lMultiplier As Double
        If PCStitchOptions.GetOption(PCStitchOptions.PCSOption.UnitOfMeasure).theNumber = PCSPageSetup.MeasurementType.msCentimeters Then
            lMultiplier = 2.54
            lFontName = " cm"
        Else
            lFontName = """"
            lMultiplier = 1
        End If
        Dim lVertical As Double
        Dim lHorizontal As Double
        ' Finished size equals stitches divided by the cloth count, times 2.54 for centimetres.
        ' For example, a 140 x 98 trim area on 14-count cloth gives 10.00" x 7.00", or 25.40 cm x
        ' 17.78 cm.
        lVertical = lTrimArea.Height / gActivePattern.ClothCountY * lMultiplier
        lHorizontal = lTrimArea.Width / gActivePattern.ClothCountX * lMultiplier
        lFontName = Format(lHorizontal, "0.00") & lFontName & " x " & Format(lVertical, "0.00") & lFontName
        lFontName = lFontName & "  (" & lTrimArea.Width & " x " & lTrimArea.Height & " stitches)"
        AppendRTF(rtf1, "Design Area:" & Chr(9), lFontBold)
        AppendRTF(rtf1, lFontName & vbCrLf, lFont)
        ' Counts are refreshed first because the section writers below filter palette entries by
        ' their stitch and line counts.
        gActivePattern.CountStitches()
        ExportSection(rtf1, vbCrLf & "Legend: Stitches", lFontBold, lFont, aStitch.StitchStyle.FullStitch)
        ExportSection(rtf1, vbCrLf & "Legend: 3/4 Stitches", lFontBold, lFont, aStitch.StitchStyle.ThreeQuarter)
        ExportSection(rtf1, vbCrLf & "Legend: 1/4 Stitches", lFontBold, lFont, aStitch.StitchStyle.Quarter)
        ExportSection(rtf1, vbCrLf & "Legend: 1/2 Stitches", lFontBold, lFont, aStitch.StitchStyle.Half)
        ExportSection(rtf1, vbCrLf & "Legend: Petite Stitches", lFontBold, lFont, aStitch.StitchStyle.Petite)
        ExportFrenchKnots(rtf1, vbCrLf & "Legend: FrenchKnots", lFontBold, lFont)
        ExportBeads(rtf1, vbCrLf & "Legend: Beads", lFontBold, lFont, aStitch.StitchStyle.Bead)
        ExportBackStitches(rtf1, vbCrLf & "Legend: BackStitch Lines", lFontBold, lFont)
        ' Tab stops are placed at multiples of the screen's DPI, one inch apart on screen, for
        ' example 96, 192 and 288 at 96 DPI.
        Dim lDpiGraphics As Graphics = rtf1.CreateGraphics
        Dim i As Integer = CType(lDpiGraphics.DpiX, Integer) 'get the current dpi setting of the screen 96 or 120 for "larger" font screens
        lDpiGraphics.Dispose()
        ' Tabs are set on all the text written so far, before the instructions and notes are added
        ' with their own formatting.
        rtf1.SelectAll()
        rtf1.SelectionTabs = New Integer() {0, 1 * i, 2 * i, 3 * i, 4 * i, 5 * i, 0}
        If gActivePattern.Instructions <> "" Then
            AppendRTF(rtf1, vbCrLf & "Instructions" & vbCrLf, lFontBold)
            CombineRTF(rtf1, gActivePattern.Instructions)
        End If
        ExportNotes(rtf1, lFont, lFontBold)
    End Sub

    ''' <summary>
    ''' Appends the text, then selects exactly the new span and gives it fnt. The start is the text
    ''' length before the append, so earlier spans keep their fonts. The new span is left selected
    ''' afterwards.
    ''' </summary>
    Public Sub AppendRTF(ByVal rt As RichTextBox, ByVal strText As String, ByVal fnt As Font)
        Dim intStart As Integer
        Dim intLength As Integer
        intStart = Len(rt.Text)
        intLength = Len(strText)

        rt.AppendText(strText)

        rt.SelectionStart = intStart
        rt.SelectionLength = intLength
        rt.SelectionFont = fnt
    End Sub
    ''' <summary>
    ''' The RTF goes in at the end of rtDest so it keeps its own formatting. Setting the RTF throws
    ''' if strRTF is not valid RTF.
    ''' </summary>
    Public Sub CombineRTF(ByVal rtDest As RichTextBox, ByVal strRTF As String)
        ' With the start at the end of the text there is nothing after it to select, so the span
        ' that AppendRTF left selected is not replaced by the inserted RTF.
        rtDest.SelectionStart = Len(rtDest.Text)
        ' Mono's Paste fails on the RTF it copied itself, so the RTF goes in as the selection's.
        rtDest.SelectedRtf = strRTF
    End Sub
    ''' <summary>
    ''' Does nothing for a pattern without notes; otherwise it writes a bold heading and then each
    ''' note's own RTF, followed by a line break in the regular font.
    ''' </summary>
    Public Sub ExportNotes(ByVal rtf1 As RichTextBox, ByVal fntRegular As Font, ByVal fntBold As Font)
        If gActivePattern.theNotes.Count <= 0 Then Exit Sub
        AppendRTF(rtf1, vbCrLf & "Pattern Notes" & vbCrLf, fntBold)
        Dim lNote As aNote
        Dim i As Integer
        For i = 0 To gActivePattern.theNotes.Count - 1
            lNote = DirectCast(gActivePattern.theNotes.Item(i), aNote)
            CombineRTF(rtf1, lNote.theRTFText)
            AppendRTF(rtf1, vbCrLf, fntRegular)
        Next
    End Sub
    ''' <summary>
    ''' Lists each floss palette entry with stitches as symbol, tab, ID, tab, description, adding
    ''' the blend when there is one. The header is written only before the first row, so a section
    ''' with no rows adds nothing.
    ''' </summary>
    Public Sub ExportSection(ByVal rtf1 As RichTextBox, ByVal strHeader As String, ByVal fntBold As Font, _
                ByVal fntRegular As Font, ByVal theType As aStitch.StitchStyle)
        Dim lHeaderWritten As Boolean = False
        Dim x As Integer
        Dim lItemID As String
        Dim lDesc As String
        Dim lSymbol As Font
        Dim lFontCopy As Font
        For x = 0 To gActivePattern.thePalette.EntryCount - 1
            Dim lPE As PaletteEntry = gActivePattern.thePalette.Entry(x)
            If gActivePattern.GetStitchCount(aPattern.StitchCounts.Stitches, x) <> 0 Then
                If lPE.ItemType = PaletteEntry.PaletteEntryType.Floss Then
                    lItemID = GetExportID(lPE)
                    Dim c1 As Char = gActivePattern.thePalette.TheSymbol(x, aStitch.StitchStyle.Def).TheSymbolCharacter
                    Dim c2 As Char = gActivePattern.thePalette.TheSymbol(x, theType).TheSymbolCharacter
                    ' Full stitches always list their symbol. Other styles list an entry only when
                    ' its symbol for that style differs from its default symbol, so colours that
                    ' reuse the default symbol appear only under full stitches.
                    If c1 <> c2 Or theType = aStitch.StitchStyle.FullStitch Then ' TO SUPPORT NO STACKED SYMBOLS
                        ' Takes the face and style of the palette's symbol font at the legend's
                        ' size, then frees the font the palette returned.
                        lFontCopy = gActivePattern.thePalette.theFont(x, theType, CInt(fntRegular.Size))
                        lSymbol = New Font(lFontCopy.Name, fntRegular.Size, lFontCopy.Style)
                        lFontCopy.Dispose()
                        If lHeaderWritten = False Then
                            AppendRTF(rtf1, strHeader & vbCrLf, fntBold)
                            lHeaderWritten = True
                        End If
                        AppendRTF(rtf1, gActivePattern.thePalette.TheSymbol(x, theType).TheSymbolCharacter & vbTab, lSymbol)
                        AppendRTF(rtf1, lItemID & vbTab, fntRegular)
                        lDesc = lPE.theFloss.Description.Trim
                        If lPE.IsBlended Then
                            lDesc = lDesc & " blended with " & lPE.theBlend.Description.Trim
                        End If
                        AppendRTF(rtf1, lDesc & vbCrLf, fntRegular)
                    End If ' TO SUPPORT NO STACKED SYMBOLS
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Uses each entry's own French knot count rather than the pattern counts, and writes no symbol
    ''' column: only the ID and the description, with the blend if there is one.
    ''' </summary>
    Public Sub ExportFrenchKnots(ByVal rtf1 As RichTextBox, ByVal strHeader As String, ByVal fntBold As Font, ByVal fntRegular As Font)
        Dim lHeaderWritten As Boolean = False
        Dim x As Integer
        Dim lDesc As String
        Dim lItemID As String
        For x = 0 To gActivePattern.thePalette.EntryCount - 1
            Dim lPE As PaletteEntry = gActivePattern.thePalette.Entry(x)
            If lPE.StitchCount(aStitch.StitchStyle.Fnot) <> 0 Then
                If lPE.ItemType = PaletteEntry.PaletteEntryType.Floss Then
                    lItemID = GetExportID(lPE)
                    If lHeaderWritten = False Then
                        AppendRTF(rtf1, strHeader & vbCrLf, fntBold)
                        lHeaderWritten = True
                    End If
                    AppendRTF(rtf1, lItemID & vbTab, fntRegular)
                    lDesc = lPE.theFloss.Description.Trim
                    If lPE.IsBlended Then
                        lDesc = lDesc & " blended with " & lPE.theBlend.Description.Trim
                    End If
                    AppendRTF(rtf1, lDesc & vbCrLf, fntRegular)
                End If
            End If
        Next
    End Sub

    Public Sub ExportBeads(ByVal rtf1 As RichTextBox, ByVal strHeader As String, ByVal fntBold As Font, _
                    ByVal fntRegular As Font, ByVal theType As aStitch.StitchStyle)
        'currently function is a copy of ExportSection except it doesnt filter by symbolID difference
        'I intented to make it toggle on on color name, not on color name and shadow color 
        'Exports by color name vs DMC number, but AL4 paletes don't give AL4 numbers
        ' so we just use Floss.
        Dim lHeaderWritten As Boolean = False
        ' Unlike ExportSection, this takes Bead entries and lists every one with stitches, without
        ' comparing symbols; the description is taken from theFloss with no blend text.
        Dim x As Integer
        Dim lItemID As String
        Dim lSymbol As Font
        Dim lFontCopy As Font
        For x = 0 To gActivePattern.thePalette.EntryCount - 1
            Dim lPE As PaletteEntry = gActivePattern.thePalette.Entry(x)
            If gActivePattern.GetStitchCount(aPattern.StitchCounts.Stitches, x) <> 0 Then
                If lPE.ItemType = PaletteEntry.PaletteEntryType.Bead Then
                    lItemID = GetExportID(lPE)
                    Dim c As Char = gActivePattern.thePalette.TheSymbol(x, theType).TheSymbolCharacter
                    lFontCopy = gActivePattern.thePalette.theFont(x, theType, CInt(fntRegular.Size))
                    lSymbol = New Font(lFontCopy.Name, fntRegular.Size, lFontCopy.Style)
                    If lHeaderWritten = False Then
                        AppendRTF(rtf1, strHeader & vbCrLf, fntBold)
                        lHeaderWritten = True
                    End If
                    AppendRTF(rtf1, gActivePattern.thePalette.TheSymbol(x, theType).TheSymbolCharacter & vbTab, lSymbol)

                    AppendRTF(rtf1, lItemID & vbTab, fntRegular)
                    AppendRTF(rtf1, lPE.theFloss.Description.Trim & vbCrLf, fntRegular)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Selects floss entries by their line count rather than stitch count, and writes only the ID
    ''' and the floss description.
    ''' </summary>
    Public Sub ExportBackStitches(ByVal rtf1 As RichTextBox, ByVal strHeader As String, ByVal fntBold As Font, ByVal fntRegular As Font)
        Dim lHeaderWritten As Boolean = False
        Dim x As Integer
        Dim lItemID As String
        For x = 0 To gActivePattern.thePalette.EntryCount - 1
            Dim lPE As PaletteEntry = gActivePattern.thePalette.Entry(x)
            If gActivePattern.GetStitchCount(aPattern.StitchCounts.Lines, x) <> 0 Then
                If lPE.ItemType = PaletteEntry.PaletteEntryType.Floss Then
                    lItemID = GetExportID(lPE)
                    If lHeaderWritten = False Then
                        AppendRTF(rtf1, strHeader & vbCrLf, fntBold)
                        lHeaderWritten = True
                    End If
                    AppendRTF(rtf1, lItemID & vbTab, fntRegular)
                    AppendRTF(rtf1, lPE.theFloss.Description.Trim & vbCrLf, fntRegular)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Joins manufacturer and ID with a space, and appends the blend's pair after " &amp; ". For
    ''' example, manufacturer M1 with ID 10 blended with M2 20 gives "M1 10 &amp; M2 20".
    ''' </summary>
    Public Function GetExportID(ByVal pal As PaletteEntry) As String
        Dim lReturn As String = pal.theFloss.Manufacturer.Trim & " " & pal.theFloss.ManufacturerID.Trim
        If pal.IsBlended Then
            lReturn = lReturn & " & " & pal.theBlend.Manufacturer.Trim & " " & pal.theBlend.ManufacturerID.Trim
        End If
        Return lReturn
    End Function

#End Region

#Region "Picture Box"

    ''' <summary>
    ''' When called from the Paint event it draws on the supplied Graphics; otherwise it creates its
    ''' own for an immediate redraw and disposes it afterwards. The background fill always runs, so
    ''' a cleared image leaves an empty area.
    ''' </summary>
    Private Sub PaintTheImage(Optional ByVal lgr As Graphics = Nothing)
        Dim lOwnGraphics As Boolean = lgr Is Nothing
        If lgr Is Nothing Then
            lgr = Me.picExport.CreateGraphics
        End If
        lgr.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        lgr.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        Dim lBrush As New SolidBrush(picExport.BackColor)
        lgr.FillRectangle(lBrush, picExport.ClientRectangle)
        ' TheImageSize divides by the image's size, so it is only called once an image exists.
        If Not lExport.theImage Is Nothing Then
            Dim lRect As Rectangle
            lRect = TheImageSize()
            lgr.DrawImage(lExport.theImage, lRect)
        End If
        lBrush.Dispose()
        If lOwnGraphics Then lgr.Dispose()
    End Sub

    ''' <summary>
    ''' Fits the image inside the client area less ImageBorder on each side, keeping its aspect
    ''' ratio and never enlarging it, and centres it. For example, a 400x300 area leaves 380x280; a
    ''' 760x280 image scales by 0.5 to 380x140 at (10, 80).
    ''' </summary>
    Private Function TheImageSize() As Rectangle 'This is the rectangle the image will be displayed in the picExport control
        Dim lRect As New Rectangle
        Dim lImageRect As Rectangle
        lRect = picExport.ClientRectangle
        lImageRect = picExport.ClientRectangle
        lImageRect.Height = lImageRect.Height - ImageBorder * 2
        lImageRect.Width = lImageRect.Width - ImageBorder * 2
        Dim lScale As Double
        lScale = Math.Min(lImageRect.Width / lExport.theImage.Width, lImageRect.Height / lExport.theImage.Height)
        If lScale > 1 Then lScale = 1 'Don't stretch too much
        Dim lNewRect As Rectangle
        lNewRect.Width = CInt(Math.Floor(lScale * lExport.theImage.Width))
        lNewRect.Height = CInt(Math.Floor(lScale * lExport.theImage.Height))
        lNewRect.X = CInt(Math.Floor((lRect.Width - lNewRect.Width) / 2))
        lNewRect.Y = CInt(Math.Floor((lRect.Height - lNewRect.Height) / 2))
        Return lNewRect
    End Function

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        PCStitchForms.PCSSkinTabPageChange(DirectCast(sender, TabControl))
    End Sub

    Private Sub picExport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picExport.Paint
        PaintTheImage(e.Graphics)
    End Sub

    Private Sub picExport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles picExport.Resize
        ' A resize changes the fit computed by TheImageSize, so the whole box is repainted.
        Me.picExport.Invalidate()
    End Sub
#End Region

#Region "Change Events"

    Private Sub cmbDPI_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDPI.LostFocus
        Dim lDPI As Integer
        lDPI = GetComboValue(Me.cmbDPI)
        ' Typed DPI values are checked when focus leaves the box; the preview is rebuilt only if
        ' the value differs from what lExport last received.
        If lExport.DPI <> lDPI Then
            PreviewCheck()
        End If
    End Sub

    Private Sub cmbDPI_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDPI.SelectedIndexChanged
        PreviewCheck()
    End Sub

    Private Sub cbAutoPreview_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAutoPreview.CheckedChanged
        ' Lets pending messages such as the check box's repaint run before a possibly long build
        ' starts.
        Application.DoEvents()
        PreviewCheck()
    End Sub

    Private Sub cmbSDA_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSDA.SelectedIndexChanged
        If lExport Is Nothing Then Exit Sub
        ' lExport holds the mode it last received, so choosing the item that is already in effect
        ' does not rebuild.
        If CInt(lExport.StitchsDisplayAs) <> GetComboValue(Me.cmbSDA) Then PreviewCheck()
    End Sub

    Private Sub cmbLDA_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLDA.SelectedIndexChanged
        If lExport Is Nothing Then Exit Sub
        If CInt(lExport.LinesPrintAs) <> GetComboValue(Me.cmbLDA) Then PreviewCheck()
    End Sub

    Private Sub cmbBGColor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBGColor.SelectedIndexChanged
        If lExport Is Nothing Then Exit Sub
        Dim lColor As Color
        lColor = Color.FromArgb(GetColorComboValue(Me.cmbBGColor))
        ' Compares the colour shown with the one lExport last received, so re-selecting the same
        ' colour does not rebuild.
        If lColor <> lExport.BackgroundColor Then
            PreviewCheck()
        End If
    End Sub

    Private Sub cbDisplayGridLines_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDisplayGridLines.CheckedChanged
        If lExport Is Nothing Then Exit Sub
        PreviewCheck()
    End Sub

    Private Sub cbDisplayLineNumbers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDisplayLineNumbers.CheckedChanged
        If lExport Is Nothing Then Exit Sub
        PreviewCheck()
    End Sub

    ''' <summary>
    ''' Each overlap handler rebuilds only when its side differs from lExport's current shade. While
    ''' overlap is off lExport holds 0, so changing a disabled combo to a nonzero value still
    ''' triggers a PreviewCheck.
    ''' </summary>
    Private Sub cbOverlapTop_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOverlapTop.SelectedIndexChanged
        If lExport Is Nothing Then Exit Sub
        Dim lShade As Integer
        lShade = GetComboValue(Me.cbOverlapTop)
        If lExport.ShadeTop <> lShade Then
            PreviewCheck()
        End If
    End Sub

    Private Sub cbOverlapLeft_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOverlapLeft.SelectedIndexChanged
        If lExport Is Nothing Then Exit Sub
        Dim lShade As Integer
        lShade = GetComboValue(Me.cbOverlapLeft)
        If lExport.ShadeLeft <> lShade Then
            PreviewCheck()
        End If
    End Sub

    Private Sub cbOverlapRight_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOverlapRight.SelectedIndexChanged
        If lExport Is Nothing Then Exit Sub
        Dim lShade As Integer
        lShade = GetComboValue(Me.cbOverlapRight)
        If lExport.ShadeRight <> lShade Then
            PreviewCheck()
        End If
    End Sub

    Private Sub cbOverlapBottom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOverlapBottom.SelectedIndexChanged
        If lExport Is Nothing Then Exit Sub
        Dim lShade As Integer
        lShade = GetComboValue(Me.cbOverlapBottom)
        If lExport.ShadeBottom <> lShade Then
            PreviewCheck()
        End If
    End Sub

    Private Sub btnBGColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBGColor.Click
        ' Starts the colour dialog on the current background. On OK, SetTheCombo selects the
        ' matching item or recolours the fallback item to the chosen colour.
        Dim lColorDlg As New MRColorDialog
        lColorDlg.AllowFullOpen = True
        lColorDlg.ShowHelp = False
        If Not cmbBGColor.SelectedItem Is Nothing Then
            Dim lCBox As PCSComboColorItem
            lCBox = DirectCast(cmbBGColor.SelectedItem, PCSComboColorItem)
            lColorDlg.Color = lCBox.theColor
        End If
        Dim ldlgresult As DialogResult
        ldlgresult = PCStitchForms.ShowPCSDialog(lColorDlg)
        If ldlgresult = Windows.Forms.DialogResult.OK Then
            SetTheCombo(Me.cmbBGColor, lColorDlg.Color)
        End If
        lColorDlg.Dispose()
        lColorDlg = Nothing
    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Preview()
    End Sub

    ''' <summary>
    ''' The corner boxes are enabled only for a partial area; the preview is then rebuilt if the
    ''' resulting area differs from the last one exported.
    ''' </summary>
    Private Sub cbEntireArea_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEntireArea.CheckedChanged
        Dim fEnabled As Boolean = False
        If Me.cbEntireArea.Checked = False Then
            fEnabled = True
        End If
        Me.lblArea1.Enabled = fEnabled
        Me.lblArea1X.Enabled = fEnabled
        Me.lblArea1Y.Enabled = fEnabled
        Me.txtArea1X.Enabled = fEnabled
        Me.txtArea1Y.Enabled = fEnabled
        Me.lblArea2.Enabled = fEnabled
        Me.lblArea2X.Enabled = fEnabled
        Me.lblArea2Y.Enabled = fEnabled
        Me.txtArea2X.Enabled = fEnabled
        Me.txtArea2Y.Enabled = fEnabled
        AreaPreviewCheck()
    End Sub

    Private Sub txtArea1X_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtArea1X.LostFocus
        AreaPreviewCheck()
    End Sub

    Private Sub txtArea1Y_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtArea1Y.LostFocus
        AreaPreviewCheck()
    End Sub

    Private Sub txtArea2X_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtArea2X.LostFocus
        AreaPreviewCheck()
    End Sub

    Private Sub txtArea2Y_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtArea2Y.LostFocus
        AreaPreviewCheck()
    End Sub

    ''' <summary>
    ''' The four shade combos are enabled only while overlap is on. UpdateExportFields sends zeros
    ''' when it is off, so switching it always calls PreviewCheck.
    ''' </summary>
    Private Sub cbUseOverlap_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbUseOverlap.CheckedChanged
        Dim fEnabled As Boolean = False
        If Me.cbUseOverlap.Checked = True Then
            fEnabled = True
        End If
        Me.lblOverlapLeft.Enabled = fEnabled
        Me.lblOverlapRight.Enabled = fEnabled
        Me.lblOverlapTop.Enabled = fEnabled
        Me.lblOverlapBottom.Enabled = fEnabled
        Me.cbOverlapLeft.Enabled = fEnabled
        Me.cbOverlapRight.Enabled = fEnabled
        Me.cbOverlapTop.Enabled = fEnabled
        Me.cbOverlapBottom.Enabled = fEnabled
        PreviewCheck()
    End Sub

    Private Sub txtBorderSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBorderSize.ValueChanged
        If lExport Is Nothing Then Exit Sub
        ' The decimal box value is compared with lExport's integer border size, so only a real
        ' size change rebuilds.
        If lExport.BorderSize <> Me.txtBorderSize.Value Then
            PreviewCheck()
        End If
    End Sub

    ''' <summary>
    ''' Works out the area the same way UpdateExportFields does and rebuilds only when X, Y, width
    ''' or height differ from lExport's current area, so leaving a corner box unchanged costs
    ''' nothing.
    ''' </summary>
    Private Sub AreaPreviewCheck()
        Dim lPreview As Boolean = False
        Dim lRect As New Rectangle
        If Not lExport Is Nothing Then
            If Me.cbEntireArea.Checked Then
                lRect.X = 0
                lRect.Y = 0
                lRect.Width = lPattern.Width
                lRect.Height = lPattern.Height
            Else
                lRect.X = CInt(Me.txtArea1X.Value) - 1
                lRect.Y = CInt(Me.txtArea1Y.Value) - 1
                lRect.Width = CInt(Me.txtArea2X.Value) - lRect.X
                lRect.Height = CInt(Me.txtArea2Y.Value) - lRect.Y
            End If
            Dim lExportRect As Rectangle
            lExportRect = lExport.AreaToExport()
            If lRect.X <> lExportRect.X Then lPreview = True
            If lRect.Y <> lExportRect.Y Then lPreview = True
            If lRect.Width <> lExportRect.Width Then lPreview = True
            If lRect.Height <> lExportRect.Height Then lPreview = True
            If lPreview = True Then
                PreviewCheck()
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Pushes the current controls into lExport first, because SaveDefaultSettings reads most of
    ''' its values from there.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        UpdateExportFields()
        SaveDefaultSettings()
    End Sub

End Class
