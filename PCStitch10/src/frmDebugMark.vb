' Hosts a set of developer test actions on one form, each run by its own button or control event.
' On load it fills the owner-drawn combo with three alphabet names and builds one sample bitmap
' per alphabet into FontSamples. The slot order of FontSamples matches the combo item order, so
' DrawItem can find a bitmap by item index. Other handlers edit the active pattern's security
' entries, rewrite every font file in a folder, import floss rows from a text file into a color
' list, print an export image, and pass an order request to another top-level window through
' WM_COPYDATA.
Option Strict On
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports LTRASTERPROCLib

Public Class frmDebugMark

    Private _rasterProc As LEADRasterProcessClass = New LEADRasterProcessClass()

    ''' <summary>
    ''' Win32 imports for OpenDistOrder: FindWindow finds the target window by its title,
    ''' GetWindowThreadProcessId supplies the process id for AppActivate, and SendMessage delivers
    ''' the CopyData block.
    ''' </summary>
    Public Declare Function GetClassName Lib "user32" Alias "GetClassNameA" (ByVal hwnd As IntPtr, ByVal lpClassName As String, ByVal nMaxCount As Integer) As Integer
    Private Declare Auto Function FindWindow Lib "user32" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    ''' <summary>
    ''' lParam is passed ByRef so the receiving window gets a pointer to the CopyData structure,
    ''' which is what WM_COPYDATA expects.
    ''' </summary>
    Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByRef lParam As CopyData) As IntPtr
    Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hwnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer

    Public Const WM_COPYDATA As Integer = &H4A
    ''' <summary>
    ''' Mirrors the Win32 COPYDATASTRUCT layout field by field; the field order must stay as it is
    ''' because the receiver reads the fields by position.
    ''' </summary>
    Public Structure CopyData
        Dim dwData As IntPtr        ' this should be an identifier so you know what needs to be done with the message.
        Dim cbData As Integer       ' size of lpData
        Dim lpData As IntPtr  ' pointer to data to be sent to other window
    End Structure


    Private lExport As PCSPatternExport

    ''' <summary>
    ''' Holds one prebuilt sample image per alphabet, indexed the same way as the cmbMapToFloss
    ''' items; Load fills slots 0 to 2.
    ''' </summary>
    Private FontSamples(3) As Bitmap

    Private Sub frmDebugMark_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.HelpProvider1.HelpNamespace = HELP_FILE
        Me.HelpProvider1.SetHelpKeyword(Me, "Basic_Pattern_Information.htm")

        Call PCStitchDEBUG.DebugInfo("Load", "frmDebugMark")

        cmbMapToFloss.Items.Add("Alphabet 1")
        cmbMapToFloss.Items.Add("Alphabet 2")
        cmbMapToFloss.Items.Add("Alphabet 3")

        ' Each alphabet gets a fresh aStitchedFont that is loaded before BuildSampleImage is
        ' called; the slot index must stay aligned with the Items.Add order above.
        Dim afont As New aStitchedFont
        afont.Load("C:\tmp\fonts\alphabet 1.stf", 0)
        FontSamples(0) = afont.BuildSampleImage
        afont = New aStitchedFont
        afont.Load("C:\tmp\fonts\alphabet 2.stf", 0)
        FontSamples(1) = afont.BuildSampleImage
        afont = New aStitchedFont
        afont.Load("C:\tmp\fonts\alphabet 3.stf", 0)
        FontSamples(2) = afont.BuildSampleImage
    End Sub

    Private Sub frmDebugMark_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Call PCStitchDEBUG.DebugInfo("Activated", "frmDebugMark")
    End Sub

    Private Sub frmDebugMark_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Call PCStitchDEBUG.DebugInfo("Resize", "frmDebugMark")
    End Sub

    ''' <summary>
    ''' Removes the stored site IDs for three site sources from the active pattern; unlike
    ''' Button2_Click, it leaves PCSUserGroup untouched.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        gActivePattern.Security.ClearIDSFrom(aPatternSecurity.enSiteSource.PCStitchContent)
        gActivePattern.Security.ClearIDSFrom(aPatternSecurity.enSiteSource.PatternPieces)
        gActivePattern.Security.ClearIDSFrom(aPatternSecurity.enSiteSource.PatternsOnline)
    End Sub


    ''' <summary>
    ''' Shows the print dialog first and prints only on OK. The dialog is disposed on both paths,
    ''' while the PrintDocument it was given keeps the chosen printer settings for Print.
    ''' </summary>
    Sub PrintTheImage()
        'this is an experiment...
        Dim thePrintDoc As New PrintDocument
        Dim thePrintDlg As New PrintDialog
        thePrintDlg.Document = thePrintDoc
        If (ShowPCSDialog(thePrintDlg) <> Windows.Forms.DialogResult.OK) Then
            thePrintDlg.Dispose()
            Exit Sub
        End If
        thePrintDlg.Dispose()

        AddHandler thePrintDoc.PrintPage, AddressOf PrintThePage
        thePrintDoc.DocumentName = "Stamped Image"
        thePrintDoc.Print()

    End Sub

    ''' <summary>
    ''' Page handler for PrintTheImage: rebuilds the export at the printer's horizontal DPI, mirrors
    ''' it horizontally and draws it unscaled at the printable area's top-left corner. HasMorePages
    ''' False limits the job to one page.
    ''' </summary>
    Sub PrintThePage(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        lExport.DPI = CInt(ev.Graphics.DpiX)
        lExport.BuildImage()
        lExport.theImage.RotateFlip(RotateFlipType.RotateNoneFlipX)
        Dim left As Integer
        Dim top As Integer
        left = CInt(ev.PageSettings.PrintableArea.Left)
        top = CInt(ev.PageSettings.PrintableArea.Top)
        ev.Graphics.DrawImageUnscaled(lExport.theImage, New Point(left, top))
        ev.HasMorePages = False

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim afont As aStitchedFont = Nothing

        Dim thefilename As String

        ' Dir with a pattern returns the first match, and each later Dir() call returns the next
        ' one until an empty string ends the loop. Dir returns bare names, so the folder path is
        ' added in front before use.
        thefilename = Dir("c:\tmp\Fonts\Broken\*.stf")
        Do While thefilename <> ""
            afont = New aStitchedFont
            thefilename = "C:\tmp\Fonts\Broken\" & thefilename
            lblFileName.Text = thefilename
            ' DoEvents lets the label repaint for each file while the loop holds the UI thread.
            Application.DoEvents()
            SetDefaultProperties(afont)
            afont.Initialize(thefilename)
            ' Resets the font's embedded security: it blanks the license holder, clears the IDs
            ' for four site sources, then adds a single PCStitchContent entry before saving the
            ' file back.
            afont.theFontPattern.Security.LicensedTo = ""
            afont.theFontPattern.Security.ClearIDSFrom(aPatternSecurity.enSiteSource.PatternPieces)
            afont.theFontPattern.Security.ClearIDSFrom(aPatternSecurity.enSiteSource.PatternsOnline)
            afont.theFontPattern.Security.ClearIDSFrom(aPatternSecurity.enSiteSource.PCStitchContent)
            afont.theFontPattern.Security.ClearIDSFrom(aPatternSecurity.enSiteSource.PCSUserGroup)
            afont.theFontPattern.Security.AddIDs(-2, 0, 0, 0, "", aPatternSecurity.enSiteSource.PCStitchContent)
            afont.Save("", 0, 0)
            thefilename = Dir()
        Loop

        MsgBox("All Done")

    End Sub

    ''' <summary>
    ''' Owner-draw handler: a focused dropdown entry gets a highlight fill, and its sample bitmap is
    ''' drawn into picPreview through a separate Graphics. The edit portion only repeats the text on
    ''' white. When e.Index is below zero, the handler only disposes g1.
    ''' </summary>
    Private Sub cmbMapToFloss_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbMapToFloss.DrawItem
        'e.g. LISTBOX1 defined as an OWNERDRAW

        Dim g As Graphics = e.Graphics
        Dim g1 As Graphics = picPreview.CreateGraphics
        Dim rect As Rectangle = e.Bounds
        Dim font As Font

        font = cmbMapToFloss.Font

        If e.Index >= 0 Then
            Dim s As String = DirectCast(sender, ComboBox).Items(e.Index).ToString()

            ' ComboBoxEdit is set when drawing the closed box's text area, so this branch handles
            ' only the dropdown list entries.
            If (e.State And DrawItemState.ComboBoxEdit) = 0 Then
                If (e.State And DrawItemState.Focus) <> 0 Then
                    Dim aBrush As New SolidBrush(SystemColors.Highlight)
                    g.FillRectangle(aBrush, rect.X, rect.Y, rect.Width, rect.Height)
                    aBrush.Dispose()
                    g1.DrawImage(FontSamples(e.Index), New Point(1, 1))
                Else
                    g.FillRectangle(Brushes.White, rect.X, rect.Y, rect.Width, rect.Height)
                End If
                g.DrawString(s, font, Brushes.Black, rect.X, rect.Top)
                rect.X += 100
            Else
                g.FillRectangle(Brushes.White, rect.X, rect.Y, rect.Width, rect.Height)
                g.DrawString(s, font, Brushes.Black, rect.X, rect.Top)
            End If

        End If
        g1.Dispose()
    End Sub

    Private Sub cmbMapToFloss_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMapToFloss.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Reads comma-delimited records of five fields, in the order code, owner, quarters,
    ''' intXWS_PCS, long name. Each record is added as a floss to the color list stored under SUL,
    ''' and that list is then saved.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim intFileNum As Integer
        Dim strCode As String = ""
        Dim alist As ColorList
        Dim strLongName As String = ""
        Dim intOwner As Short
        Dim intQuarters As Short
        Dim intXWS_PCS As Short

        alist = gFlossLists.GetColorList("SUL")

        intFileNum = FreeFile()
        FileOpen(intFileNum, "C:\tmp\SullivansFlosses.txt", OpenMode.Input, OpenAccess.Read)
        ' Finally closes the file number even if Input throws on a malformed record; in that case
        ' SaveToFile is not reached.
        Try
            Do Until EOF(intFileNum)
                Input(intFileNum, strCode)
                Input(intFileNum, intOwner)
                Input(intFileNum, intQuarters)
                Input(intFileNum, intXWS_PCS)
                Input(intFileNum, strLongName)
                alist.AddFloss(strCode, strLongName, intOwner, intQuarters, intXWS_PCS)
            Loop
        Finally
            FileClose(intFileNum)
        End Try
        alist.SaveToFile("")
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        OpenDistOrder(2, 121355)
    End Sub

    ''' <summary>
    ''' Sends "SFID|order" as an ANSI string to the top-level window titled Distribution. For SFID 2
    ''' and order 121355, the payload is 2|121355 and cbData is 8.
    ''' </summary>
    Private Sub OpenDistOrder(ByVal SFID As Integer, ByVal intOrderNumber As Integer)
        Dim docHWnd As IntPtr
        Dim ws As String
        ws = SFID.ToString & "|" & intOrderNumber.ToString
        Dim cdt As CopyData
        Try

            docHWnd = FindWindow(Nothing, "Distribution")
            ' A zero handle means no window with that title exists, so the user is told and
            ' nothing is sent.
            If (docHWnd.ToInt32 = 0) Then
                MsgBox("Can't Open Distribution Order")
                Exit Sub
            End If

            Dim procId As Integer

            ' Gets the window's owning process id so AppActivate can bring that application to the
            ' front before the message is sent.
            GetWindowThreadProcessId(docHWnd, procId)
            AppActivate(procId)

            If ws <> "" Then
                ' SendMessage waits until the receiver has handled the message, so the unmanaged
                ' copy can be freed as soon as it returns.
                cdt.lpData = Marshal.StringToHGlobalAnsi(ws)
                cdt.cbData = ws.Length
                SendMessage(docHWnd, WM_COPYDATA, IntPtr.Zero, cdt)
                Marshal.FreeHGlobal(cdt.lpData)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clears the active pattern's read-only password and turns off its read-only flag.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        gActivePattern.Security.ROPword = ""
        gActivePattern.Security.IsReadOnly = False
    End Sub
End Class
