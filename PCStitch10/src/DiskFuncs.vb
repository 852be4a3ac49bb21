Module DiskFuncs
    ''' <summary>
    ''' A copy of the name with "_" for every character a file name cannot hold on Windows or here.
    ''' </summary>
    Public Function MakeSafeFileNameCopy(ByVal name As String) As String
        Dim lBad As String = "<>:""/\|?*" & New String(System.IO.Path.GetInvalidFileNameChars())
        Dim lSafe As New System.Text.StringBuilder(name)
        For i As Integer = 0 To lSafe.Length - 1
            If lSafe(i) < " "c OrElse lBad.IndexOf(lSafe(i)) >= 0 Then lSafe(i) = "_"c
        Next
        Return lSafe.ToString()
    End Function
End Module
