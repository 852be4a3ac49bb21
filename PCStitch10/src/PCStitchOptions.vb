''' <summary>
''' Program options, kept with SaveSetting/GetSetting under "PCStitch10" so they last between runs.
''' Each PCSOption has a default; named options take theirs from the caller.
''' </summary>
Module PCStitchOptions
    ''' <summary>
    ''' Every option is stored under this application name through the VB settings store.
    ''' </summary>
    Private Const AppName As String = "PCStitch10"
    ''' <summary>
    ''' Enum-keyed and named options share this section; panel options use their own section per
    ''' panel.
    ''' </summary>
    Private Const OptionSection As String = "Options"

    ''' <summary>
    ''' Each member's name is its stored key, so renaming a member loses its saved value while
    ''' reordering does not.
    ''' </summary>
    Public Enum PCSOption
        CustomColors
        PanelVersionCheck
        PANEL_ShowDockingContextStickers
        PANEL_ThemedFloatingFrames
        PANEL_LunaColors
        PANEL_FloatingFrameCaption
        PANEL_AlphaDockingContext
        Export_WindowX
        Export_WindowY
        Export_WindowWidth
        Export_WindowHeight
        Export_WindowState
        Export_DPI
        Export_SDA
        Export_LDA
        Export_BackgroundColor
        Export_Gridlines
        Export_LineNumbers
        Export_BorderSize
        Export_AreaEntirePat
        Export_Area1X
        Export_Area1Y
        Export_Area2X
        Export_Area2Y
        Export_UseOverlap
        Export_OverlapLeft
        Export_OverlapRight
        Export_OverlapTop
        Export_OverlapBottom
        Export_AutoPreview
        Export_LastPatWidth
        Export_LastPatHeight
        Export_LastPatTitle
        Export_FilePath
        Export_FileFormat
        PBoldGridLineColor
        PBoldGridLineWidth
        PNormalGridLineColor
        PNormalGridLineWidth
        LineNumberFontName
        LineNumberFontSize
        LineNumberFontStyle
        PageOverlapHatch
        PageOverlapColor1
        PageOverlapColor2
        InfoSheetFontName
        InfoSheetFontSize
        UnitOfMeasure
    End Enum

    ''' <summary>
    ''' One stored value read three ways. A number is True when not 0; "True" is True.
    ''' </summary>
    Public Class PCSOptionValue
        Public theString As String
        Public theNumber As Integer
        Public theBoolean As Boolean

        ''' <summary>
        ''' Numbers are read through CDbl then CInt, so "2.6" gives 3 and True, "-1" gives True, and
        ''' a non-numeric string leaves theNumber 0.
        ''' </summary>
        Public Sub New(ByVal value As String)
            theString = value
            If IsNumeric(value) Then
                theNumber = CInt(CDbl(value))
                theBoolean = (theNumber <> 0)
            Else
                ' Compared ignoring case, so "true" and "TRUE" also count; "" gives False.
                theBoolean = (String.Compare(value, "True", True) = 0)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Defaults of the options that are not 0, False or "".
    ''' </summary>
    Private Function DefaultValue(ByVal opt As PCSOption) As Object
        ' Values go through CStr in GetOption, so True is stored as "True" and Color.White.ToArgb
        ' as "-1".
        Select Case opt
            Case PCSOption.PANEL_ShowDockingContextStickers, PCSOption.PANEL_ThemedFloatingFrames, _
                 PCSOption.PANEL_AlphaDockingContext, PCSOption.Export_Gridlines, PCSOption.Export_AreaEntirePat
                Return True
            Case PCSOption.PANEL_FloatingFrameCaption : Return "Panels"
            Case PCSOption.Export_DPI : Return 96
            Case PCSOption.Export_SDA : Return 1
            Case PCSOption.Export_LDA : Return 3
            Case PCSOption.Export_BackgroundColor : Return Color.White.ToArgb
            Case PCSOption.Export_BorderSize : Return 10
            Case PCSOption.Export_FileFormat : Return "png"
            Case PCSOption.PBoldGridLineColor : Return Color.Black.ToArgb
            Case PCSOption.PBoldGridLineWidth : Return 2
            Case PCSOption.PNormalGridLineColor : Return Color.Gray.ToArgb
            Case PCSOption.PNormalGridLineWidth : Return 1
            Case PCSOption.LineNumberFontName, PCSOption.InfoSheetFontName : Return "Arial"
            Case PCSOption.LineNumberFontSize : Return 8
            Case PCSOption.InfoSheetFontSize : Return 10
            Case PCSOption.PageOverlapHatch : Return CInt(Drawing2D.HatchStyle.ForwardDiagonal)
            ' Half-transparent gray (alpha 128).
            Case PCSOption.PageOverlapColor1 : Return Color.FromArgb(128, Color.Gray).ToArgb
            Case PCSOption.PageOverlapColor2 : Return Color.Transparent.ToArgb
            ' Every other option defaults to "", read as number 0 and False.
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' For example AvailList gives the section "Panel_AvailList".
    ''' </summary>
    Private Function PanelSection(ByVal panel As PCStitchDefines.PCSPanels) As String
        Return "Panel_" & panel.ToString()
    End Function

    ''' <summary>
    ''' The default applies only when nothing is stored for the key.
    ''' </summary>
    Public Function GetOption(ByVal opt As PCSOption) As PCSOptionValue
        Return New PCSOptionValue(GetSetting(AppName, OptionSection, opt.ToString(), CStr(DefaultValue(opt))))
    End Function

    ''' <summary>
    ''' For options outside the enum; the caller supplies the default, as FlossListPath passes "".
    ''' </summary>
    Public Function GetOption(ByVal name As String, ByVal defaultValue As Object) As PCSOptionValue
        Return New PCSOptionValue(GetSetting(AppName, OptionSection, name, CStr(defaultValue)))
    End Function

    ''' <summary>
    ''' Reads a value kept in the panel's own section.
    ''' </summary>
    Public Function GetOption(ByVal panel As PCStitchDefines.PCSPanels, ByVal name As String, ByVal defaultValue As Object) As PCSOptionValue
        Return New PCSOptionValue(GetSetting(AppName, PanelSection(panel), name, CStr(defaultValue)))
    End Function

    ''' <summary>
    ''' Values are stored as text by CStr, so a Boolean is saved as "True" or "False" and read back
    ''' by PCSOptionValue.
    ''' </summary>
    Public Sub SetOption(ByVal opt As PCSOption, ByVal value As Object)
        SaveSetting(AppName, OptionSection, opt.ToString(), CStr(value))
    End Sub

    Public Sub SetOption(ByVal name As String, ByVal value As Object)
        SaveSetting(AppName, OptionSection, name, CStr(value))
    End Sub

    Public Sub SetOption(ByVal panel As PCStitchDefines.PCSPanels, ByVal name As String, ByVal value As Object)
        SaveSetting(AppName, PanelSection(panel), name, CStr(value))
    End Sub
End Module
