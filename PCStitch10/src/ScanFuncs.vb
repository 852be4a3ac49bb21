Module ScanFuncs
    ''' <summary>
    ''' Tools > Scan Image: scans with frmScanFile; unless cancelled, saves the scanned picture as a
    ''' PNG file the user picks.
    ''' </summary>
    Public Sub ScanImage()
        Dim lScan As New frmScanFile
        Dim lSave As New SaveFileDialog With {.Filter = "PNG Image (*.png)|*.png", .DefaultExt = "png"}

        ShowPCSDialog(lScan)
        If Not lScan.Canceled AndAlso ShowPCSDialog(lSave) = DialogResult.OK Then
            Call New LTRASTERIOLib.LEADRasterIOClass().Save(lScan.lpicImage.Raster, lSave.FileName)
        End If
        lScan.Close()
    End Sub
End Module
