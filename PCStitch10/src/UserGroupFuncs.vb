''' <summary>
''' Opens one of two pattern dialogs: UserGroupShare shares the active pattern only after demo-mode,
''' active-pattern and permission checks pass, while UserGroupBrowse opens a pattern selector.
''' Exceptions raised inside their Try blocks are reported through PCStitchError instead of
''' propagating.
''' </summary>
Module UserGroupFuncs

    Public Sub UserGroupShare()
        Dim f As frmPatternShare
        Dim msg As String = ""
        Dim activeUC As ucPattern = GetActivePatternControl()
        
        Try
            If DemoFuncs.DemoMode(True) Then Exit Sub
            If gActivePattern Is Nothing Then Exit Sub
            If activeUC IsNot Nothing Then
                ' An open selector is closed before sharing, since a non-empty rectangle means one
                ' is active.
                If activeUC.GetSelectorPosition <> System.Drawing.Rectangle.Empty Then
                    activeUC.CloseSelector()
                End If
            End If
            If gActivePattern.Security.IsShareable(0, msg) Then
                f = New frmPatternShare
                f.thePattern = gActivePattern
                ShowPCSDialog(f)
            Else
                ' The generic message is used only when IsShareable left msg empty.
                If msg = "" Then msg = "You do not have permission to share this pattern."
                PCStitchError(msg)
            End If
        Catch ex As Exception
            PCStitchError(ex, "")
        End Try

    End Sub

    Public Sub UserGroupBrowse()
        Try
            Dim f As New frmPatternSelector
            ShowPCSDialog(f)
        Catch ex As Exception
            PCStitchError(ex, "")
        End Try
    End Sub

End Module
