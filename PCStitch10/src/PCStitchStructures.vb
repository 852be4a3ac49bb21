''' <summary>
''' Combo box items and cloth colours.
''' </summary>
Module PCStitchStructures
    ''' <summary>
    ''' A combo item with a number key (or a string key) that shows its text.
    ''' </summary>
    Public Class PCSComboItem
        Public Key As Integer
        Public KeyString As String = ""
        Private mText As String

        Public Sub New(ByVal key As Integer, ByVal text As String)
            Me.Key = key
            mText = text
        End Sub

        Public Sub New(ByVal keyString As String, ByVal text As String)
            Me.KeyString = keyString
            mText = text
        End Sub

        Public Overrides Function ToString() As String
            Return mText
        End Function
    End Class

    ''' <summary>
    ''' A colour combo item that shows its description. Flag 3 marks the custom slot.
    ''' </summary>
    Public Class PCSComboColorItem
        Public theColor As Color
        Public Flag As Integer
        Private mDescription As String

        Public Sub New(ByVal color As Color, ByVal description As String, ByVal id As Integer, ByVal flag As Integer)
            theColor = color
            mDescription = description
            Me.Flag = flag
        End Sub

        Public Sub UpdateColor(ByVal color As Color)
            theColor = color
        End Sub

        Public Overrides Function ToString() As String
            Return mDescription
        End Function
    End Class

    Public Class aPCSColor
        Public theColor As Color
        Public Description As String
        Public ID As Integer
        Public Flag As Integer

        Public Sub New(ByVal color As Color, ByVal description As String, ByVal id As Integer, ByVal flag As Integer)
            theColor = color
            Me.Description = description
            Me.ID = id
            Me.Flag = flag
        End Sub
    End Class

    ''' <summary>
    ''' A few cloth colours and the custom slot (Flag 3) that takes any other colour.
    ''' </summary>
    Public Function BuildClothColorList() As List(Of aPCSColor)
        Return New List(Of aPCSColor) From {
            New aPCSColor(Color.White, "White", 1, 0),
            New aPCSColor(Color.FromArgb(250, 235, 215), "Antique White", 2, 0),
            New aPCSColor(Color.FromArgb(255, 255, 240), "Ivory", 3, 0),
            New aPCSColor(Color.FromArgb(255, 253, 208), "Cream", 4, 0),
            New aPCSColor(Color.Black, "Black", 5, 0),
            New aPCSColor(Color.LightGray, "Custom", 6, 3)}
    End Function
End Module
