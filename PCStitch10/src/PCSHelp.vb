Module PCSHelp
    ''' <summary>
    ''' The help file, next to the program.
    ''' </summary>
    Public ReadOnly HELP_FILE As String = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Help.chm")
End Module
