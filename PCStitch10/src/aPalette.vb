''' <summary>
''' The pattern's palette. A style's symbol is the entry's override for that style, else its
''' default symbol.
''' </summary>
Public Class aPalette
    Public Entries As New List(Of PaletteEntry)

    Public ReadOnly Property EntryCount() As Integer
        Get
            Return Entries.Count
        End Get
    End Property

    Public Function Entry(ByVal i As Integer) As PaletteEntry
        Return Entries(i)
    End Function

    Public Function TheSymbol(ByVal i As Integer, ByVal style As aStitch.StitchStyle) As aSymbol
        Dim lPE As PaletteEntry = Entries(i)
        For Each s As aSymbol In lPE.StyleSymbols
            If s.Style = style And style <> aStitch.StitchStyle.Def Then Return s
        Next
        Return lPE.Symbol
    End Function

    Public Function theFont(ByVal i As Integer, ByVal style As aStitch.StitchStyle, ByVal size As Integer) As Font
        Return New Font(TheSymbol(i, style).FontName, size, FontStyle.Regular)
    End Function
End Class

''' <summary>
''' A symbol character in a font; Style is the stitch style it overrides (Def for the default).
''' </summary>
Public Class aSymbol
    Public TheSymbolCharacter As Char = "X"c
    Public FontName As String = "Arial"
    Public Style As aStitch.StitchStyle = aStitch.StitchStyle.Def
End Class
