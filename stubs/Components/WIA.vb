' Plain stand-in for Windows Image Acquisition: the "scanned" page is the picture file named by
' the environment variable PCS_SCANNER_IMAGE; without one the dialog answers as if closed (Nothing).
Friend Module ScannerSetting
    ''' <summary>The picture file the scanners deliver, or Nothing when none is set or found.</summary>
    Function PictureFile() As String
        Dim lPath As String = Environment.GetEnvironmentVariable("PCS_SCANNER_IMAGE")
        Return If(lPath <> "" AndAlso System.IO.File.Exists(lPath), lPath, Nothing)
    End Function
End Module

Namespace WIA
    Public Enum WiaDeviceType
        UnspecifiedDeviceType
    End Enum

    Public Enum WiaImageIntent
        UnspecifiedIntent
    End Enum

    Public Enum WiaImageBias
        MaximizeQuality
    End Enum

    Public Class CommonDialogClass
        Public Function ShowAcquireImage(ByVal deviceType As WiaDeviceType, ByVal intent As WiaImageIntent, ByVal bias As WiaImageBias, ByVal formatID As String, ByVal alwaysSelectDevice As Boolean, ByVal useCommonUI As Boolean, ByVal cancelError As Boolean) As ImageFile
            Dim lPath As String = ScannerSetting.PictureFile()
            Return If(lPath Is Nothing, Nothing, New ImageFile With {.mPath = lPath})
        End Function
    End Class

    Public Class ImageFile
        Friend mPath As String

        Public Sub SaveFile(ByVal fileName As String)
            System.IO.File.Copy(mPath, fileName)
        End Sub
    End Class
End Namespace
