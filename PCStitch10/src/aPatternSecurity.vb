''' <summary>
''' Who may do what with a pattern: read-only password, licence holder and the site IDs the
''' pattern came with.
''' </summary>
Public Class aPatternSecurity
    Enum enSiteSource
        PCStitchContent
        PatternPieces
        PatternsOnline
        PCSUserGroup
    End Enum

    Public Class SiteID
        Public ID1, ID2, ID3, ID4 As Integer
        Public Text As String = ""
        Public Source As enSiteSource
    End Class

    Public LicensedTo As String = ""
    Public ROPword As String = ""
    Public IsReadOnly As Boolean
    Public IDs As New List(Of SiteID)

    Public Sub AddIDs(ByVal id1 As Integer, ByVal id2 As Integer, ByVal id3 As Integer, ByVal id4 As Integer, ByVal text As String, ByVal source As enSiteSource)
        IDs.Add(New SiteID With {.ID1 = id1, .ID2 = id2, .ID3 = id3, .ID4 = id4, .Text = text, .Source = source})
    End Sub

    Public Sub ClearIDSFrom(ByVal source As enSiteSource)
        IDs.RemoveAll(Function(s) s.Source = source)
    End Sub

    ''' <summary>
    ''' False for a read-only pattern, one licensed to someone, or one carrying IDs of a commercial
    ''' source; msg then tells why.
    ''' </summary>
    Public Function IsShareable(ByVal userID As Integer, ByRef msg As String) As Boolean
        If IsReadOnly Then
            msg = "This pattern is read-only and cannot be shared."
        ElseIf LicensedTo <> "" Then
            msg = "This pattern is licensed to " & LicensedTo & " and cannot be shared."
        ElseIf IDs.Exists(Function(s) s.Source <> enSiteSource.PCSUserGroup) Then
            msg = "This pattern comes from a commercial source and cannot be shared."
        Else
            Return True
        End If
        Return False
    End Function
End Class
