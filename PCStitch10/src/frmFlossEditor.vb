''' <summary>
''' Edits the floss color lists held in gFlossLists. A combo box picks a list, the ucAvList control
''' shows its flosses, and buttons open dialogs that add, edit or delete flosses, change a list's
''' properties or its mappings, or create and delete whole lists. Each floss or property change sets
''' ListChanged. Switching lists or closing the form then asks whether to save the list with
''' SaveToFile or reload it from mFileName. The chosen list, the sort order and the list style are
''' stored as AvailList options, and on close each pnlAvailList in the main form is reloaded.
''' </summary>
Public Class frmFlossEditor
    ''' <summary>
    ''' The list currently shown. It is assigned to ucAvList as well, so edits made through either
    ''' reference change the same object, and the save-or-revert prompt acts on it.
    ''' </summary>
    Private theColorList As ColorList
    Private AttachedTheSkinFramework As Boolean = False
    ''' <summary>
    ''' Set by adding, editing or deleting a floss or by changing list properties. It is cleared
    ''' only after the save-or-revert prompt on a list switch, or when the list is deleted.
    ''' </summary>
    Private ListChanged As Boolean = False

    Private Sub frmFlossEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' On close, edits are either written with SaveToFile("") or dropped by reloading the list
        ' from its own file. With no recorded change, the selected list is still reloaded from
        ' disk.
        If (ListChanged) Then
            If (PCSMessage(PCSMessageID.FLOSSEDIT_LISTCHANGED, cmbFlossList.Text.Trim, "") = MessageResponse.Yes) Then
                gFlossLists.GetColorList(cmbFlossList.SelectedIndex).SaveToFile("")
            Else
                gFlossLists.GetColorList(cmbFlossList.SelectedIndex).LoadFromFile(gFlossLists.GetColorList(cmbFlossList.SelectedIndex).mFileName)
            End If
        ElseIf cmbFlossList.SelectedIndex <> -1 Then
            gFlossLists.GetColorList(cmbFlossList.SelectedIndex).LoadFromFile(gFlossLists.GetColorList(cmbFlossList.SelectedIndex).mFileName)
        End If
        ' Runs after the save or revert, so the main window's available-list panels reload from
        ' the lists' final state.
        FixAvailPanel()
    End Sub

    Private Sub frmFlossEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        HelpProvider1.HelpNamespace = PCSHelp.HELP_FILE
        HelpProvider1.SetHelpKeyword(Me, "The_Floss_Editor.htm")

        InitializeControls()
    End Sub

    Public Sub SkinChanged()
        PCSSkinFormVisibleChange(Me)
        ucAvList.RefreshDisplay()
    End Sub

    Private Sub frmFlossEditor_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible = True Then
            AttachedTheSkinFramework = True
            SkinChanged()
            ucAvList.RefreshDisplay()
        End If
    End Sub

    Public Sub InitializeControls()
        Dim lFlossList As String
        Dim li As PCSComboItem
        Dim lSortType, i As Integer

        ' "DMC" is the fallback key when no DefaultType option is stored; LoadCombo preselects the
        ' list with that key.
        lFlossList = (GetOption(PCSPanels.AvailList, "DefaultType", "DMC")).theString

        gFlossLists.LoadCombo(cmbFlossList, lFlossList, PaletteEntry.PaletteEntryType.Unknown)

        cmbSortBy.Items.Clear()
        cmbSortBy.Items.Add(New PCSComboItem(0, Language.CLang("Floss ID")))
        cmbSortBy.Items.Add(New PCSComboItem(1, Language.CLang("Description")))
        cmbSortBy.Items.Add(New PCSComboItem(2, Language.CLang("Color")))

        ' The stored key is matched against each item's Key. For example, a SortType of 2 selects
        ' "Color" at index 2. Setting SelectedIndex fires cmbSortBy_SelectedIndexChanged, which
        ' sorts ucAvList and writes the option back.
        lSortType = (GetOption(PCSPanels.AvailList, "SortType", 0)).theNumber
        For i = 0 To cmbSortBy.Items.Count - 1
            li = cmbSortBy.Items.Item(i)
            If li.Key = lSortType Then
                cmbSortBy.SelectedIndex = i
                ' Setting i to Count ends the loop after the first match, because Next raises i
                ' past Count - 1.
                i = cmbSortBy.Items.Count
            End If
        Next i

        cmbListStyle.Items.Clear()
        cmbListStyle.Items.Add(New PCSComboItem(0, Language.CLang("Color Only")))
        cmbListStyle.Items.Add(New PCSComboItem(1, Language.CLang("Color and ID")))
        cmbListStyle.Items.Add(New PCSComboItem(2, Language.CLang("Color, ID, and Description")))

        ' lSortType is reused here for the list style. The fallback of 1 selects "Color and ID".
        lSortType = (GetOption(PCSPanels.AvailList, "ListStyle", 1)).theNumber
        For i = 0 To cmbListStyle.Items.Count - 1
            li = cmbListStyle.Items.Item(i)
            If li.Key = lSortType Then
                cmbListStyle.SelectedIndex = i
                i = cmbListStyle.Items.Count
            End If
        Next i

        UpdateEnabledStatus()
    End Sub

    Private Sub cmbFlossList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFlossList.SelectedIndexChanged
        Dim li As PCSComboItem

        ' A SelectedIndex of -1 occurs while the combo is cleared or reloaded and is ignored.
        If cmbFlossList.SelectedIndex <> -1 Then
            ' The prompt must come before theColorList is reassigned, because at this point it
            ' still refers to the list being left.
            If (ListChanged) Then
                If (PCSMessage(PCSMessageID.FLOSSEDIT_LISTCHANGED, theColorList.Description.Trim, "") = MessageResponse.Yes) Then
                    theColorList.SaveToFile("")
                Else
                    theColorList.LoadFromFile(theColorList.mFileName)
                End If
                ListChanged = False
            End If

            li = CType(cmbFlossList.SelectedItem, PCSComboItem)
            theColorList = gFlossLists.GetColorList(li.KeyString)
            ucAvList.theColorList = theColorList
            ' The selection and hover indices are reset because indices from the previous list
            ' have no meaning in the new one. The floss buttons are disabled to match.
            ucAvList.SelectedIndex = -1
            ucAvList.mOverIndex = -1

            btnDelFloss.Enabled = False
            btnEditFloss.Enabled = False

            ucAvList.RefreshDisplay()
            ' Saves the chosen key so the next InitializeControls preselects the same list.
            SetOption(PCSPanels.AvailList, "DefaultType", li.KeyString)
        End If
    End Sub

    Private Sub cmbSortBy_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSortBy.SelectedIndexChanged
        Dim li As PCSComboItem
        Dim lValue As String

        ' The list is re-sorted even when nothing is selected, but the option is saved only when
        ' an item is selected.
        ucAvList.SortTheList(cmbSortBy)
        If cmbSortBy.SelectedItem IsNot Nothing Then
            li = CType(cmbSortBy.SelectedItem, PCSComboItem)
            lValue = li.Key.ToString
            SetOption(PCSPanels.AvailList, "SortType", lValue)
        End If

    End Sub

    Private Sub cmbListStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbListStyle.SelectedIndexChanged
        Dim li As PCSComboItem
        Dim lValue As String

        ' Fires when InitializeControls sets SelectedIndex, so the stored style is applied to
        ' ucAvList and written back at startup.
        li = CType(cmbListStyle.SelectedItem, PCSComboItem)

        ucAvList.ListStyle = li.Key
        lValue = li.Key.ToString
        SetOption(PCSPanels.AvailList, "ListStyle", lValue)
    End Sub

    Private Function VisibleTextBrush(ByVal lBackGroundColor As Color) As System.Drawing.Brush
        Dim lBrightness As Single

        lBrightness = lBackGroundColor.GetBrightness

        ' GetBrightness returns HSL lightness from 0 to 1. Yellow (255,255,0) gives 0.5, so the
        ' text is black. Navy (0,0,128) gives about 0.25, so the text is white.
        If lBrightness >= 0.5 Then
            Return Brushes.Black
        Else
            Return Brushes.White
        End If
    End Function

    Private Sub btnNewFlossList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewFlossList.Click
        Dim frmFlossListProperties As New frmFlossListProperties

        frmFlossListProperties.CreateNew = True

        frmFlossListProperties.ShowDialog()
        If (Not frmFlossListProperties.Cancel) Then
            ' On success, gFlossLists is replaced by a new AvailableColors instance. The combo is
            ' then reloaded, selecting the key returned by the dialog.
            gFlossLists = New AvailableColors
            gFlossLists.LoadCombo(cmbFlossList, frmFlossListProperties.ListKey, PaletteEntry.PaletteEntryType.Unknown)
        End If
        frmFlossListProperties.Close()
        FixAppFocus()
    End Sub

    Private Sub btnListProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListProperties.Click
        Dim frmFlossListProperties As New frmFlossListProperties
        Dim index As Integer

        frmFlossListProperties.CreateNew = False
        ' The index is kept because LoadCombo with "NONE" rebuilds the items, and reselecting
        ' restores the same list. ListChanged is set after that reselect, so the reload prompts
        ' only if edits were already pending.
        index = cmbFlossList.SelectedIndex
        frmFlossListProperties.theList = gFlossLists.GetColorList(cmbFlossList.SelectedIndex)

        frmFlossListProperties.ShowDialog()
        If (Not frmFlossListProperties.Cancel) Then
            gFlossLists.LoadCombo(cmbFlossList, "NONE", PaletteEntry.PaletteEntryType.Unknown)
            cmbFlossList.SelectedIndex = index
            ListChanged = True
        End If
        frmFlossListProperties.Close()
        FixAppFocus()
    End Sub

    Private Sub cmdDelFlossList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelFlossList.Click

        If (PCSMessage(PCSMessageID.FLOSSEDIT_DELETE_LIST, cmbFlossList.Text, "") = MessageResponse.Yes) Then

            ' Cleared first so that selecting another list after the delete does not offer to save
            ' the deleted one.
            ListChanged = False

            gFlossLists.DeleteFlossList(cmbFlossList.SelectedIndex)
            gFlossLists.LoadCombo(cmbFlossList, "NONE", PaletteEntry.PaletteEntryType.Unknown)
            If (cmbFlossList.Items.Count > 0) Then
                ' Selects the first remaining list. With none left, UpdateEnabledStatus disables
                ' the list buttons.
                cmbFlossList.SelectedIndex = 0
            End If

            UpdateEnabledStatus()
        End If

    End Sub

    ''' <summary>
    ''' The list-level buttons need a selected list, and the floss-level buttons need a selected row
    ''' in ucAvList.
    ''' </summary>
    Public Sub UpdateEnabledStatus()
        If cmbFlossList.SelectedIndex <> -1 Then
            btnListProperties.Enabled = True
            cmdDelFlossList.Enabled = True
            btnEditMappings.Enabled = True
            btnAddFloss.Enabled = True
        Else
            btnListProperties.Enabled = False
            cmdDelFlossList.Enabled = False
            btnEditMappings.Enabled = False
            btnAddFloss.Enabled = False
        End If

        If ucAvList.SelectedIndex <> -1 Then
            btnDelFloss.Enabled = True
            btnEditFloss.Enabled = True
        Else
            btnDelFloss.Enabled = False
            btnEditFloss.Enabled = False
        End If
    End Sub

    Private Sub btnAddFloss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFloss.Click
        Dim frmFlossDetails As New frmFlossDetails

        frmFlossDetails.AddNew = True
        frmFlossDetails.theList = gFlossLists.GetColorList(cmbFlossList.SelectedIndex)

        frmFlossDetails.ShowDialog()
        If (Not frmFlossDetails.Cancel) Then
            ' Re-sorts with the current sort choice so the new floss appears in its sorted place.
            ucAvList.SortTheList(cmbSortBy)
            ListChanged = True
        End If
        frmFlossDetails.Close()
        FixAppFocus()
    End Sub

    Private Sub btnEditFloss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditFloss.Click
        Dim frmFlossDetails As New frmFlossDetails

        frmFlossDetails.AddNew = False
        frmFlossDetails.theList = gFlossLists.GetColorList(cmbFlossList.SelectedIndex)
        ' ucAvList.SelectedIndex can index the list through GetFloss because ucAvList displays
        ' that same ColorList.
        frmFlossDetails.theFloss = frmFlossDetails.theList.GetFloss(ucAvList.SelectedIndex)

        frmFlossDetails.ShowDialog()
        If (Not frmFlossDetails.Cancel) Then
            ucAvList.SortTheList(cmbSortBy)
            ListChanged = True
        End If
        frmFlossDetails.Close()
        FixAppFocus()
    End Sub

    Private Sub btnDelFloss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelFloss.Click
        Dim lList As ColorList

        lList = gFlossLists.GetColorList(cmbFlossList.SelectedIndex)

        ' The floss's Description is shown in the confirmation prompt before it is removed at the
        ' same index.
        If (PCSMessage(PCSMessageID.FLOSSEDIT_DELETE_FLOSS, lList.GetFloss(ucAvList.SelectedIndex).Description, "") = MessageResponse.Yes) Then
            lList.RemoveFloss(ucAvList.SelectedIndex)
            ucAvList.SortTheList(cmbSortBy)
            UpdateEnabledStatus()
            ListChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Mapping edits do not set ListChanged, so closing the form does not prompt for them.
    ''' </summary>
    Private Sub btnEditMappings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditMappings.Click
        Dim frmFlossMappings As New frmFlossMappings

        frmFlossMappings.srcList = gFlossLists.GetColorList(cmbFlossList.SelectedIndex)

        frmFlossMappings.ShowDialog()
        frmFlossMappings.Close()
        FixAppFocus()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub ucAvList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ucAvList.MouseDown
        ' Each mouse press in the list re-evaluates the floss buttons from ucAvList.SelectedIndex.
        UpdateEnabledStatus()
    End Sub

    Private Sub FixAvailPanel()
        Dim lcurPanel As System.Windows.Forms.UserControl

        ' Only panels of type pnlAvailList are reloaded; other panels are skipped.
        For Each lcurPanel In gfrmMainForm.ThePanels
            If TypeOf (lcurPanel) Is pnlAvailList Then
                CType(lcurPanel, pnlAvailList).ReloadAvList()
            End If
        Next
    End Sub

End Class
