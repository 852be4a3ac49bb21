''' <summary>
''' A run of text typed with the text tool; it remembers the stitched font it is written in.
''' </summary>
Public Class aTextRun
    ''' <summary>Base name of the font's .STF file in the stitched-font folder.</summary>
    Public StitchedFontFileNameWithoutExtension As String = ""
End Class
