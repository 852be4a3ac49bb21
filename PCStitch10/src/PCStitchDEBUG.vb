Module PCStitchDEBUG
    ''' <summary>
    ''' Writes a trace line for a form's event.
    ''' </summary>
    Public Sub DebugInfo(ByVal eventName As String, ByVal formName As String)
        Trace.WriteLine(Now.ToString("HH:mm:ss.fff") & " " & formName & ": " & eventName)
    End Sub
End Module
