''' <summary>
''' Handles its own base Load event with a handler that does nothing.
''' </summary>
Public Class ucCategories

    Private Sub ucCategories_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
