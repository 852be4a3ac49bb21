''' <summary>
''' One floss list, kept in a text file: the first line is key|manufacturer|type|description,
''' then one line per floss: id|description|r|g|b.
''' </summary>
Public Class ColorList
    Public Description As String = ""
    Public mFileName As String = ""
    Public Key As String = ""
    Public Manufacturer As String = ""
    Public ListType As PaletteEntry.PaletteEntryType = PaletteEntry.PaletteEntryType.Floss
    Public Flosses As New List(Of Floss)

    Public ReadOnly Property Count() As Integer
        Get
            Return Flosses.Count
        End Get
    End Property

    Public Sub AddFloss(ByVal id As String, ByVal description As String, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer)
        Flosses.Add(New Floss(Manufacturer, id, description, Color.FromArgb(r, g, b)))
    End Sub

    Public Function GetFloss(ByVal index As Integer) As Floss
        Return Flosses(index)
    End Function

    Public Sub RemoveFloss(ByVal index As Integer)
        Flosses.RemoveAt(index)
    End Sub

    ''' <summary>
    ''' Replaces everything in memory with the file's contents; a "|" inside a description is kept.
    ''' </summary>
    Public Sub LoadFromFile(ByVal fileName As String)
        Dim lLines() As String = System.IO.File.ReadAllLines(fileName)
        Dim lParts() As String = lLines(0).Split("|"c)
        Dim n As Integer

        mFileName = fileName
        Key = lParts(0)
        Manufacturer = lParts(1)
        ListType = CType(CInt(lParts(2)), PaletteEntry.PaletteEntryType)
        Description = String.Join("|", lParts, 3, lParts.Length - 3)
        Flosses.Clear()
        For i As Integer = 1 To lLines.Length - 1
            lParts = lLines(i).Split("|"c)
            n = lParts.Length
            If n >= 5 Then AddFloss(lParts(0), String.Join("|", lParts, 1, n - 4), CInt(lParts(n - 3)), CInt(lParts(n - 2)), CInt(lParts(n - 1)))
        Next
    End Sub

    ''' <summary>
    ''' An empty fileName saves to the list's own file.
    ''' </summary>
    Public Sub SaveToFile(ByVal fileName As String)
        Dim lLines As New List(Of String)

        If fileName = "" Then fileName = mFileName
        lLines.Add(Key & "|" & Manufacturer & "|" & CInt(ListType) & "|" & Description)
        For Each lFloss As Floss In Flosses
            lLines.Add(lFloss.ManufacturerID & "|" & lFloss.Description & "|" & lFloss.Color.R & "|" & lFloss.Color.G & "|" & lFloss.Color.B)
        Next
        System.IO.File.WriteAllLines(fileName, lLines)
    End Sub
End Class
