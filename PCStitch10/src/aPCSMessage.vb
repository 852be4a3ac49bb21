''' <summary>
''' The program's messages: ids, answers and texts (%1 and %2 are the two parameters).
''' </summary>
Module aPCSMessage
    ''' <summary>
    ''' Only the first id is numbered; the rest follow on, so FLOSSEDIT_DELETE_FLOSS is 6.
    ''' </summary>
    Public Enum PCSMessageID
        EXPORT_NO_MEM = 1
        FLOSSEDIT_NOFLOSSDESC
        FLOSSEDIT_NOFLOSSID
        FLOSSEDIT_LISTCHANGED
        FLOSSEDIT_DELETE_LIST
        FLOSSEDIT_DELETE_FLOSS
    End Enum

    ''' <summary>
    ''' Yes is 1 and the rest follow on, so Cancel is 4.
    ''' </summary>
    Public Enum MessageResponse
        Yes = 1
        No
        OK
        Cancel
    End Enum

    ''' <summary>
    ''' FLOSSEDIT_DELETE_FLOSS has no Case of its own and takes the Case Else text, so a number
    ''' outside the enum also gets the delete-floss text.
    ''' </summary>
    Public Function MessageText(ByVal id As PCSMessageID) As String
        Select Case id
            Case PCSMessageID.EXPORT_NO_MEM
                Return "There is not enough memory to build the image. Choose a lower DPI or a smaller area."
            Case PCSMessageID.FLOSSEDIT_NOFLOSSDESC
                Return "Please enter a description for the floss."
            Case PCSMessageID.FLOSSEDIT_NOFLOSSID
                Return "Please enter the manufacturer's ID for the floss."
            Case PCSMessageID.FLOSSEDIT_LISTCHANGED
                Return "The floss list ""%1"" has changed. Save the changes?"
            Case PCSMessageID.FLOSSEDIT_DELETE_LIST
                Return "Delete the floss list ""%1""?"
            Case Else
                Return "Delete the floss ""%1""?"
        End Select
    End Function

    ''' <summary>
    ''' Questions are answered Yes or No; the others only OK.
    ''' </summary>
    Public Function IsQuestion(ByVal id As PCSMessageID) As Boolean
        ' The three ids whose texts end in a question are questions; the memory message and the
        ' two missing-field prompts are not.
        Return id = PCSMessageID.FLOSSEDIT_LISTCHANGED OrElse id = PCSMessageID.FLOSSEDIT_DELETE_LIST _
            OrElse id = PCSMessageID.FLOSSEDIT_DELETE_FLOSS
    End Function
End Module
