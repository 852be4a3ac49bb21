''' <summary>Scan Image through frmScanFile's own code and the scanner stand-ins.</summary>
<NonParallelizable>
Public Class ScanTests
    ''' <summary>
    ''' Environment variable that the first test points at a picture file and that both tests clear,
    ''' so the form never sees a path left over from another run.
    ''' </summary>
    Private Const ScannerSetting As String = "PCS_SCANNER_IMAGE"

    ''' <summary>
    ''' Gives the size followed by every pixel's ARGB value, column by column. Two images match only
    ''' if they have the same size and the same colour at each position; a 3x2 image yields
    ''' "{Width=3, Height=2}" and then six numbers.
    ''' </summary>
    Private Shared Function Pixels(ByVal fileName As String) As String
        Using b As New Bitmap(fileName)
            Return b.Size.ToString() & String.Join(",", From x In Enumerable.Range(0, b.Width) From y In Enumerable.Range(0, b.Height) Select b.GetPixel(x, y).ToArgb())
        End Using
    End Function

    <Test> Public Sub AcquireFromEachSourceLoadsThePicture()
        Dim lPicture As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "pcs_scan_page.png")
        Using b As New Bitmap(3, 2)
            For x = 0 To 2
                ' The top row's red runs 0, 80, 160 and the bottom row's green runs 0, 90, 180, so
                ' all six pixels differ and a flipped or swapped copy would fail the comparison.
                b.SetPixel(x, 0, Color.FromArgb(255, 80 * x, 10, 200)) : b.SetPixel(x, 1, Color.FromArgb(255, 5, 90 * x, 30))
            Next
            b.Save(lPicture, System.Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim lSaved As String = lPicture & ".saved.png"
        Environment.SetEnvironmentVariable(ScannerSetting, lPicture)
        Try
            For Each lSource In {0, 1} ' the TWAIN source, then WIA
                Dim lForm As New PCStitch_10.frmScanFile
                ' The second delegate works the shown dialog: it picks the source by index and
                ' presses Acquire.
                DialogDriver.Answer(Sub() lForm.ShowDialog(), Sub(f As Form)
                                                                  CType(f.Controls("cmbSource"), ComboBox).SelectedIndex = lSource
                                                                  CType(f.Controls("cmdAcquire"), Button).PerformClick()
                                                              End Sub)
                ' The view's raster is written to a second file while the form is still open, so
                ' Pixels can read it back with Bitmap and compare it with the original.
                Call New LTRASTERIOLib.LEADRasterIOClass().Save(CType(lForm.Controls("lpicImage"), AxLTRASTERVIEWLib.AxLEADRasterView).Raster, lSaved)
                lForm.Close()
                Assert.That(lForm.Canceled, [Is].False)
                Assert.That(Pixels(lSaved), [Is].EqualTo(Pixels(lPicture)))
            Next
        Finally
            ' Cleared even when an assertion fails, so the later test does not inherit the picture
            ' path.
            Environment.SetEnvironmentVariable(ScannerSetting, Nothing)
            System.IO.File.Delete(lPicture) : System.IO.File.Delete(lSaved)
        End Try
    End Sub

    <Test> Public Sub CancelOrClosedWiaDialogCancelsTheScan()
        Environment.SetEnvironmentVariable(ScannerSetting, Nothing)
        ' Each button gets its own ScanImage call, and each call must leave its form marked as
        ' canceled.
        For Each lButton In {"cmdCancel", "cmdAcquire"}
            Dim lForm As PCStitch_10.frmScanFile = Nothing
            Dim lSources As Integer
            ' ScanImage creates the form itself, so the form and its source count are captured
            ' inside the callback and checked after the dialog returns.
            DialogDriver.Answer(Sub() PCStitch_10.ScanFuncs.ScanImage(), Sub(f As Form)
                                                                             lForm = CType(f, PCStitch_10.frmScanFile)
                                                                             lSources = CType(f.Controls("cmbSource"), ComboBox).Items.Count
                                                                             CType(f.Controls(lButton), Button).PerformClick()
                                                                         End Sub)
            Assert.That(lSources, [Is].EqualTo(1)) ' WIA only: no TWAIN source without a picture
            Assert.That(lForm.Canceled, [Is].True, lButton)
        Next
    End Sub
End Class
