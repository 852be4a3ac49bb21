''' <summary>
''' Shows each floss of srcList beside the closest-coloured floss of another list the user picks.
''' No list is changed.
''' </summary>
Public Class frmFlossMappings
    Inherits Form

    ''' <summary>
    ''' Must be set before the form loads; Load and ShowMappings both read it.
    ''' </summary>
    Public srcList As ColorList
    Friend WithEvents cmbTarget As New ComboBox
    Friend lvMap As New ListView
    Private btnClose As New Button

    Public Sub New()
        Text = Language.CLang("Floss Mappings")
        MinimizeBox = False : ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(520, 400)
        Controls.Add(New Label With {.Text = Language.CLang("Map to:"), .Location = New Point(12, 15), .AutoSize = True})
        cmbTarget.DropDownStyle = ComboBoxStyle.DropDownList
        cmbTarget.SetBounds(80, 12, 250, 21)
        lvMap.SetBounds(12, 44, 496, 315)
        lvMap.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        lvMap.View = View.Details
        lvMap.FullRowSelect = True
        ' The unnamed columns are 40 wide and hold colour swatches; ID columns are 70 wide and
        ' descriptions 110.
        For Each lCol As String In {"ID", "Description", "", "Closest ID", "Description", ""}
            lvMap.Columns.Add(Language.CLang(lCol), If(lCol = "", 40, If(lCol.EndsWith("ID"), 70, 110)))
        Next
        btnClose.Text = Language.CLang("Close") : btnClose.SetBounds(433, 367, 75, 23)
        btnClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnClose.DialogResult = DialogResult.Cancel
        CancelButton = btnClose
        Controls.AddRange(New Control() {cmbTarget, lvMap, btnClose})
    End Sub

    Private Sub frmFlossMappings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        gFlossLists.LoadCombo(cmbTarget, "NONE", PaletteEntry.PaletteEntryType.Unknown)
        ' Counts down so RemoveAt does not shift an item past the loop; the source list is removed
        ' so it is never mapped to itself.
        For i As Integer = cmbTarget.Items.Count - 1 To 0 Step -1
            If CType(cmbTarget.Items(i), PCSComboItem).KeyString = srcList.Key Then cmbTarget.Items.RemoveAt(i)
        Next
        ' Setting SelectedIndex from -1 to 0 raises SelectedIndexChanged, which calls
        ' ShowMappings; with no other list, it is called directly so the source flosses still show
        ' without mapping columns.
        If cmbTarget.Items.Count > 0 Then cmbTarget.SelectedIndex = 0 Else ShowMappings()
    End Sub

    Private Sub cmbTarget_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTarget.SelectedIndexChanged
        ShowMappings()
    End Sub

    ''' <summary>
    ''' The closest floss is the one at the smallest RGB distance; Nothing for an empty list.
    ''' </summary>
    Private Shared Function ClosestFloss(ByVal c As Color, ByVal target As ColorList) As Floss
        If target Is Nothing OrElse target.Count = 0 Then Return Nothing
        ' Squared distance orders the same as true distance. CInt makes the difference an Integer
        ' so it can go negative. For red (255, 0, 0), a floss at (250, 10, 0) scores 125 and one
        ' at (200, 0, 0) scores 3025, so the first wins; ties keep list order.
        Return target.Flosses.OrderBy(Function(f) (CInt(f.Color.R) - c.R) ^ 2 + (CInt(f.Color.G) - c.G) ^ 2 + (CInt(f.Color.B) - c.B) ^ 2).First
    End Function

    Private Sub ShowMappings()
        Dim lTarget As ColorList = Nothing
        Dim lItem As ListViewItem
        Dim lTo As Floss

        ' With nothing selected lTarget stays Nothing, ClosestFloss returns Nothing and only the
        ' source columns are filled.
        If cmbTarget.SelectedItem IsNot Nothing Then lTarget = gFlossLists.GetColorList(CType(cmbTarget.SelectedItem, PCSComboItem).KeyString)
        lvMap.BeginUpdate()
        lvMap.Items.Clear()
        For Each lFloss As Floss In srcList.Flosses
            lTo = ClosestFloss(lFloss.Color, lTarget)
            lItem = lvMap.Items.Add(lFloss.ManufacturerID)
            ' Needed for the swatch sub-items' BackColor to be drawn instead of the row's style.
            lItem.UseItemStyleForSubItems = False
            lItem.SubItems.Add(lFloss.Description)
            lItem.SubItems.Add("").BackColor = lFloss.Color
            If lTo IsNot Nothing Then
                lItem.SubItems.Add(lTo.ManufacturerID)
                lItem.SubItems.Add(lTo.Description)
                lItem.SubItems.Add("").BackColor = lTo.Color
            End If
        Next
        lvMap.EndUpdate()
    End Sub
End Class
