''' <summary>
''' A cross-stitch pattern. Saved as its own XML (.pcsx) through XmlSerializer.
''' </summary>
Public Class aPattern
    Enum StitchesRenderAs
        SolidBlocks = 1
        Symbols = 2
        VirtualStitches = 3
        Stitches = 5
        BlocksAndSymbols = 7
    End Enum
    Enum LinesRenderAs
        SymbolColorsWithStyle = 1
        SymbolColorsNoStyle = 2
        FlossColorsWithStyle = 3
        FlossColorsNoStyle = 4
        None = 5
    End Enum
    Enum StitchCounts
        Stitches = 1
        Lines = 2
    End Enum

    Public Title As String = ""
    Public Author As String = ""
    Public Company As String = ""
    Public Copyright As String = ""
    Public Fabric As String = ""
    Public Instructions As String = ""
    Public Width As Integer
    Public Height As Integer
    Public ClothCountX As Integer = 14
    Public ClothCountY As Integer = 14
    ''' <summary>
    ''' Not written to the file; Save and Load set it from the file name they were given.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> Public thePath As String = ""
    <System.Xml.Serialization.XmlIgnore()> Public ActiveTextRun As aTextRun
    Public thePalette As New aPalette
    Public theNotes As New List(Of aNote)
    Public Security As New aPatternSecurity
    Public Stitches As New List(Of aStitch)
    Public Lines As New List(Of aBackStitch)

    ''' <summary>
    ''' The smallest rectangle of whole stitches holding every stitch and line; Empty when there is
    ''' none.
    ''' </summary>
    Public Function GetTrimRect() As Rectangle
        ' Starts Empty, and AddRect replaces an Empty rectangle instead of uniting with it, so the
        ' result is not pulled toward (0, 0). Stitches at (3, 4) and (5, 2) give (3, 2, 3, 3).
        Dim r As Rectangle = Rectangle.Empty
        For Each s As aStitch In Stitches
            r = AddRect(r, New Rectangle(s.X, s.Y, 1, 1))
        Next
        For Each l As aBackStitch In Lines
            ' A line from (2.5, 1) to (4, 1) gives x1 = 2, x2 = 4 and y1 = y2 = 1; Math.Max keeps
            ' its height at one cell, giving (2, 1, 2, 1).
            Dim x1 As Integer = CInt(Math.Floor(Math.Min(l.X1, l.X2))), y1 As Integer = CInt(Math.Floor(Math.Min(l.Y1, l.Y2)))
            Dim x2 As Integer = CInt(Math.Ceiling(Math.Max(l.X1, l.X2))), y2 As Integer = CInt(Math.Ceiling(Math.Max(l.Y1, l.Y2)))
            r = AddRect(r, New Rectangle(x1, y1, Math.Max(x2 - x1, 1), Math.Max(y2 - y1, 1)))
        Next
        Return r
    End Function

    Private Shared Function AddRect(ByVal r As Rectangle, ByVal n As Rectangle) As Rectangle
        If r.IsEmpty Then Return n
        Return Rectangle.Union(r, n)
    End Function

    ''' <summary>
    ''' Refreshes every palette entry's stitch counts (per style) and line count.
    ''' </summary>
    Public Sub CountStitches()
        ' Counts are zeroed first so calling this again does not add to the last totals.
        For Each pe As PaletteEntry In thePalette.Entries
            Array.Clear(pe.lCounts, 0, pe.lCounts.Length)
            pe.lLineCount = 0
        Next
        For Each s As aStitch In Stitches
            ' Style indexes lCounts, which has a slot for each style from Def to Bead; a
            ' PaletteIndex outside the palette throws here.
            thePalette.Entry(s.PaletteIndex).lCounts(s.Style) += 1
        Next
        For Each l As aBackStitch In Lines
            thePalette.Entry(l.PaletteIndex).lLineCount += 1
        Next
    End Sub

    ''' <summary>
    ''' An entry's stitches of every style, or its lines, as last counted by CountStitches.
    ''' </summary>
    Public Function GetStitchCount(ByVal kind As StitchCounts, ByVal entryIndex As Integer) As Integer
        Dim pe As PaletteEntry = thePalette.Entry(entryIndex)
        If kind = StitchCounts.Lines Then Return pe.lLineCount
        ' Sums every style's slot, the Def slot included.
        Return pe.lCounts.Sum()
    End Function

    Public Sub Save(ByVal fileName As String)
        ' FileMode.Create overwrites an existing file.
        Using fs As New System.IO.FileStream(fileName, System.IO.FileMode.Create)
            Dim ser As New System.Xml.Serialization.XmlSerializer(GetType(aPattern))
            ser.Serialize(fs, Me)
        End Using
        ' Set only after serializing succeeds, so a failed save keeps the old path.
        thePath = fileName
    End Sub

    Public Shared Function Load(ByVal fileName As String) As aPattern
        Dim p As aPattern
        Using fs As New System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Dim ser As New System.Xml.Serialization.XmlSerializer(GetType(aPattern))
            p = CType(ser.Deserialize(fs), aPattern)
        End Using
        p.thePath = fileName
        Return p
    End Function
End Class
