' Builds and queries the docking panes around the main MDI window. BuildProPanels registers the
' MDI client area with the docking control and, on request, destroys every pane first. It then
' creates each pane with an id taken from PCSPanels, a size read from per-pane options, a title
' and an icon id. It groups some panes onto others with AttachTo and sets which panes start
' selected, hidden or closed. After applying the docking options and theme, it replaces this
' default layout with the saved layout string when no reset was forced and the stored panel
' version matches. IsPaneVisible later finds panes by the same integer ids.
Option Strict On
Option Explicit On

Imports XtremeDockingPane
Imports AxXtremeDockingPane
Imports AxXtremeCommandBars

Module Panels
    ''' <summary>
    ''' A missing pane counts as not visible. Only the Closed flag is checked, so any pane that
    ''' exists and is not closed reports True.
    ''' </summary>
    Public Function IsPaneVisible(ByVal thePane As PCStitchDefines.PCSPanels) As Boolean
        Dim theDockPanel As AxDockingPane = PCStitchExecute.MainPanels()
        Dim p As XtremeDockingPane.Pane
        Dim blnRetVal As Boolean = False

        ' The enum value cast to Integer is the same pane id that BuildProPanels assigns.
        p = theDockPanel.FindPane(CInt(thePane))

        If (p IsNot Nothing) Then
            If p.Closed = True Then
                blnRetVal = False
            Else
                blnRetVal = True
            End If
        End If

        Return blnRetVal
    End Function

    Public Sub BuildProPanels(ByVal blnForceReset As Boolean)
        Dim theDockPanel As AxDockingPane = PCStitchExecute.MainPanels()
        Dim theCommandBars As AxCommandBars = PCStitchExecute.MainCommandBars()
        Dim theImages As AxImageManager = PCStitchExecute.MainImages()

        Dim theCtrl As Control
        ' The docking control is given the handle of the form's MdiClient window to build the
        ' docking region around it. If the form has no MdiClient, no region is set.
        For Each theCtrl In Main.gfrmMainForm.Controls
            If theCtrl.GetType() Is GetType(MdiClient) Then
                ' Initialize MDI Client area to create docking region
                theDockPanel.SetMDIClient(theCtrl.Handle.ToInt32())
            End If
        Next

        ' Destroy all panels if we are forcing a panel reset
        If (blnForceReset = True) Then
            ' On a forced reset every existing pane is removed. Further down, the saved layout is
            ' not loaded on this path, so the default panes built here are what remain.
            theDockPanel.DestroyAll()
        End If

        Dim theFlossPane As Pane
        Dim theAvailPane As Pane
        Dim theSymbolsPane As Pane
        Dim theFlossPropertiesPane As Pane
        Dim theLibrarianPane As Pane
        Dim theLibraryPane As Pane
        Dim theBorderPane As Pane
        Dim thePOLPane As Pane
        Dim theFontsPane As Pane
        Dim theCustomPane As Pane
        Dim theNotesPane As Pane
        Dim theInstrPane As Pane
        Dim theDebugPane As Pane

        Dim intRows As Integer
        Dim intRowPad As Integer
        Dim intEntrySize As Integer
        Dim intWidth As Integer
        Dim intHeight As Integer

        ' The palette pane height is rows times (entry size + padding); with the defaults this is
        ' 1 x (25 + 5) = 30.
        intRows = PCStitchOptions.GetOption("PaletteDisplayRows", "1").theNumber
        intRowPad = PCStitchOptions.GetOption("PaletteDisplayRowPad", "5").theNumber
        intEntrySize = PCStitchOptions.GetOption("PaletteDisplayEntrySize", "25").theNumber
        intHeight = intRows * (intEntrySize + intRowPad)

        theFlossPane = theDockPanel.CreatePane(CInt(PCStitchDefines.PCSPanels.FlossPalette), 200, intHeight, DockingDirection.xtpPaneDockBottom, _
         Nothing)
        theFlossPane.Id = CInt(PCStitchDefines.PCSPanels.FlossPalette)
        theFlossPane.Title = "Floss Palette"
        ' The minimum track size is one entry wide and the entry size plus 5 high, which is 25 by
        ' 30 with the default entry size.
        theFlossPane.MinTrackSize.SetSize(intEntrySize, intEntrySize + 5)
        theFlossPane.IconId = 401

        ' Each following pane reads its Width and Height options keyed by its PCSPanels value, and
        ' the string default applies when no option is stored. The width serves as both the
        ' created width and the minimum track width. The height always sets the minimum track
        ' height, but only some panes also use it as their created height.
        intWidth = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.AvailList, "Width", "208").theNumber
        intHeight = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.AvailList, "Height", "200").theNumber
        ' This pane is created with a fixed height of 800; the option height only sets its minimum
        ' track size.
        theAvailPane = theDockPanel.CreatePane(CInt(PCStitchDefines.PCSPanels.AvailList), intWidth, 800, DockingDirection.xtpPaneDockLeft, _
         Nothing)
        theAvailPane.Id = CInt(PCStitchDefines.PCSPanels.AvailList)
        theAvailPane.Title = "Available Colors"
        theAvailPane.MinTrackSize.SetSize(intWidth, intHeight)
        theAvailPane.IconId = 403

        intWidth = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.Symbols, "Width", "225").theNumber
        intHeight = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.Symbols, "Height", "100").theNumber
        theSymbolsPane = theDockPanel.CreatePane(CInt(PCStitchDefines.PCSPanels.Symbols), intWidth, 120, DockingDirection.xtpPaneDockLeft, _
         Nothing)
        theSymbolsPane.Id = CInt(PCStitchDefines.PCSPanels.Symbols)
        ' AttachTo needs its target to exist, so the available colors pane must be created before
        ' the Symbols and Floss Properties panes that attach to it.
        theSymbolsPane.AttachTo(theAvailPane)
        theSymbolsPane.Title = "Symbols"
        theSymbolsPane.MinTrackSize.SetSize(intWidth, intHeight)
        theSymbolsPane.IconId = 402

        intWidth = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.FlossProperties, "Width", "208").theNumber
        intHeight = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.FlossProperties, "Height", "100").theNumber
        theFlossPropertiesPane = theDockPanel.CreatePane(CInt(PCStitchDefines.PCSPanels.FlossProperties), intWidth, 120, DockingDirection.xtpPaneDockLeft, _
         Nothing)
        theFlossPropertiesPane.Id = CInt(PCStitchDefines.PCSPanels.FlossProperties)
        theFlossPropertiesPane.AttachTo(theAvailPane)
        theFlossPropertiesPane.Title = "Floss Properties"
        theFlossPropertiesPane.MinTrackSize.SetSize(intWidth, intHeight)
        theFlossPropertiesPane.IconId = 404

        intWidth = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.Librarian, "Width", "208").theNumber
        intHeight = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.Librarian, "Height", "100").theNumber
        theLibrarianPane = theDockPanel.CreatePane(CInt(PCStitchDefines.PCSPanels.Librarian), intWidth, 120, DockingDirection.xtpPaneDockRight, _
         Nothing)
        theLibrarianPane.Id = CInt(PCStitchDefines.PCSPanels.Librarian)
        theLibrarianPane.Title = "Pattern Browser"
        theLibrarianPane.MinTrackSize.SetSize(intWidth, intHeight)
        theLibrarianPane.IconId = 411

        intWidth = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.Library, "Width", "208").theNumber
        intHeight = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.Library, "Height", "100").theNumber
        ' The Libraries pane is created before the Notes and DEBUG panes because both attach to it
        ' further down.
        theLibraryPane = theDockPanel.CreatePane(CInt(PCStitchDefines.PCSPanels.Library), intWidth, intHeight, DockingDirection.xtpPaneDockRight, _
         Nothing)
        theLibraryPane.Id = CInt(PCStitchDefines.PCSPanels.Library)
        theLibraryPane.Title = "Libraries"
        theLibraryPane.MinTrackSize.SetSize(intWidth, intHeight)
        theLibraryPane.IconId = 406

        intWidth = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.Border, "Width", "208").theNumber
        intHeight = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.Border, "Height", "100").theNumber
        theBorderPane = theDockPanel.CreatePane(CInt(PCStitchDefines.PCSPanels.Border), intWidth, intHeight, DockingDirection.xtpPaneDockRight, _
         Nothing)
        theBorderPane.Id = CInt(PCStitchDefines.PCSPanels.Border)
        theBorderPane.Title = "Borders"
        theBorderPane.MinTrackSize.SetSize(intWidth, intHeight)
        theBorderPane.IconId = 405

        intWidth = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.POL, "Width", "208").theNumber
        intHeight = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.POL, "Height", "100").theNumber
        thePOLPane = theDockPanel.CreatePane(CInt(PCStitchDefines.PCSPanels.POL), intWidth, intHeight, DockingDirection.xtpPaneDockRight, _
         Nothing)
        thePOLPane.Id = CInt(PCStitchDefines.PCSPanels.POL)
        thePOLPane.Title = "PatternsOnline"
        thePOLPane.MinTrackSize.SetSize(intWidth, intHeight)
        thePOLPane.IconId = 176

        intWidth = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.Fonts, "Width", "208").theNumber
        intHeight = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.Fonts, "Height", "100").theNumber
        theFontsPane = theDockPanel.CreatePane(CInt(PCStitchDefines.PCSPanels.Fonts), intWidth, intHeight, DockingDirection.xtpPaneDockRight, _
         Nothing)
        theFontsPane.Id = CInt(PCStitchDefines.PCSPanels.Fonts)
        theFontsPane.Title = "Fonts"
        theFontsPane.MinTrackSize.SetSize(intWidth, intHeight)
        theFontsPane.IconId = 413

        intWidth = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.CustomStitch, "Width", "58").theNumber
        intHeight = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.CustomStitch, "Height", "70").theNumber
        theCustomPane = theDockPanel.CreatePane(CInt(PCStitchDefines.PCSPanels.CustomStitch), intWidth, intHeight, DockingDirection.xtpPaneDockRight, _
         Nothing)
        theCustomPane.Id = CInt(PCStitchDefines.PCSPanels.CustomStitch)
        theCustomPane.Title = "Specialty Stitches"
        theCustomPane.MinTrackSize.SetSize(intWidth, intHeight)
        theCustomPane.IconId = 407

        intWidth = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.Notes, "Width", "208").theNumber
        intHeight = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.Notes, "Height", "100").theNumber
        theNotesPane = theDockPanel.CreatePane(CInt(PCStitchDefines.PCSPanels.Notes), intWidth, intHeight, DockingDirection.xtpPaneDockRight, _
         Nothing)
        theNotesPane.Id = CInt(PCStitchDefines.PCSPanels.Notes)
        theNotesPane.AttachTo(theLibraryPane)
        theNotesPane.Title = "Notes"
        theNotesPane.MinTrackSize.SetSize(intWidth, intHeight)
        theNotesPane.IconId = 408

        intWidth = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.Instructions, "Width", "208").theNumber
        intHeight = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.Instructions, "Height", "100").theNumber
        theInstrPane = theDockPanel.CreatePane(CInt(PCStitchDefines.PCSPanels.Instructions), intWidth, intHeight, DockingDirection.xtpPaneDockRight, _
         Nothing)
        theInstrPane.Id = CInt(PCStitchDefines.PCSPanels.Instructions)
        ' This pane is marked Hidden here and also closed below. Its title is the only one passed
        ' through Language.CLang; all the other titles are fixed text.
        theInstrPane.Hidden = True
        theInstrPane.Title = Language.CLang("Instructions")
        theInstrPane.MinTrackSize.SetSize(intWidth, intHeight)
        theInstrPane.IconId = 409

        intWidth = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.DEBUG, "Width", "100").theNumber
        intHeight = PCStitchOptions.GetOption(PCStitchDefines.PCSPanels.DEBUG, "Height", "100").theNumber
        theDebugPane = theDockPanel.CreatePane(CInt(PCStitchDefines.PCSPanels.DEBUG), intWidth, intHeight, DockingDirection.xtpPaneDockRight, _
        Nothing)
        theDebugPane.Id = CInt(PCStitchDefines.PCSPanels.DEBUG)
        theDebugPane.AttachTo(theLibraryPane)
        theDebugPane.Title = "DEBUG"
        theDebugPane.MinTrackSize.SetSize(intWidth, intHeight)
        theDebugPane.IconId = 412
        ' The debug pane is closed straight after creation, so it starts out of view in the
        ' default layout.
        theDebugPane.Close()

        ' Sets the default visibility. The available colors pane is selected, and the Border,
        ' Specialty Stitches and Pattern Browser panes are hidden. The POL, Fonts, Instructions
        ' and Libraries panes are closed, as DEBUG already is.
        theAvailPane.Select()
        theBorderPane.Hide()
        thePOLPane.Close()
        theFontsPane.Close()
        theCustomPane.Hide()
        theLibrarianPane.Hide()
        theInstrPane.Close()
        theLibraryPane.Close()

        ' Links the docking control to the main command bars instance through its dispatch
        ' interface.
        theDockPanel.SetCommandBars(theCommandBars.GetDispatch())
        theDockPanel.ScaleMode = XTPScaleMode.xtpPaneScalePercent

        ' Each appearance option is read from the options store on every build, so a changed
        ' option takes effect the next time the panes are built.
        theDockPanel.Options.ShowDockingContextStickers = _
         PCStitchOptions.GetOption(PCStitchOptions.PCSOption.PANEL_ShowDockingContextStickers).theBoolean
        theDockPanel.Options.ThemedFloatingFrames = _
         PCStitchOptions.GetOption(PCStitchOptions.PCSOption.PANEL_ThemedFloatingFrames).theBoolean
        theDockPanel.Options.LunaColors = _
         PCStitchOptions.GetOption(PCStitchOptions.PCSOption.PANEL_LunaColors).theBoolean
        theDockPanel.Options.FloatingFrameCaption = _
         PCStitchOptions.GetOption(PCStitchOptions.PCSOption.PANEL_FloatingFrameCaption).theString
        theDockPanel.Options.AlphaDockingContext = _
         PCStitchOptions.GetOption(PCStitchOptions.PCSOption.PANEL_AlphaDockingContext).theBoolean
        theDockPanel.Icons = CType(theImages.Icons, XtremeDockingPane.ImageManagerIcons)
        theDockPanel.VisualTheme = XtremeDockingPane.VisualTheme.xtpThemeOffice2007

        ' The saved layout is restored only on a normal build, and only when two conditions hold.
        ' The stored PanelVersionCheck must equal 10001, and ThePanelState must hold something
        ' other than its "NONE" default. When both hold, that layout replaces the default one and
        ' the initial panels are activated.
        If (blnForceReset = False) Then
            Dim intPanelVersion As Integer = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.PanelVersionCheck).theNumber
            If (intPanelVersion = 10001) Then
                Dim strPanelState As String = PCStitchOptions.GetOption("ThePanelState", "NONE").theString
                If (strPanelState <> "NONE") Then
                    theDockPanel.LoadStateFromString(strPanelState)
                    PCStitchExecute.ActivateInitialPanels()
                End If
            Else
                ' Bump Panel Version so everyone has to start fresh!
                PCStitchOptions.SetOption(PCStitchOptions.PCSOption.PanelVersionCheck, 10001)
            End If
        End If

        ' This runs on every path, so the Notes pane is hidden after both the default layout and a
        ' restored one.
        PCStitchExecute.HidePanel(PCStitchDefines.PCSPanels.Notes)
    End Sub
End Module
