''' <summary>
''' Select Font, a stitched font's file, and the Debug form's pattern buttons.
''' </summary>
Public Class FontTests

    ''' <summary>
    ''' Builds a font whose glyph i is 3 columns wide starting at column i * 4, so one blank column
    ''' separates glyphs, each drawn by one backstitch from (i*4, 0) to (i*4+3, 5); for "A", "B",
    ''' "C" the lefts are 0, 4, 8.
    ''' </summary>
    Private Shared Function MakeFont(ByVal ParamArray letters As String()) As PCStitch_10.aStitchedFont
        Dim f As New PCStitch_10.aStitchedFont
        PCStitch_10.StitchedFonts.SetDefaultProperties(f)
        For i As Integer = 0 To letters.Length - 1
            f.Glyphs.Add(New PCStitch_10.aGlyph With {.Letter = letters(i), .Left = i * 4, .Width = 3})
            f.theFontPattern.Lines.Add(New PCStitch_10.aBackStitch(i * 4, 0, i * 4 + 3, 5, 0))
        Next
        ' The last glyph ends at (n - 1) * 4 + 3 = n * 4 - 1, for example 11 for three letters;
        ' the height 5 matches the lines' lower end.
        f.theFontPattern.Width = letters.Length * 4 - 1
        f.theFontPattern.Height = 5
        Return f
    End Function

    ''' <summary>
    ''' Wraps the modal show in a one-argument call for DialogDriver.Answer and disposes the form
    ''' once the dialog returns.
    ''' </summary>
    Private Shared Sub ShowAndDispose(ByVal f As Form)
        Using f
            PCStitch_10.PCStitchForms.ShowPCSDialog(f)
        End Using
    End Sub

    <Test> Public Sub SelectFont_ListsTheFolder_OkSetsTheRunsFont_AndReopeningPreselectsIt()
        ' A fresh folder with two fonts, each saved as an STF file beside a JPG sample of the same
        ' name.
        Dim lDir As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "pcsfonts" & Guid.NewGuid.ToString("N"))
        System.IO.Directory.CreateDirectory(lDir)
        For Each n As String In {"Alpha", "Beta"}
            Dim f As PCStitch_10.aStitchedFont = MakeFont("A", "B")
            f.Save(System.IO.Path.Combine(lDir, n & ".STF"), 0, 0)
            f.BuildSampleImage().Save(System.IO.Path.Combine(lDir, n & ".JPG"), System.Drawing.Imaging.ImageFormat.Jpeg)
        Next
        PCStitch_10.PCStitchOptions.SetOption("StitchedFontPath", lDir)
        Try
            ' A new pattern has no text run yet, so the dialog cannot preselect a font from it.
            PCStitch_10.Main.gActivePattern = New PCStitch_10.aPattern
            Dim lItems As New List(Of String), lFirst As String = "", lReopened As String = ""
            DialogDriver.Answer(Sub() ShowAndDispose(New PCStitch_10.frmSelectFont),
                                Sub(d As Form)
                                    Dim cmb As ComboBox = CType(d.Controls("cmbStitchedFont"), ComboBox)
                                    lItems.AddRange(cmb.Items.Cast(Of String)())
                                    lFirst = cmb.Text
                                    ' Overwrites Alpha's sample with text that isn't an image; the
                                    ' Bitmap opened after the dialog only loads if Save Images
                                    ' wrote it again.
                                    System.IO.File.WriteAllText(System.IO.Path.Combine(lDir, "Alpha.JPG"), "stale")
                                    ' Save Images reports with a message box, answered by the
                                    ' nested Answer before the outer handler goes on.
                                    DialogDriver.Answer(Sub() DialogDriver.Click(d, "Save Images"), Sub(m As Form) DialogDriver.Click(m, "OK"))
                                    cmb.SelectedIndex = cmb.Items.IndexOf("Beta")
                                    DialogDriver.Click(d, "OK")
                                End Sub)
            ' Using releases the Bitmap, which keeps its file open while it lives, before Finally
            ' deletes the folder.
            Using lSaved As New Bitmap(System.IO.Path.Combine(lDir, "Alpha.JPG"))
                Assert.That(lSaved.Size, [Is].EqualTo(New Size(95, 33)), "Save Images writes each sample back to its file")
            End Using
            ' EquivalentTo ignores order, since the order of the folder listing is not fixed.
            Assert.That(lItems, [Is].EquivalentTo({"Alpha", "Beta"}))
            Assert.That(lFirst, [Is].Not.Empty, "with no run and no default font, the first font is preselected")
            ' OK stores the chosen font on the active pattern's text run by file name without
            ' extension; reopening the dialog must preselect it.
            Assert.That(PCStitch_10.Main.gActivePattern.ActiveTextRun.StitchedFontFileNameWithoutExtension, [Is].EqualTo("Beta"))
            DialogDriver.Answer(Sub() ShowAndDispose(New PCStitch_10.frmSelectFont),
                                Sub(d As Form)
                                    lReopened = d.Controls("cmbStitchedFont").Text
                                    d.Close()
                                End Sub)
            Assert.That(lReopened, [Is].EqualTo("Beta"))
        Finally
            ' Runs even when an assertion fails, so later tests don't see the option or the
            ' folder.
            PCStitch_10.PCStitchOptions.SetOption("StitchedFontPath", "")
            System.IO.Directory.Delete(lDir, True)
        End Try
    End Sub

    <Test> Public Sub Font_SavedAndLoadedBack_KeepsItsGlyphs_MissingFileLoadsEmpty()
        Dim lFile As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".STF")
        Try
            MakeFont("A", "B", "C").Save(lFile, 0, 0)
            Dim g As New PCStitch_10.aStitchedFont
            g.Load(lFile, 0)
            Assert.That(g.Glyphs.Select(Function(x) x.Letter), [Is].EqualTo({"A", "B", "C"}))
            ' Glyph 2 was made with Left = 2 * 4 = 8.
            Assert.That(g.Glyphs(2).Left, [Is].EqualTo(8))
            Assert.That(g.theFontPattern.Lines.Count, [Is].EqualTo(3))
            g.Glyphs.RemoveAt(0)
            ' An empty path saves to the file the font was loaded from; a fresh font read with
            ' Initialize sees the removed glyph.
            g.Save("", 0, 0)
            Dim h As New PCStitch_10.aStitchedFont
            h.Initialize(lFile)
            Assert.That(h.Glyphs.Count, [Is].EqualTo(2), "Save("""") writes the font's own file")
            Dim lSample As Bitmap = h.BuildSampleImage()
            ' Walks every pixel of the 95 by 33 sample by one index, x = i Mod 95 and y = i \ 95,
            ' looking for any dark one.
            Dim lDark As Boolean = Enumerable.Range(0, 95 * 33).Any(Function(i) lSample.GetPixel(i Mod 95, i \ 95).GetBrightness() < 0.5F)
            Assert.That(lDark, [Is].True, "the sample shows the glyph lines")
        Finally
            System.IO.File.Delete(lFile)
        End Try
        ' The file is deleted by now, so this load finds nothing; the font stays empty and still
        ' builds a sample of the usual size.
        Dim lMissing As New PCStitch_10.aStitchedFont
        lMissing.Load(lFile, 0)
        Assert.That(lMissing.Glyphs, [Is].Empty)
        Assert.That(lMissing.BuildSampleImage().Size, [Is].EqualTo(New Size(95, 33)))
    End Sub

    <Test> Public Sub DebugForm_PatternButtons_ClearSiteIDsAndReadOnlyPassword()
        Dim p As New PCStitch_10.aPattern
        ' One ID per site source, so Clear Security is checked against every source.
        For Each s As PCStitch_10.aPatternSecurity.enSiteSource In [Enum].GetValues(GetType(PCStitch_10.aPatternSecurity.enSiteSource))
            p.Security.AddIDs(1, 2, 3, 4, "", s)
        Next
        p.Security.ROPword = "secret"
        p.Security.IsReadOnly = True
        PCStitch_10.Main.gActivePattern = p
        DialogDriver.Answer(Sub() ShowAndDispose(New PCStitch_10.frmDebugMark),
                            Sub(d As Form)
                                DialogDriver.Click(d, "Clear Security")
                                DialogDriver.Click(d, "Clear Read Only")
                                d.Close()
                            End Sub)
        ' Clear Security keeps only the user-group ID; Clear Read Only empties the password and
        ' clears the flag, and both act on the active pattern object itself.
        Assert.That(p.Security.IDs.Select(Function(x) x.Source), [Is].EqualTo({PCStitch_10.aPatternSecurity.enSiteSource.PCSUserGroup}))
        Assert.That(p.Security.ROPword, [Is].Empty)
        Assert.That(p.Security.IsReadOnly, [Is].False)
    End Sub
End Class
