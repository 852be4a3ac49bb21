''' <summary>
''' The program's start, and the globals that the forms share.
''' </summary>
Module Main
    Public gfrmMainForm As frmMain
    Public gActivePattern As aPattern
    Public gFlossLists As AvailableColors
    Public gClothColorList As List(Of aPCSColor)

    Public Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        Initialize(args)
        Application.Run(gfrmMainForm)
    End Sub

    ''' <summary>
    ''' Builds the shared lists and the main window. A pattern file named first on the command line
    ''' opens when the window loads.
    ''' </summary>
    Public Sub Initialize(ByVal args As String())
        gClothColorList = PCStitchStructures.BuildClothColorList()
        gFlossLists = New AvailableColors
        gfrmMainForm = New frmMain
        If args.Length > 0 Then gfrmMainForm.StartPattern = args(0)
    End Sub
End Module
