''' <summary>
''' User Group > Browse Patterns: the shared patterns of the web service, the chosen one's details,
''' and Open, which downloads it and opens it as the active pattern.
''' </summary>
Public Class frmPatternSelector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One proxy serves all three calls, and each Completed event comes back to its Handles method
    ''' below.
    ''' </summary>
    Public WithEvents theService As New PCS.localhost.PCSWebService
    Public WithEvents lstPatterns As New ListBox
    Public txtDetails As New TextBox
    Public WithEvents cmdOpen As New Button
    Private cmdClose As New Button

    Public Sub New()
        Text = "Browse Shared Patterns"
        ClientSize = New Size(460, 300)
        StartPosition = FormStartPosition.CenterParent
        lstPatterns.SetBounds(8, 8, 200, 250)
        txtDetails.Multiline = True
        txtDetails.ReadOnly = True
        txtDetails.SetBounds(216, 8, 236, 250)
        cmdOpen.Text = "Open"
        ' Open is enabled only while a list row is selected.
        cmdOpen.Enabled = False
        cmdOpen.SetBounds(296, 266, 75, 25)
        cmdClose.Text = "Close"
        cmdClose.DialogResult = DialogResult.Cancel
        cmdClose.SetBounds(377, 266, 75, 25)
        ' Close is both the CancelButton and a Cancel button, so Esc or Close ends the dialog with
        ' Cancel.
        CancelButton = cmdClose
        Controls.AddRange(New Control() {lstPatterns, txtDetails, cmdOpen, cmdClose})
    End Sub

    Private Sub frmPatternSelector_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then PCSSkinFormVisibleChange(Me)
    End Sub

    Private Sub frmPatternSelector_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The list arrives later, in GetPatternListCompleted, so the box is empty when the form
        ' first shows.
        theService.GetPatternListAsync()
    End Sub

    Private Sub theService_GetPatternListCompleted(ByVal sender As Object, ByVal e As PCS.localhost.GetPatternListCompletedEventArgs) Handles theService.GetPatternListCompleted
        If e.Error IsNot Nothing Then
            PCStitchError(e.Error, "The shared patterns could not be listed.")
        Else
            ' The result is one name per LF, and empty entries are dropped. For example, "a" &
            ' vbLf & "b" & vbLf gives the two rows "a" and "b".
            lstPatterns.Items.AddRange(e.Result.Split(New Char() {vbLf(0)}, StringSplitOptions.RemoveEmptyEntries))
        End If
    End Sub

    Private Sub lstPatterns_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPatterns.SelectedIndexChanged
        ' The old details are cleared at once, so nothing from the previous row shows while the
        ' new request runs.
        txtDetails.Text = ""
        cmdOpen.Enabled = lstPatterns.SelectedIndex >= 0
        ' A new state per call: calls still running must not share one.
        If cmdOpen.Enabled Then theService.GetPatternDetailsAsync(lstPatterns.Text, New Object)
    End Sub

    Private Sub theService_GetPatternDetailsCompleted(ByVal sender As Object, ByVal e As PCS.localhost.GetPatternDetailsCompletedEventArgs) Handles theService.GetPatternDetailsCompleted
        If e.Error IsNot Nothing Then
            PCStitchError(e.Error, "The pattern's details could not be read.")
        Else
            ' A multiline TextBox needs CR LF to break lines, so each bare LF from the service is
            ' widened.
            txtDetails.Text = e.Result.Replace(vbLf, vbCrLf)
        End If
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        ' Open is disabled so a second download can't start. It is enabled again only when the
        ' download fails.
        cmdOpen.Enabled = False
        ' The name is sent both as the file to fetch and as the UserState, so GetFileCompleted
        ' gets the name back with the bytes.
        theService.GetFileAsync(lstPatterns.Text, lstPatterns.Text)
    End Sub

    ''' <summary>
    ''' Writes the bytes to a temp file of the pattern's name and opens that.
    ''' </summary>
    Private Sub theService_GetFileCompleted(ByVal sender As Object, ByVal e As PCS.localhost.GetFileCompletedEventArgs) Handles theService.GetFileCompleted
        Try
            Dim lPath As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "PCSUserGroup")
            ' CreateDirectory does nothing when the folder already exists.
            System.IO.Directory.CreateDirectory(lPath)
            ' GetFileName keeps only the last part of the name, so the file lands directly in
            ' PCSUserGroup. For example, "a\b.pat" becomes "b.pat".
            lPath = System.IO.Path.Combine(lPath, System.IO.Path.GetFileName(CStr(e.UserState)))
            ' A file left there by an earlier download of the same name is overwritten.
            System.IO.File.WriteAllBytes(lPath, e.Result)
            PatternFiles.OpenPatternFile(lPath)
            ' Setting DialogResult to OK ends a dialog shown with ShowDialog.
            DialogResult = DialogResult.OK
        Catch ex As Exception
            cmdOpen.Enabled = True
            ' When the download failed, reading e.Result throws, so e.Error is reported in
            ' preference to that exception.
            PCStitchError(If(e.Error, ex), "The pattern could not be opened.")
        End Try
    End Sub

End Class
