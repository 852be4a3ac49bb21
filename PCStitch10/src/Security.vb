''' <summary>
''' The program's mode, kept as an option so it lasts. PRO until Set Mode chooses otherwise.
''' </summary>
Module Security
    Public Enum PCStitchModeType
        Unknown = 0
        PRO = 1
        PatternViewer = 2
    End Enum

    Public Property PCStitchMode() As PCStitchModeType
        Get
            Return CType(PCStitchOptions.GetOption("PCStitchMode", CInt(PCStitchModeType.PRO)).theNumber, PCStitchModeType)
        End Get
        Set(ByVal value As PCStitchModeType)
            PCStitchOptions.SetOption("PCStitchMode", CInt(value))
        End Set
    End Property
End Module
