''' <summary>
''' User Group > Share Pattern: shares thePattern's file through the web service and shows the answer.
''' </summary>
Public Class frmPatternShare
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must be set before the form loads, because Load and Share both read thePattern.thePath.
    ''' </summary>
    Public thePattern As aPattern
    Public WithEvents theService As New PCS.localhost.PCSWebService
    Private lblAnswer As New Label
    Private WithEvents cmdShare As New Button
    Private cmdClose As New Button

    Public Sub New()
        Text = "Share Pattern"
        ClientSize = New Size(360, 110)
        StartPosition = FormStartPosition.CenterParent
        lblAnswer.SetBounds(8, 8, 344, 60)
        cmdShare.Text = "Share"
        cmdShare.SetBounds(196, 76, 75, 25)
        cmdClose.Text = "Close"
        cmdClose.DialogResult = DialogResult.Cancel
        cmdClose.SetBounds(277, 76, 75, 25)
        CancelButton = cmdClose
        Controls.AddRange(New Control() {lblAnswer, cmdShare, cmdClose})
    End Sub

    Private Sub frmPatternShare_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then PCSSkinFormVisibleChange(Me)
    End Sub

    Private Sub frmPatternShare_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only the file name, without its folder, is shown in the question.
        lblAnswer.Text = "Share """ & System.IO.Path.GetFileName(thePattern.thePath) & """ with the User Group?"
    End Sub

    Private Sub cmdShare_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShare.Click
        Try
            ' The button is disabled first so a double click can't send twice. The Catch enables
            ' it again if reading the file or starting the call throws.
            cmdShare.Enabled = False
            ' The whole file is read synchronously, and only its file name goes with the bytes.
            theService.PCSPatternShareAsync(0, System.IO.Path.GetFileName(thePattern.thePath), System.IO.File.ReadAllBytes(thePattern.thePath))
        Catch ex As Exception
            cmdShare.Enabled = True
            PCStitchError(ex, "")
        End Try
    End Sub

    Private Sub theService_PCSPatternShareCompleted(ByVal sender As Object, ByVal e As PCS.localhost.PCSPatternShareCompletedEventArgs) Handles theService.PCSPatternShareCompleted
        ' On failure Share is enabled again so the user can retry. On success it stays disabled
        ' and the label shows the service's answer.
        If e.Error IsNot Nothing Then
            cmdShare.Enabled = True
            PCStitchError(e.Error, "The pattern could not be shared.")
        Else
            lblAnswer.Text = e.Result
        End If
    End Sub

End Class
