''' <summary>
''' A library of patterns. Only the type is needed so far.
''' </summary>
Public Class aLibrary
End Class
