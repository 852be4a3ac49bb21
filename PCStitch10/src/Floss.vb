''' <summary>
''' A thread (or bead) colour of a manufacturer's list. Color is saved through Argb.
''' </summary>
Public Class Floss
    ''' <summary>
    ''' Color is skipped by XML serialization, so its value is saved and restored through Argb
    ''' instead; a Black floss is written as -16777216.
    ''' </summary>
    Public Manufacturer As String = ""
    Public ManufacturerID As String = ""
    Public Description As String = ""
    <System.Xml.Serialization.XmlIgnore()> Public Color As System.Drawing.Color = System.Drawing.Color.Black

    ''' <summary>
    ''' Packs Color, alpha included, into one integer and unpacks it again.
    ''' </summary>
    Public Property Argb() As Integer
        Get
            Return Color.ToArgb
        End Get
        Set(ByVal value As Integer)
            Color = System.Drawing.Color.FromArgb(value)
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal manufacturer As String, ByVal id As String, ByVal description As String, ByVal color As Color)
        Me.Manufacturer = manufacturer
        Me.ManufacturerID = id
        Me.Description = description
        Me.Color = color
    End Sub
End Class
