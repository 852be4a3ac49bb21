''' <summary>
''' A back-stitch line between two grid corners, in stitches.
''' </summary>
Public Class aBackStitch
    ''' <summary>
    ''' Coordinates are Singles, so an end may fall between grid corners; aPattern.GetTrimRect
    ''' floors the smaller and ceils the larger end to cover whole stitches.
    ''' </summary>
    <System.Xml.Serialization.XmlAttribute()> Public X1 As Single
    <System.Xml.Serialization.XmlAttribute()> Public Y1 As Single
    <System.Xml.Serialization.XmlAttribute()> Public X2 As Single
    <System.Xml.Serialization.XmlAttribute()> Public Y2 As Single
    ''' <summary>
    ''' Index into the pattern's palette entries; aPattern.CountStitches indexes with it directly,
    ''' so it must stay in range.
    ''' </summary>
    <System.Xml.Serialization.XmlAttribute()> Public PaletteIndex As Integer

    ''' <summary>
    ''' XmlSerializer needs this parameterless constructor to rebuild lines when a pattern loads.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal paletteIndex As Integer)
        Me.X1 = x1
        Me.Y1 = y1
        Me.X2 = x2
        Me.Y2 = y2
        Me.PaletteIndex = paletteIndex
    End Sub
End Class
