''' <summary>
''' The login control. The skin walk colours each of its Holders panels.
''' </summary>
Public Class ucLogin
    Inherits UserControl

    Public Holders As New List(Of Panel)
End Class
