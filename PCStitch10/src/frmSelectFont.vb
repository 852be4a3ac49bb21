' Lists the .STF fonts in the stitched-font folder and shows each font's .JPG sample while its row
' is focused in the open drop-down. On OK, the chosen name goes to PatTools_Text_FontChange. The
' combo is owner-drawn, and DrawItem takes the sample for a row from FontSamples at that row's
' index. The list and the samples are filled only on the first Load of this form instance, guarded
' by a Static flag, so later showings keep that first scan and selection. Save Images writes every
' held sample back to its .JPG.
Option Strict Off
Option Explicit On
Public Class frmSelectFont

    ''' <summary>
    ''' Samples in the same order as cmbStitchedFont.Items, with bounds 0 to 200, filled by Load and
    ''' read by DrawItem and Save Images.
    ''' </summary>
    Dim FontSamples(0 To 200) As Bitmap

    ''' <summary>
    ''' The focused row of the open list also paints its own sample into picPreview. Drawing through
    ''' CreateGraphics is not kept, and a repaint of picPreview clears it.
    ''' </summary>
    Private Sub cmbStitchedFont_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbStitchedFont.DrawItem
        Dim objGraphics As Graphics
        Dim picGraphics As Graphics
        Dim objRect As Rectangle
        Dim objFont As Font
        Dim strItem As String

        objGraphics = e.Graphics
        picGraphics = picPreview.CreateGraphics
        objRect = e.Bounds
        objFont = cmbStitchedFont.Font

        If e.Index >= 0 Then
            strItem = CType(sender, ComboBox).Items(e.Index).ToString
            ' ComboBoxEdit marks the closed box's text area. It is painted white with no preview,
            ' while list rows are painted either highlighted or white.
            If (e.State And DrawItemState.ComboBoxEdit) = 0 Then
                If (e.State And DrawItemState.Focus) <> 0 Then
                    Dim ForeBrush As SolidBrush = New SolidBrush(SystemColors.Highlight)
                    objGraphics.FillRectangle(ForeBrush, objRect.X, objRect.Y, objRect.Width, objRect.Height)
                    ForeBrush.Dispose()
                    picGraphics.DrawImage(FontSamples(e.Index), New Point(1, 1))
                Else
                    objGraphics.FillRectangle(Brushes.White, objRect.X, objRect.Y, objRect.Width, objRect.Height)
                End If
                objGraphics.DrawString(strItem, objFont, Brushes.Black, objRect.X, objRect.Top)
                objRect.X = objRect.X + 100
            Else
                objGraphics.FillRectangle(Brushes.White, objRect.X, objRect.Y, objRect.Width, objRect.Height)
                objGraphics.DrawString(strItem, objFont, Brushes.Black, objRect.X, objRect.Top)
            End If
        End If
        picGraphics.Dispose()
    End Sub

    Private Sub frmSelectFont_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim varLocation As String
        Dim varFileName As String
        Dim varString As String
        Static Initialized As Boolean = False
        Dim f As aStitchedFont
        Dim i As Integer
        Static Samplepath As String

        i = 0
        ' Static locals in an instance method live per form instance, so a hidden and reshown form
        ' skips the rescan.
        If Initialized = False Then
            varLocation = GetStitchedFontPath()
            varFileName = varLocation & System.IO.Path.DirectorySeparatorChar & "*.STF"
            cmbStitchedFont.Items.Clear()
            cmbStitchedFont.SelectedIndex = -1
            Dim strFont As String = ""
            ' The name is upper-cased so the match below ignores case. With no active run, or an
            ' empty name, the default "SMALL BACKSTITCH FONT" is used.
            If Not gActivePattern.ActiveTextRun Is Nothing Then
                strFont = gActivePattern.ActiveTextRun.StitchedFontFileNameWithoutExtension.ToUpper
            End If
            If strFont = "" Then
                strFont = "SMALL BACKSTITCH FONT"
            End If
            ' Dir with a pattern returns the first match, and each bare Dir() call returns the
            ' next. An empty result ends the loop.
            varString = Dir(varFileName)
            Do While varString <> ""
                f = New aStitchedFont
                varFileName = varLocation & System.IO.Path.DirectorySeparatorChar & varString
                f.QuickLoad = True
                varFileName = System.IO.Path.GetFileNameWithoutExtension(varString)
                cmbStitchedFont.Items.Add(varFileName)
                Samplepath = GetStitchedFontPath() & System.IO.Path.DirectorySeparatorChar & varFileName & ".JPG"

                ' Each .STF needs a .JPG with the same base name in the font folder. Reading it
                ' throws if it is missing. Only its bytes are kept, so Save Images can write it.
                FontSamples(i) = New Bitmap(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(Samplepath)))
                i = i + 1
                ' An active run named "Small Backstitch Font" becomes "SMALL BACKSTITCH FONT". It
                ' then selects the file "small backstitch font.STF", which was just added as the
                ' last item.
                If varFileName.ToUpper = strFont Then cmbStitchedFont.SelectedIndex = cmbStitchedFont.Items.Count - 1
                varString = Dir()
            Loop
            ' When no file matched, the first listed font is chosen, provided any exist.
            If cmbStitchedFont.SelectedIndex = -1 And cmbStitchedFont.Items.Count > 0 Then
                cmbStitchedFont.SelectedIndex = 0
            End If

            Initialized = True
        End If

    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' The combo text is the file's base name, which becomes the run's
        ' StitchedFontFileNameWithoutExtension.
        PatTools_Text_FontChange(cmbStitchedFont.Text)
        Me.Hide()
    End Sub

    Private Sub btnSaveImages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveImages.Click
        Dim i As Integer
        Dim strFile As String

        For i = 0 To cmbStitchedFont.Items.Count - 1
            ' The path is rebuilt from the item text exactly as Load built it, so each sample goes
            ' back to the file it came from.
            strFile = GetStitchedFontPath() & System.IO.Path.DirectorySeparatorChar & cmbStitchedFont.Items(i).ToString & ".JPG"

            ' Re-encodes the in-memory bitmap as JPEG over the existing file.
            FontSamples(i).Save(strFile, System.Drawing.Imaging.ImageFormat.Jpeg)

        Next i

        MsgBox("done")
    End Sub
End Class
