''' <summary>
''' The Available Colors panel: the list the AvailList "DefaultType" option names, in the saved
''' list style and sort order.
''' </summary>
Public Class pnlAvailList
    Inherits UserControl

    Private lblTitle As New Label
    Private ucAvList As New ucAvailList

    Public Sub New()
        ucAvList.Dock = DockStyle.Fill
        lblTitle.Dock = DockStyle.Top
        lblTitle.Height = 18
        Controls.Add(ucAvList)
        Controls.Add(lblTitle)
    End Sub

    Private Sub pnlAvailList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ReloadAvList()
    End Sub

    ''' <summary>
    ''' The panel sorts its own copy of the list, so the editor's order is left alone.
    ''' </summary>
    Public Sub ReloadAvList()
        Dim lList As ColorList

        If gFlossLists Is Nothing Then Exit Sub
        lList = gFlossLists.GetColorList(GetOption(PCSPanels.AvailList, "DefaultType", "DMC").theString)
        If lList IsNot Nothing Then lList = New ColorList With {.Key = lList.Key, .Description = lList.Description, .Flosses = New List(Of Floss)(lList.Flosses)}
        ucAvList.ListStyle = GetOption(PCSPanels.AvailList, "ListStyle", 1).theNumber
        ucAvList.SortBy(GetOption(PCSPanels.AvailList, "SortType", 0).theNumber)
        ucAvList.theColorList = lList
        ucAvList.SelectedIndex = -1
        lblTitle.Text = If(lList Is Nothing, "", lList.Description)
        ucAvList.RefreshDisplay()
    End Sub
End Class
