''' <summary>
''' Ids of the tool panes (also their docking pane ids) and of the forms.
''' </summary>
Module PCStitchDefines
    Public Enum PCSPanels
        FlossPalette = 1
        AvailList
        Symbols
        FlossProperties
        Librarian
        Library
        Border
        POL
        Fonts
        CustomStitch
        Notes
        Instructions
        DEBUG
    End Enum

    Public Enum PCSForms
        PCS_FRM_MAINFORM = 1
    End Enum
End Module
