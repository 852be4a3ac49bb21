' Plain stand-in for the raster imaging toolkit (view, file I/O, TWAIN, dialog and process objects).
Namespace AxLTRASTERVIEWLib
    ''' <summary>The raster behind a view: Bitmap is the handle of a picture (0 = none).</summary>
    Public Class RasterImage
        Private Shared sPictures As New List(Of Bitmap)
        Public Bitmap As Integer

        ''' <summary>Loads the file fully (no lock left on it) and answers the new picture's handle.</summary>
        Friend Shared Function LoadPicture(ByVal fileName As String) As Integer
            Using lFile As New Bitmap(fileName)
                sPictures.Add(New Bitmap(lFile))
            End Using
            Return sPictures.Count
        End Function

        Friend ReadOnly Property Picture As Bitmap
            Get
                Return sPictures(Bitmap - 1)
            End Get
        End Property
    End Class

    ''' <summary>Hidden raster holder; draws nothing.</summary>
    Public Class AxLEADRasterView
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize
        Public ReadOnly Raster As New RasterImage
        Public OcxState As AxHost.State

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace LTRASTERIOLib
    Public Class LEADRasterIOClass
        ''' <summary>Loads the image file into the raster; answers 0.</summary>
        Public Function Load(ByVal raster As AxLTRASTERVIEWLib.RasterImage, ByVal fileName As String, ByVal bitsPerPixel As Integer, ByVal page As Integer, ByVal pageCount As Integer) As Integer
            raster.Bitmap = AxLTRASTERVIEWLib.RasterImage.LoadPicture(fileName)
            Return 0
        End Function

        ''' <summary>Saves the raster's picture as a PNG file.</summary>
        Public Sub Save(ByVal raster As AxLTRASTERVIEWLib.RasterImage, ByVal fileName As String)
            raster.Picture.Save(fileName, System.Drawing.Imaging.ImageFormat.Png)
        End Sub
    End Class
End Namespace

Namespace LTRASTERTWAINLib
    ''' <summary>One source, present only when the scanner setting names a picture file (see WIA.vb).</summary>
    Public Class LEADRasterTwainClass
        Public Sub InitSession(ByVal hWnd As Integer)
        End Sub

        Public Sub EndSession()
        End Sub

        Public Function GetSources() As String()
            Return If(ScannerSetting.PictureFile() Is Nothing, New String() {}, New String() {"Picture File Scanner"})
        End Function

        ''' <summary>Scans one page from the source; answers the page's bitmap handle.</summary>
        Public Function Acquire(ByVal sourceName As String) As Integer
            Return AxLTRASTERVIEWLib.RasterImage.LoadPicture(ScannerSetting.PictureFile())
        End Function
    End Class
End Namespace

Namespace LTRASTERDLGKRNLib
    Public Class LEADRasterDlgKrnClass
        Public Sub InitDlg(ByVal flags As Integer)
        End Sub
    End Class
End Namespace

Namespace LTRASTERPROCLib
    Public Class LEADRasterProcessClass
    End Class
End Namespace
