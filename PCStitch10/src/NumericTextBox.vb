''' <summary>
''' A TextBox that takes only numbers with at most MaxIntegerPlaces digits before the decimal
''' separator and MaxDecimalPlaces after it. Value is the number shown (0 when empty).
''' </summary>
Public Class NumericTextBox
    Inherits TextBox

    Public Property MaxDecimalPlaces As Integer
    Public Property MaxIntegerPlaces As Integer = 9

    Public Property Value As Decimal
        Get
            Dim lValue As Decimal
            Decimal.TryParse(Text, lValue)
            Return lValue
        End Get
        Set(ByVal value As Decimal)
            Text = Math.Round(value, MaxDecimalPlaces).ToString()
        End Set
    End Property

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        If Not Char.IsControl(e.KeyChar) Then
            e.Handled = Not Fits(Text.Remove(SelectionStart, SelectionLength).Insert(SelectionStart, e.KeyChar))
        End If
        MyBase.OnKeyPress(e)
    End Sub

    Private Function Fits(ByVal s As String) As Boolean
        Dim lParts As String() = Split(s, Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator)
        If lParts.Length > 2 OrElse (lParts.Length = 2 AndAlso MaxDecimalPlaces = 0) Then Return False
        For Each lPart As String In lParts
            If Not lPart.All(AddressOf Char.IsDigit) Then Return False
        Next
        Return lParts(0).Length <= MaxIntegerPlaces AndAlso (lParts.Length = 1 OrElse lParts(1).Length <= MaxDecimalPlaces)
    End Function
End Class
