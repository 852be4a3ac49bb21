''' <summary>
''' One letter of a stitched font: the columns Left to Left + Width - 1 of the font pattern.
''' </summary>
Public Class aGlyph
    Public Letter As String = ""
    Public Left As Integer
    Public Width As Integer
End Class

''' <summary>
''' A font whose letters are stitched glyphs, all kept side by side in theFontPattern.
''' The .STF file is this object as XML (XmlSerializer).
''' </summary>
Public Class aStitchedFont
    Public theFontPattern As New aPattern
    Public Glyphs As New List(Of aGlyph)
    ''' <summary>When True, loading keeps the glyph list only and leaves theFontPattern empty.</summary>
    <System.Xml.Serialization.XmlIgnore()> Public QuickLoad As Boolean
    Private mFileName As String = ""

    ''' <summary>
    ''' Reads the font from fileName (which becomes its own file). A missing file leaves the font as it is.
    ''' </summary>
    Public Sub Initialize(ByVal fileName As String)
        mFileName = fileName
        If Not System.IO.File.Exists(fileName) Then Exit Sub
        Dim lFont As aStitchedFont
        Using lStream As New System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            lFont = CType(New System.Xml.Serialization.XmlSerializer(GetType(aStitchedFont)).Deserialize(lStream), aStitchedFont)
        End Using
        Glyphs = lFont.Glyphs
        theFontPattern = If(QuickLoad, New aPattern, lFont.theFontPattern)
    End Sub

    ''' <summary>
    ''' Same as Initialize; the index is not used (callers pass 0).
    ''' </summary>
    Public Sub Load(ByVal fileName As String, ByVal index As Integer)
        Initialize(fileName)
    End Sub

    ''' <summary>
    ''' Writes the font to fileName, or to its own file when fileName is "". The two numbers are not stored (callers pass 0).
    ''' </summary>
    Public Sub Save(ByVal fileName As String, ByVal id1 As Integer, ByVal id2 As Integer)
        If fileName <> "" Then mFileName = fileName
        Using lStream As New System.IO.FileStream(mFileName, System.IO.FileMode.Create)
            Call New System.Xml.Serialization.XmlSerializer(GetType(aStitchedFont)).Serialize(lStream, Me)
        End Using
    End Sub

    ''' <summary>
    ''' A 95 x 33 sample of the glyphs, drawn through PCSPatternExport and scaled to the sample's height
    ''' (blank when the font has no stitches).
    ''' </summary>
    Public Function BuildSampleImage() As Bitmap
        Dim lSample As New Bitmap(95, 33)
        Using g As Graphics = Graphics.FromImage(lSample)
            g.Clear(Color.White)
            If theFontPattern Is Nothing OrElse theFontPattern.Width = 0 OrElse theFontPattern.Height = 0 Then Return lSample
            Using lExport As New PCSPatternExport
                lExport.thePattern = theFontPattern
                lExport.StitchsDisplayAs = aPattern.StitchesRenderAs.SolidBlocks
                lExport.LinesPrintAs = aPattern.LinesRenderAs.FlossColorsNoStyle
                lExport.BackgroundColor = Color.White
                lExport.DisplayGridLines = False
                lExport.AreaToExport = New Rectangle(-1, -1, theFontPattern.Width + 2, theFontPattern.Height + 2) 'a cell round the glyphs keeps edge lines whole
                lExport.BuildImage()
                Dim lScale As Single = 31.0F / lExport.theImage.Height
                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                g.DrawImage(lExport.theImage, 1, 1, lExport.theImage.Width * lScale, 31.0F)
            End Using
        End Using
        Return lSample
    End Function
End Class
