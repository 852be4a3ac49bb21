''' <summary>
''' Texts in the program's language. Only English exists, so each text is itself.
''' </summary>
Module Language
    Public Function CLang(ByVal text As String) As String
        Return text
    End Function
End Module
