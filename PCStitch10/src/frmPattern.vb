''' <summary>
''' The MDI child window showing one pattern in a ucPattern.
''' </summary>
Public Class frmPattern
    Inherits Form

    Friend WithEvents ucPattern1 As New ucPattern

    Public Sub New(ByVal thePattern As aPattern)
        ucPattern1.Dock = DockStyle.Fill
        Controls.Add(ucPattern1)
        ' Setting Pattern renders the pattern image inside ucPattern, so this happens in the
        ' constructor before the window is shown.
        ucPattern1.Pattern = thePattern
        Size = New Size(640, 480)
        ' An empty Title falls back to the file name of thePath.
        Text = If(thePattern.Title <> "", thePattern.Title, System.IO.Path.GetFileName(thePattern.thePath))
    End Sub

    Private Sub frmPattern_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        ' Activating a window makes its pattern the one that menu commands act on.
        gActivePattern = ucPattern1.Pattern
    End Sub

    Private Sub frmPattern_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the active pattern only if it still belongs to this window, so closing a
        ' background window leaves another window's pattern active.
        If gActivePattern Is ucPattern1.Pattern Then gActivePattern = Nothing
    End Sub
End Class
