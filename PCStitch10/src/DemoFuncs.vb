Module DemoFuncs
    ''' <summary>
    ''' The trial check. This copy is unregistered, so it always answers True.
    ''' </summary>
    Public Function DemoMode(ByVal showMessage As Boolean) As Boolean
        Return True
    End Function
End Module
