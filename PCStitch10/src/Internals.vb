''' <summary>
''' Extends the standard color dialog so its custom color swatches carry over between sessions, and
''' provides bitmap lookups from the assembly's embedded resources. The constructor reads the
''' CustomColors option, a list of integers separated by '|', and loads it into the dialog. The
''' Disposed handler writes the dialog's current custom colors back in the same format, so the two
''' form a round trip through the options store. The resource module builds one ResourceManager on
''' first use, and every bitmap property asks it for a named object under the optional Culture
''' override.
''' </summary>
Public Class MRColorDialog
    Inherits ColorDialog

    Public Sub New()
        MyBase.New()
        Dim strColors As String, astrColors As String(), i As Integer
        Dim aintColors() As Integer

        ' The option holds the colors as integers joined by '|', which is the format the Disposed
        ' handler writes back.
        strColors = PCStitchOptions.GetOption(PCStitchOptions.PCSOption.CustomColors).theString

        ' An empty option means nothing has been saved yet, so the dialog keeps its default custom
        ' colors.
        If (strColors <> "") Then
            astrColors = Split(strColors, "|")
            ' Sizing to the same upper bound gives exactly one integer slot per split piece.
            ReDim aintColors(astrColors.GetUpperBound(0))

            For i = 0 To astrColors.GetUpperBound(0)
                ' For example "16777215|0" becomes {16777215, 0}; a piece that CInt cannot convert
                ' throws, and the constructor fails.
                aintColors(i) = CInt(astrColors(i))
            Next

            CustomColors = aintColors
        End If
    End Sub

    ''' <summary>
    ''' Runs once, when the dialog is disposed, so colors the user defined while the dialog was
    ''' alive are saved at the end of its life.
    ''' </summary>
    Private Sub MRColorDialog_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Dim strColors As String = ""

        ' Joins every entry with '|' and adds no trailing separator, so {255, 0, 65280} gives
        ' "255|0|65280". An empty array leaves the string empty, which the constructor treats as
        ' nothing saved.
        For i As Integer = 0 To CustomColors.GetUpperBound(0)
            If i = 0 Then
                strColors = CustomColors(i).ToString()
            Else
                strColors = strColors & "|" & CustomColors(i)
            End If
        Next

        PCStitchOptions.SetOption(PCStitchOptions.PCSOption.CustomColors, strColors)
    End Sub
End Class

Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' The manager is created on first access and cached, so later lookups reuse the
                ' same instance.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("PCStitch_10.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                ' Leaving this as Nothing lets the ResourceManager use its default, which is the
                ' current thread's UI culture.
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property _next() As System.Drawing.Bitmap
            Get
                ' GetObject returns Nothing for an unknown name, and the CType then yields a
                ' Nothing bitmap rather than throwing.
                Dim obj As Object = ResourceManager.GetObject("next", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CCard1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CCard1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CCard2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CCard2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CCard3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CCard3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CCard4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CCard4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property paypal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("paypal", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property prev() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("prev", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
