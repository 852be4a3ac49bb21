''' <summary>
''' The Available Colors panel: the list the AvailList "DefaultType" option names, in the saved
''' list style and sort order.
''' </summary>
Public Class pnlAvailList
    Inherits UserControl

    Private lblTitle As New Label
    Private ucAvList As New ucAailList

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

    Public Sub ReloadAvList()
        If gFlossLists Is Nothing Then Exit Sub
        ucAvList.ListStyle = GetOption(PCSPanels.AvailList, "ListStyle", 1).theNumber
        ucAvList.SortBy(GetOption(PCSPanels.AvailList, "SortType", 0).theNumber)
        ucAvList.theColorList = gFlossLists.GetColorList(GetOption(PCSPanels.AvailList, "DefaultType", "DMC").theString)
        ucAvList.SelectedIndex = -1
        lblTitle.Text = If(ucAvList.theColorList Is Nothing, "", ucAvList.theColorList.Description)
        ucAvList.RefreshDisplay()
    End Sub
End Class
