''' <summary>
''' Asks a new list's key, description and manufacturer (CreateNew: the list is written to its own
''' file in the floss-list folder), or edits theList's description and manufacturer in memory.
''' Cancel stays True unless OK succeeds; ListKey is the list's key.
''' </summary>
Public Class frmFlossListProperties
    Inherits Form

    ''' <summary>
    ''' Read in Load and OK, so it must be set before the form is shown.
    ''' </summary>
    Public CreateNew As Boolean = False
    ''' <summary>
    ''' Must be set before showing when CreateNew is False, as Load reads its fields; for a new list
    ''' OK replaces it.
    ''' </summary>
    Public theList As ColorList
    Public Cancel As Boolean = True
    Public ListKey As String = ""
    Friend txtKey As New TextBox, txtDescription As New TextBox, txtManufacturer As New TextBox
    Friend WithEvents btnOK As New Button
    Private btnCancel As New Button

    Public Sub New()
        Dim lLabels() As String = {"List Key:", "Description:", "Manufacturer:"}
        Dim lBoxes() As TextBox = {txtKey, txtDescription, txtManufacturer}

        Text = Language.CLang("Floss List Properties")
        FormBorderStyle = FormBorderStyle.FixedDialog
        MinimizeBox = False : MaximizeBox = False : ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(320, 130)
        ' Each row is 28 pixels below the last; label and box share the row.
        For i As Integer = 0 To 2
            Controls.Add(New Label With {.Text = Language.CLang(lLabels(i)), .Location = New Point(12, 15 + i * 28), .AutoSize = True})
            lBoxes(i).SetBounds(110, 12 + i * 28, 198, 20)
            lBoxes(i).TabIndex = i
            Controls.Add(lBoxes(i))
        Next
        btnOK.Text = Language.CLang("OK") : btnOK.SetBounds(152, 98, 75, 23)
        btnCancel.Text = Language.CLang("Cancel") : btnCancel.SetBounds(233, 98, 75, 23)
        ' Only Cancel closes by itself; OK closes just by setting DialogResult once its checks
        ' pass.
        btnCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    Private Sub frmFlossListProperties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A list's key cannot be changed once it exists, only typed for a new one.
        txtKey.Enabled = CreateNew
        If Not CreateNew Then
            txtKey.Text = theList.Key
            txtDescription.Text = theList.Description
            txtManufacturer.Text = theList.Manufacturer
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim lKey As String = txtKey.Text.Trim

        ' The Like pattern matches any character that is not a letter or digit, so "my list" is
        ' refused, as is an empty key or one another list already uses. Only new lists are
        ' checked.
        If CreateNew AndAlso (lKey = "" OrElse lKey Like "*[!A-Za-z0-9]*" OrElse gFlossLists.GetColorList(lKey) IsNot Nothing) Then
            PCStitchError(Language.CLang("Please enter a list key of letters and digits that no other list uses."), MsgBoxStyle.Exclamation)
            txtKey.Focus()
            Exit Sub
        End If
        If txtDescription.Text.Trim = "" Then
            PCStitchError(Language.CLang("Please enter a description for the list."), MsgBoxStyle.Exclamation)
            txtDescription.Focus()
            Exit Sub
        End If
        If CreateNew Then
            ' The list's file is its key with .txt in the floss-list folder, e.g. key ABC gives
            ' ABC.txt.
            theList = New ColorList With {.Key = lKey, .mFileName = System.IO.Path.Combine(AvailableColors.FlossListPath(), lKey & ".txt")}
            ' CreateDirectory does nothing when the folder already exists.
            System.IO.Directory.CreateDirectory(AvailableColors.FlossListPath())
        End If
        theList.Description = txtDescription.Text.Trim
        theList.Manufacturer = txtManufacturer.Text.Trim
        ' Every floss in the list takes the list's manufacturer, overwriting its own.
        theList.Flosses.ForEach(Sub(f) f.Manufacturer = theList.Manufacturer)
        ' Only a new list is written here; edits to an existing one stay in memory.
        If CreateNew Then theList.SaveToFile("")
        ListKey = theList.Key
        ' The only place Cancel becomes False.
        Cancel = False
        DialogResult = DialogResult.OK
    End Sub
End Class
