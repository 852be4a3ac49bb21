''' <summary>
''' Lets the user pick PRO or Pattern Viewer mode. On load it checks the option matching
''' Security.PCStitchMode, and each time it becomes visible it reapplies the skin. Close stores the
''' choice in SelectedMode and hides the form rather than closing it, so the caller can read the
''' field afterwards.
''' </summary>
Public Class frmSetMode
    ''' <summary>
    ''' Holds a PCStitchModeType value. It is set only in btnClose_Click, which Enter and Escape
    ''' also trigger.
    ''' </summary>
    Public SelectedMode As Integer
    Private Sub frmSetMode_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' VisibleChanged also fires on hide, so the skin is only reapplied when the form is being
        ' shown.
        If Me.Visible = True Then
            SkinChanged()
        End If
    End Sub
    Public Sub SkinChanged()
        PCSSkinFormVisibleChange(Me)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If optPro.Checked = True Then
            SelectedMode = Security.PCStitchModeType.PRO
        ElseIf optPV.Checked Then
            SelectedMode = Security.PCStitchModeType.PatternViewer
        Else
            ' Reached only when neither option is checked.
            SelectedMode = Security.PCStitchModeType.Unknown
        End If
        Me.Hide()
    End Sub

    Private Sub frmSetMode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Select Case Security.PCStitchMode
            Case Security.PCStitchModeType.PRO
                optPro.Checked = True
            Case Security.PCStitchModeType.PatternViewer
                optPV.Checked = True
            ' Unknown preselects PRO, so closing without changing anything returns PRO.
            Case Security.PCStitchModeType.Unknown
                optPro.Checked = True
        End Select
    End Sub
End Class
