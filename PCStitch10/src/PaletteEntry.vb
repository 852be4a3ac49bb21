''' <summary>
''' One palette colour: a floss (optionally blended with a second one) or a bead, its default
''' symbol and per-style symbol overrides. The counts are filled by aPattern.CountStitches.
''' </summary>
Public Class PaletteEntry
    Enum PaletteEntryType
        Unknown = 0
        Floss = 1
        Bead = 2
    End Enum
    Public ItemType As PaletteEntryType = PaletteEntryType.Floss
    Public theFloss As New Floss
    Public theBlend As Floss
    Public Symbol As New aSymbol
    Public StyleSymbols As New List(Of aSymbol)
    Friend lCounts(aStitch.StitchStyle.Bead) As Integer
    Friend lLineCount As Integer

    Public ReadOnly Property IsBlended() As Boolean
        Get
            Return theBlend IsNot Nothing
        End Get
    End Property

    Public Function StitchCount(ByVal style As aStitch.StitchStyle) As Integer
        Return lCounts(style)
    End Function
End Class
