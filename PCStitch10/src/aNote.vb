''' <summary>
''' A pattern note, kept as RTF.
''' </summary>
Public Class aNote
    Public theRTFText As String = ""
End Class
