''' <summary>
''' Export image and Save Legend through frmExport's own code, then the rules they rest on.
''' </summary>
<NonParallelizable>
Public Class ExportTests
    ''' <summary>
    ''' Export folder; it is emptied before each test.
    ''' </summary>
    Private lDir As String
    ''' <summary>
    ''' Mode in force before the test, put back in TearDown because SetUp forces PRO.
    ''' </summary>
    Private lOldMode As PCStitch_10.Security.PCStitchModeType

    <SetUp> Public Sub SetUp()
        If PCStitch_10.Main.gfrmMainForm Is Nothing Then PCStitch_10.Main.Initialize(New String() {})
        ' one folder kept between runs: Mono's file dialog fails on a last-used folder that was deleted
        lDir = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "pcs_export_tests")
        System.IO.Directory.CreateDirectory(lDir)
        ' Old files are removed so that every file asserted on was written by the current test.
        For Each lFile As String In System.IO.Directory.GetFiles(lDir)
            System.IO.File.Delete(lFile)
        Next
        lOldMode = PCStitch_10.Security.PCStitchMode
        ' PRO mode so that the PRO-only export controls are present;
        ' AreaFields_MapToAreaToExportAndBack switches to Pattern Viewer partway through.
        PCStitch_10.Security.PCStitchMode = PCStitch_10.Security.PCStitchModeType.PRO
        SetOpt(PCStitch_10.PCStitchOptions.PCSOption.Export_DPI, 150) ' 10 pixels a stitch on 15 count
        ' Display key 1 is expected to draw filled colour blocks, which the red pixel checks rely
        ' on; key 2 draws symbols.
        SetOpt(PCStitch_10.PCStitchOptions.PCSOption.Export_SDA, 1)
        ' With a 10-pixel border and 10-pixel stitches, a 20 x 10 pattern exports at 20*10+2*10 =
        ' 220 by 10*10+2*10 = 120 pixels. Stitch (x, y) starts at pixel (10+10x, 10+10y), so the
        ' middle of (2, 3) is (35, 45).
        SetOpt(PCStitch_10.PCStitchOptions.PCSOption.Export_BorderSize, 10)
        SetOpt(PCStitch_10.PCStitchOptions.PCSOption.Export_BackgroundColor, Color.White.ToArgb)
        SetOpt(PCStitch_10.PCStitchOptions.PCSOption.Export_LastPatTitle, "")
    End Sub

    <TearDown> Public Sub TearDown()
        PCStitch_10.Security.PCStitchMode = lOldMode
        ' ToList copies the open forms first, because closing one changes Application.OpenForms
        ' while it is being walked.
        For Each f As Form In Application.OpenForms.OfType(Of PCStitch_10.frmExport)().ToList() ' left open by a failed test
            f.Close()
        Next
    End Sub

    Private Shared Sub SetOpt(ByVal o As PCStitch_10.PCStitchOptions.PCSOption, ByVal v As Object)
        PCStitch_10.PCStitchOptions.SetOption(o, v)
    End Sub

    ''' <summary>20 x 10 on 15 count: full, 3/4, 1/4, half, petite, a blend, a French knot, a bead, a line.</summary>
    Private Shared Function MakePattern(ByVal title As String) As PCStitch_10.aPattern
        Dim p As New PCStitch_10.aPattern With {.Title = title, .Author = "Ann Author", .Company = "Co", .Copyright = "(c) 2024", .Fabric = "Aida", .Width = 20, .Height = 10, .ClothCountX = 15, .ClothCountY = 15}
        Dim a As New PCStitch_10.PaletteEntry With {.theFloss = New PCStitch_10.Floss("DMC", "321", "Red", Color.Red)}
        ' Only the red entry gets a style symbol of its own (r for 3/4, unlike its default R),
        ' which is why LegendSections expects a 3/4 section but no 1/4 one.
        a.Symbol.TheSymbolCharacter = "R"c
        a.StyleSymbols.Add(New PCStitch_10.aSymbol With {.TheSymbolCharacter = "r"c, .Style = PCStitch_10.aStitch.StitchStyle.ThreeQuarter})
        Dim b As New PCStitch_10.PaletteEntry With {.theFloss = New PCStitch_10.Floss("DMC", "310", "Black", Color.Black), .theBlend = New PCStitch_10.Floss("DMC", "B5200", "Snow", Color.White)}
        Dim c As New PCStitch_10.PaletteEntry With {.ItemType = PCStitch_10.PaletteEntry.PaletteEntryType.Bead, .theFloss = New PCStitch_10.Floss("MH", "00557", "Gold", Color.Gold)}
        b.Symbol.TheSymbolCharacter = "K"c
        c.Symbol.TheSymbolCharacter = "*"c
        ' The entries are indexed in the order added: 0 is red, 1 is the black and snow blend, 2
        ' is the gold bead. The palette argument of each stitch and line below matches these
        ' indexes in the legend assertions.
        p.thePalette.Entries.AddRange({a, b, c})
        p.Stitches.Add(New PCStitch_10.aStitch(2, 3, PCStitch_10.aStitch.StitchStyle.FullStitch, 0))
        p.Stitches.Add(New PCStitch_10.aStitch(3, 3, PCStitch_10.aStitch.StitchStyle.ThreeQuarter, 0, 1))
        p.Stitches.Add(New PCStitch_10.aStitch(4, 3, PCStitch_10.aStitch.StitchStyle.Quarter, 0, 2))
        p.Stitches.Add(New PCStitch_10.aStitch(5, 3, PCStitch_10.aStitch.StitchStyle.Half, 1))
        p.Stitches.Add(New PCStitch_10.aStitch(6, 3, PCStitch_10.aStitch.StitchStyle.Petite, 0, 3))
        p.Stitches.Add(New PCStitch_10.aStitch(7, 3, PCStitch_10.aStitch.StitchStyle.Fnot, 1))
        p.Stitches.Add(New PCStitch_10.aStitch(8, 3, PCStitch_10.aStitch.StitchStyle.Bead, 2))
        p.Lines.Add(New PCStitch_10.aBackStitch(1, 6, 9, 6, 1))
        p.Instructions = "{\rtf1\ansi Two strands.\par}"
        p.theNotes.Add(New PCStitch_10.aNote With {.theRTFText = "{\rtf1\ansi Note one.\par}"})
        Return p
    End Function

    ''' <summary>
    ''' Selection and pattern are set before Show. Leaving out the selection passes an empty
    ''' Rectangle, and with one the tests expect the whole pattern.
    ''' </summary>
    Private Shared Function Open(ByVal p As PCStitch_10.aPattern, Optional ByVal selection As Rectangle = Nothing) As PCStitch_10.frmExport
        Dim f As New PCStitch_10.frmExport
        f.theSelectorArea = selection
        f.thePattern = p
        f.Show()
        Return f
    End Function

    Private Shared Function Exporter(ByVal f As PCStitch_10.frmExport) As PCStitch_10.PCSPatternExport
        ' Reads frmExport's private lExport field by reflection; if that field is renamed,
        ' GetField gives Nothing and the call throws.
        Return CType(GetType(PCStitch_10.frmExport).GetField("lExport", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), PCStitch_10.PCSPatternExport)
    End Function

    Private Shared Sub Pick(ByVal cb As ComboBox, ByVal key As Integer)
        ' Selects by key, not by text; First throws when no item carries the key.
        cb.SelectedItem = cb.Items.Cast(Of PCStitch_10.PCStitchStructures.PCSComboItem)().First(Function(i) i.Key = key)
    End Sub

    ''' <summary>Clicks a Save button of the dialog and answers its SaveFileDialog with the file name.</summary>
    Private Shared Sub SaveAs(ByVal button As Button, ByVal fileName As String)
        DialogDriver.Answer(Sub() button.PerformClick(), Sub(d As Form) DialogDriver.ChooseFile(d, fileName))
    End Sub

    Private Shared Function Head(ByVal fileName As String) As String
        ' The first four bytes as dash-joined hex pairs, such as "89-50-4E-47" for PNG, ready to
        ' compare with each format's leading signature; a file shorter than four bytes throws.
        Return BitConverter.ToString(System.IO.File.ReadAllBytes(fileName), 0, 4)
    End Function

    <Test> Public Sub ExportImage_PreviewsSavesEachFormatAndRemembers()
        Dim p As PCStitch_10.aPattern = MakePattern("Image")
        Dim f As PCStitch_10.frmExport = Open(p)
        f.cbAutoPreview.Checked = True
        Dim lRed As Color = Exporter(f).theImage.GetPixel(10 + 25, 10 + 35) ' middle of the full stitch at (2, 3)
        Assert.That(lRed.ToArgb, [Is].EqualTo(Color.Red.ToArgb))
        Pick(f.cmbSDA, 2) ' symbols: the cell is no longer a red block
        Assert.That(Exporter(f).theImage.GetPixel(10 + 25, 10 + 35).ToArgb, [Is].Not.EqualTo(Color.Red.ToArgb))
        f.cbAutoPreview.Checked = False
        Assert.That(Exporter(f).theImage, [Is].Null, "auto preview off clears the preview")
        Pick(f.cmbSDA, 1)
        ' JPEG's signature is given to three bytes, so StartsWith compares only the known prefix
        ' of Head's four bytes.
        Dim lMagic As New Dictionary(Of String, String) From {{"bmp", "42-4D"}, {"jpg", "FF-D8-FF"}, {"tif", "49-49-2A-00"}, {"png", "89-50-4E-47"}, {"gif", "47-49-46-38"}}
        For Each lType As String In lMagic.Keys
            SetOpt(PCStitch_10.PCStitchOptions.PCSOption.Export_FileFormat, lType) ' the dialog opens on this file type
            Dim lFile As String = System.IO.Path.Combine(lDir, "pattern." & lType)
            SaveAs(f.btnSaveImage, lFile)
            Assert.That(Head(lFile), [Does].StartWith(lMagic(lType)), lType)
            Using b As New Bitmap(lFile)
                Assert.That(b.Size, [Is].EqualTo(New Size(220, 120)), lType) ' 20 x 10 stitches of 10 pixels and a 10 pixel border
                If lType = "bmp" Then Assert.That(b.GetPixel(35, 45).ToArgb, [Is].EqualTo(Color.Red.ToArgb))
            End Using
        Next
        ' Each save is expected to remember the folder of the last file as the export path.
        Assert.That(PCStitch_10.PCStitchOptions.GetOption(PCStitch_10.PCStitchOptions.PCSOption.Export_FilePath).theString, [Is].EqualTo(lDir))
        f.WindowState = FormWindowState.Normal
        f.Bounds = New Rectangle(40, 30, 700, 520)
        Pick(f.cmbSDA, 3)
        ' Settings are expected to be stored on the way out, so a new form for a pattern with the
        ' same title shows these bounds, display key 3 and the 150 DPI from SetUp.
        f.btnClose.PerformClick()
        f.Close()
        f = Open(MakePattern("Image"))
        Assert.That(f.Bounds, [Is].EqualTo(New Rectangle(40, 30, 700, 520)), "window place comes back")
        Assert.That(CType(f.cmbSDA.SelectedItem, PCStitch_10.PCStitchStructures.PCSComboItem).Key, [Is].EqualTo(3), "settings come back")
        Assert.That(CType(f.cmbDPI.SelectedItem, PCStitch_10.PCStitchStructures.PCSComboItem).Key, [Is].EqualTo(150))
        f.Close()
    End Sub

    <Test> Public Sub SaveLegend_WritesTheRtf()
        ' Inches, so the design area reads 0.53" x 0.27": 8/15 = 0.53 and 4/15 = 0.27 for 8 x 4
        ' stitches on 15 count.
        SetOpt(PCStitch_10.PCStitchOptions.PCSOption.UnitOfMeasure, CInt(PCStitch_10.PCSPageSetup.MeasurementType.msInches))
        ' Set as the active pattern as well as passed to the form, because LegendSections shows
        ' that ExportLegend works from the active pattern alone.
        PCStitch_10.Main.gActivePattern = MakePattern("Legend")
        Dim f As PCStitch_10.frmExport = Open(PCStitch_10.Main.gActivePattern)
        Dim lFile As String = System.IO.Path.Combine(lDir, "Legend.RTF") ' the dialog's own extension
        SaveAs(f.btnSaveLegend, lFile)
        f.Close()
        Assert.That(System.IO.File.ReadAllText(lFile), [Does].StartWith("{\rtf"))
        Using r As New RichTextBox
            ' Loading into a RichTextBox turns the RTF into plain text, so the checks below see
            ' tabs and words, not control codes.
            r.LoadFile(lFile, RichTextBoxStreamType.RichText)
            For Each s As String In {"Title:" & vbTab & "Legend", "Author:" & vbTab & "Ann Author", "Company:" & vbTab & "Co", "Copyright:" & vbTab & "(c) 2024", "Fabric:" & vbTab & "Aida",
                                     "Grid Size:" & vbTab & "20W x 10H", "Design Area:" & vbTab & "0.53"" x 0.27""  (8 x 4 stitches)",
                                     "Legend: Stitches", "Legend: BackStitch Lines", "Instructions", "Two strands.", "Pattern Notes", "Note one."}
                Assert.That(r.Text, [Does].Contain(s))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' From/To fields are one-based and inclusive, AreaToExport zero-based; a PRO selection fills
    ''' them, Pattern Viewer mode always exports the whole pattern.
    ''' </summary>
    <Test> Public Sub AreaFields_MapToAreaToExportAndBack()
        ' The selection is a zero-based x, y, width and height: columns 4 to 9 and rows 2 to 4,
        ' which show as From 5,3 and To 10,5 in the one-based inclusive fields.
        Dim f As PCStitch_10.frmExport = Open(MakePattern("Area"), New Rectangle(4, 2, 6, 3))
        Assert.That({f.txtArea1X.Value, f.txtArea1Y.Value, f.txtArea2X.Value, f.txtArea2Y.Value, f.cbEntireArea.Checked}, [Is].EqualTo({5D, 3D, 10D, 5D, False}))
        f.btnPreview.PerformClick()
        Assert.That(Exporter(f).AreaToExport, [Is].EqualTo(New Rectangle(4, 2, 6, 3)))
        ' 6 x 3 stitches of 10 pixels plus a 10-pixel border on each side give 60+20 = 80 by 30+20
        ' = 50.
        Assert.That(Exporter(f).theImage.Size, [Is].EqualTo(New Size(80, 50)))
        f.cbEntireArea.Checked = True
        f.btnPreview.PerformClick()
        Assert.That(Exporter(f).AreaToExport, [Is].EqualTo(New Rectangle(0, 0, 20, 10)))
        f.Close()
        PCStitch_10.Security.PCStitchMode = PCStitch_10.Security.PCStitchModeType.PatternViewer
        SetOpt(PCStitch_10.PCStitchOptions.PCSOption.Export_DPI, 600) ' saved in PRO mode, not listed here
        f = Open(MakePattern("Area"), New Rectangle(4, 2, 6, 3))
        Assert.That(f.TabControl1.TabPages.Contains(f.tpOptions) Or f.TabControl1.TabPages.Contains(f.tpOverlay) Or f.cmbBGColor.Visible, [Is].False, "PRO controls hidden")
        f.btnPreview.PerformClick()
        ' In this mode the selection passed in is ignored, and the whole 20 x 10 pattern is
        ' exported.
        Assert.That(Exporter(f).AreaToExport, [Is].EqualTo(New Rectangle(0, 0, 20, 10)))
        f.Close()
    End Sub

    <Test> Public Sub BackgroundMissingFromTheList_TakesTheFlag3Slot()
        ' A colour that is not among the combo's listed colours; the form is expected to place it
        ' in the item whose Flag is 3 rather than lose it.
        Dim lOdd As Color = Color.FromArgb(255, 1, 2, 3)
        SetOpt(PCStitch_10.PCStitchOptions.PCSOption.Export_BackgroundColor, lOdd.ToArgb)
        Dim f As PCStitch_10.frmExport = Open(MakePattern("Colour"))
        Dim lItem As PCStitch_10.PCStitchStructures.PCSComboColorItem = CType(f.cmbBGColor.SelectedItem, PCStitch_10.PCStitchStructures.PCSComboColorItem)
        Assert.That(lItem.Flag, [Is].EqualTo(3))
        Assert.That(lItem.theColor.ToArgb, [Is].EqualTo(lOdd.ToArgb))
        f.btnPreview.PerformClick()
        ' Pixel (1, 1) lies inside the 10-pixel border, so it shows the background colour and no
        ' stitch.
        Assert.That(Exporter(f).theImage.GetPixel(1, 1).ToArgb, [Is].EqualTo(lOdd.ToArgb), "the border has the background colour")
        f.Close()
    End Sub

    <Test> Public Sub AreaAndOverlap_RestoredOnlyForTheSamePattern()
        Dim f As PCStitch_10.frmExport = Open(MakePattern("Same"))
        f.cbEntireArea.Checked = False
        ' Area columns 2 to 6 and right overlap key 4 differ from the defaults asserted for the
        ' other pattern below, so a restore is visible.
        f.txtArea1X.Value = 2 : f.txtArea2X.Value = 6
        f.cbUseOverlap.Checked = True
        Pick(f.cbOverlapRight, 4)
        f.btnClose.PerformClick()
        f.Close()
        f = Open(MakePattern("SAME")) ' same size, title in another case
        Assert.That({f.cbEntireArea.Checked, f.cbUseOverlap.Checked}, [Is].EqualTo({False, True}))
        Assert.That({f.txtArea1X.Value, f.txtArea2X.Value}, [Is].EqualTo({2D, 6D}))
        Assert.That(CType(f.cbOverlapRight.SelectedItem, PCStitch_10.PCStitchStructures.PCSComboItem).Key, [Is].EqualTo(4))
        f.Close()
        ' With another title nothing is restored, so the From/To fields span the whole one-based 1
        ' to 20 by 1 to 10 pattern.
        f = Open(MakePattern("Other"))
        Assert.That({f.cbEntireArea.Checked, f.cbUseOverlap.Checked}, [Is].EqualTo({True, False}))
        Assert.That({f.txtArea1X.Value, f.txtArea1Y.Value, f.txtArea2X.Value, f.txtArea2Y.Value}, [Is].EqualTo({1D, 1D, 20D, 10D}))
        Assert.That(CType(f.cbOverlapLeft.SelectedItem, PCStitch_10.PCStitchStructures.PCSComboItem).Key, [Is].EqualTo(2))
        f.Close()
    End Sub

    ''' <summary>
    ''' Part-stitch sections list only entries whose symbol for that style differs from the default;
    ''' French knots and beads list their own entries; centimetres when asked.
    ''' </summary>
    <Test> Public Sub LegendSections()
        SetOpt(PCStitch_10.PCStitchOptions.PCSOption.UnitOfMeasure, CInt(PCStitch_10.PCSPageSetup.MeasurementType.msCentimeters))
        PCStitch_10.Main.gActivePattern = MakePattern("Sections")
        Dim t As String
        ' ExportLegend is called on a form that is never shown and writes into a standalone
        ' RichTextBox, so no dialog is involved.
        Using f As New PCStitch_10.frmExport, r As New RichTextBox
            f.ExportLegend(r)
            ' Line ends are normalised to LF so that the section split works whatever endings the
            ' RichTextBox gives.
            t = r.Text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
        End Using
        ' Returns the text between a heading line and the next blank line, without the trailing
        ' LF, or Nothing when the heading is absent. For t = "H\nA\nB\n\nX" and h = "H", i = 0 and
        ' j = 5, so the result is t.Substring(2, 3) = "A\nB".
        Dim lSection = Function(h As String) As String
                           Dim i As Integer = t.IndexOf(h & vbLf)
                           If i < 0 Then Return Nothing
                           Dim j As Integer = t.IndexOf(vbLf & vbLf, i)
                           Return t.Substring(i + h.Length + 1, If(j < 0, t.Length, j) - i - h.Length - 1)
                       End Function
        ' In centimetres: 8/15*2.54 = 1.3547, shown as 1.35, and 4/15*2.54 = 0.6773, shown as
        ' 0.68.
        Assert.That(t, [Does].Contain("1.35 cm x 0.68 cm  (8 x 4 stitches)"))
        Assert.That(lSection("Legend: Stitches"), [Is].EqualTo("R" & vbTab & "DMC 321" & vbTab & "Red" & vbLf & "K" & vbTab & "DMC 310 & DMC B5200" & vbTab & "Black blended with Snow"))
        Assert.That(lSection("Legend: 3/4 Stitches"), [Is].EqualTo("r" & vbTab & "DMC 321" & vbTab & "Red"))
        Assert.That(lSection("Legend: 1/4 Stitches"), [Is].Null, "same symbol as the default: left out")
        ' The French knot uses entry 1 and is listed without a symbol.
        Assert.That(lSection("Legend: FrenchKnots"), [Is].EqualTo("DMC 310 & DMC B5200" & vbTab & "Black blended with Snow"))
        Assert.That(lSection("Legend: Beads"), [Is].EqualTo("*" & vbTab & "MH 00557" & vbTab & "Gold"))
        ' The backstitch line uses entry 1; unlike the stitch section, its name column shows only
        ' the first floss name, Black.
        Assert.That(lSection("Legend: BackStitch Lines"), [Is].EqualTo("DMC 310 & DMC B5200" & vbTab & "Black"))
    End Sub
End Class
