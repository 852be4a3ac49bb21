''' <summary>
''' Shows the program's messages and errors.
''' </summary>
Module PCStitchFuncs
    ''' <summary>
    ''' Shows the message with its parameters put in and returns the user's answer.
    ''' </summary>
    Public Function PCSMessage(ByVal id As aPCSMessage.PCSMessageID, ByVal param1 As String, ByVal param2 As String) As aPCSMessage.MessageResponse
        ' The placeholders are replaced after translation, so a translated text must keep %1 and
        ' %2.
        Dim lText As String = Language.CLang(aPCSMessage.MessageText(id)).Replace("%1", param1).Replace("%2", param2)
        If aPCSMessage.IsQuestion(id) Then
            ' Questions get Yes and No; any other message is a warning answered with OK.
            If MsgBox(lText, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then Return MessageResponse.Yes
            Return MessageResponse.No
        End If
        MsgBox(lText, MsgBoxStyle.Exclamation)
        Return MessageResponse.OK
    End Function

    Public Sub PCStitchError(ByVal ex As Exception, ByVal text As String)
        ' Trim drops the joining space when text is empty, leaving just the exception message,
        ' shown as critical.
        PCStitchError(Trim(text & " " & ex.Message), MsgBoxStyle.Critical)
    End Sub

    Public Sub PCStitchError(ByVal text As String)
        PCStitchError(text, MsgBoxStyle.Exclamation)
    End Sub

    Public Sub PCStitchError(ByVal text As String, ByVal style As MsgBoxStyle)
        MsgBox(text, style)
    End Sub

    ''' <summary>
    ''' Same as the exception overload, using the error's Description.
    ''' </summary>
    Public Sub PCStitchError(ByVal err As ErrObject, ByVal text As String)
        PCStitchError(Trim(text & " " & err.Description), MsgBoxStyle.Critical)
    End Sub
End Module
