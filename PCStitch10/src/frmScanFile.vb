' Lets the user pick a scan source and loads the scanned image into lpicImage. The form hides
' rather than closes, and Canceled is set to True on Cancel, on an empty WIA result and on any
' error. The TWAIN session opens on Load with the form's window handle and ends on FormClosed, so
' every TWAIN Acquire happens between them. cmbSource lists the TWAIN sources first and one
' trailing "WIA" entry, and cmdAcquire_Click tells the two kinds apart only by index.
Option Strict Off
Option Explicit On

Imports PCStitch_10.PCStitchFuncs
Public Class frmScanFile
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Nothing in this class sets it back to False, so a form that is shown again keeps a True
    ''' value from an earlier cancel or error.
    ''' </summary>
    Public Canceled As Boolean = False
    Private _rasterTwain As LTRASTERTWAINLib.LEADRasterTwainClass = New LTRASTERTWAINLib.LEADRasterTwainClass()

    Public Sub New()
        InitializeComponent()
        AddHandler cmdAcquire.Click, AddressOf cmdAcquire_Click
    End Sub

    Private Sub frmScanFile_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        _rasterTwain.EndSession()
    End Sub

    Private Sub frmScanFile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Initialize our TWAIN session   
        _rasterTwain.InitSession(Me.Handle.ToInt32)

        LoadSources()
    End Sub

    ''' <summary>
    ''' Counts the TWAIN entries at the head of cmbSource. With 2 TWAIN sources, indexes 0 and 1 are
    ''' TWAIN and index 2 is WIA.
    ''' </summary>
    Private intTwainSourceCount As Integer = 0

    Private Sub LoadSources()
        For Each lSource As String In _rasterTwain.GetSources()
            cmbSource.Items.Add(lSource)
            intTwainSourceCount += 1
        Next
        ' WIA goes last, so with no TWAIN sources the list still has one entry and SelectedIndex 0
        ' is valid.
        cmbSource.Items.Add("WIA")
        cmbSource.SelectedIndex = 0
    End Sub

    Private Sub frmScanFile_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            SkinChanged()
        End If
    End Sub

    Public Sub SkinChanged()
        PCSSkinFormVisibleChange(Me)
    End Sub

    Public Sub AcquireBitmap(ByVal pBitmap As Integer)
        On Error GoTo ErrorHandler
        ' With Option Strict Off, the Integer is tested as a Boolean. A zero result skips the
        ' assignment but still hides the form, and Canceled stays unchanged.
        If pBitmap Then lpicImage.Raster.Bitmap = pBitmap
        Me.Hide()
        Exit Sub
ErrorHandler:
        Canceled = True
        PCStitchError(Err, "")
        Me.Hide()
    End Sub

    Private Sub cmdAcquire_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Indexes below the TWAIN count name a TWAIN source by its listed text. The one index past
        ' them is the WIA entry.
        If cmbSource.SelectedIndex < intTwainSourceCount Then
            AcquireBitmap(_rasterTwain.Acquire(cmbSource.Text))
        Else
            ScanWIAFile()
            Me.Hide()
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Canceled = True
        Me.Hide()
    End Sub

    Public Sub ScanWIAFile()
        Dim commonDialog As WIA.CommonDialogClass = New WIA.CommonDialogClass()
        Dim scannedImage As WIA.ImageFile
        Dim IO As New LTRASTERIOLib.LEADRasterIOClass
        Dim strFileName As String = ""
        On Error GoTo ErrorHandler

        scannedImage = commonDialog.ShowAcquireImage(WIA.WiaDeviceType.UnspecifiedDeviceType, WIA.WiaImageIntent.UnspecifiedIntent, WIA.WiaImageBias.MaximizeQuality, "{00000000-0000-0000-0000-000000000000}", True, True, False)
        If Not scannedImage Is Nothing Then
            strFileName = System.IO.Path.GetTempFileName()
            ' GetTempFileName creates the file. It is deleted first so that only its unique name
            ' is reused for SaveFile.
            Kill(strFileName)
            scannedImage.SaveFile(strFileName)
            IO.Load(lpicImage.Raster, strFileName, 24, 1, 1)
            Kill(strFileName)
        Else
            Canceled = True
            Me.Hide()
        End If
        Exit Sub

ErrorHandler:
        Canceled = True
        ' The temp file is removed here too, so a failure between saving and loading does not
        ' leave it behind.
        If System.IO.File.Exists(strFileName) Then Kill(strFileName)
        PCStitchError(Err, "")
        Me.Hide()
    End Sub

End Class
