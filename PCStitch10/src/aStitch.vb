''' <summary>
''' One stitch in cell (X, Y). Part picks the quarter (0 TL, 1 TR, 2 BL, 3 BR) of 3/4, 1/4 and petite
''' stitches, and the slant of a half stitch (0 "/", 1 "\").
''' </summary>
Public Class aStitch
    Enum StitchStyle
        Def = 0
        FullStitch
        ThreeQuarter
        Quarter
        Half
        Petite
        Fnot
        Bead
    End Enum
    <System.Xml.Serialization.XmlAttribute()> Public X As Integer
    <System.Xml.Serialization.XmlAttribute()> Public Y As Integer
    <System.Xml.Serialization.XmlAttribute()> Public Style As StitchStyle = StitchStyle.FullStitch
    <System.Xml.Serialization.XmlAttribute()> Public Part As Integer
    <System.Xml.Serialization.XmlAttribute()> Public PaletteIndex As Integer

    Public Sub New()
    End Sub

    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal style As StitchStyle, ByVal paletteIndex As Integer, Optional ByVal part As Integer = 0)
        Me.X = x
        Me.Y = y
        Me.Style = style
        Me.PaletteIndex = paletteIndex
        Me.Part = part
    End Sub
End Class
