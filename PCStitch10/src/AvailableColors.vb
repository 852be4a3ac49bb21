''' <summary>
''' Every floss list found in the floss-list folder (one .txt file per list), ordered by
''' description. Combos filled by LoadCombo keep this order.
''' </summary>
Public Class AvailableColors
    Private mLists As New List(Of ColorList)

    ''' <summary>
    ''' The FlossLists folder next to the program, unless the FlossListPath option names another.
    ''' </summary>
    Public Shared Function FlossListPath() As String
        Dim lPath As String = GetOption("FlossListPath", "").theString

        If lPath = "" Then lPath = System.IO.Path.Combine(Application.StartupPath, "FlossLists")
        Return lPath
    End Function

    Public Sub New()
        Dim lList As ColorList

        If System.IO.Directory.Exists(FlossListPath()) Then
            For Each lFile As String In System.IO.Directory.GetFiles(FlossListPath(), "*.txt")
                lList = New ColorList
                lList.LoadFromFile(lFile)
                mLists.Add(lList)
            Next
        End If
        mLists = mLists.OrderBy(Function(l) l.Description, StringComparer.CurrentCultureIgnoreCase).ToList
    End Sub

    ''' <summary>
    ''' Nothing when no list has the key.
    ''' </summary>
    Public Function GetColorList(ByVal key As String) As ColorList
        Return mLists.Find(Function(l) String.Equals(l.Key, key, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function GetColorList(ByVal index As Integer) As ColorList
        Return mLists(index)
    End Function

    ''' <summary>
    ''' Fills combo with one PCSComboItem (KeyString = list key, text = description) per list of the
    ''' given type (Unknown = all) and selects the list whose key is keyToSelect ("NONE" selects none).
    ''' </summary>
    Public Sub LoadCombo(ByVal combo As ComboBox, ByVal keyToSelect As String, ByVal type As PaletteEntry.PaletteEntryType)
        Dim lSelect As Integer = -1

        combo.Items.Clear()
        For Each lList As ColorList In mLists
            If type = PaletteEntry.PaletteEntryType.Unknown OrElse lList.ListType = type Then
                If String.Equals(lList.Key, keyToSelect, StringComparison.OrdinalIgnoreCase) Then lSelect = combo.Items.Count
                combo.Items.Add(New PCSComboItem(lList.Key, lList.Description))
            End If
        Next
        combo.SelectedIndex = lSelect
    End Sub

    ''' <summary>
    ''' Removes the list and deletes its file.
    ''' </summary>
    Public Sub DeleteFlossList(ByVal index As Integer)
        System.IO.File.Delete(mLists(index).mFileName)
        mLists.RemoveAt(index)
    End Sub
End Class
