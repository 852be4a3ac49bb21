Module StitchedFonts

    ''' <summary>
    ''' Gives a new font the default pattern properties: an empty 14-count pattern whose one palette entry is black floss.
    ''' </summary>
    Public Sub SetDefaultProperties(ByVal font As aStitchedFont)
        font.theFontPattern = New aPattern With {.Title = "Stitched Font"}
        font.theFontPattern.thePalette.Entries.Add(New PaletteEntry With {.theFloss = New Floss("DMC", "310", "Black", Color.Black)})
    End Sub

    ''' <summary>
    ''' The stitched-font folder: option "StitchedFontPath", else the Fonts folder next to the program.
    ''' </summary>
    Public Function GetStitchedFontPath() As String
        Dim lPath As String = GetOption("StitchedFontPath", "").theString
        If lPath = "" Then lPath = System.IO.Path.Combine(Application.StartupPath, "Fonts")
        Return lPath.TrimEnd(System.IO.Path.DirectorySeparatorChar)
    End Function

    ''' <summary>
    ''' The active pattern's active text run takes the font; with no run, one is made to hold the text tool's font.
    ''' </summary>
    Public Sub PatTools_Text_FontChange(ByVal fontName As String)
        If gActivePattern Is Nothing Then Exit Sub
        If gActivePattern.ActiveTextRun Is Nothing Then gActivePattern.ActiveTextRun = New aTextRun
        gActivePattern.ActiveTextRun.StitchedFontFileNameWithoutExtension = fontName
    End Sub

End Module
