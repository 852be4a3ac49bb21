''' <summary>
''' The pattern model, opening a pattern file, the pattern window's selection and File > Export's
''' hand-over; the IsShareable rules.
''' </summary>
Public Class PatternTests

    ''' <summary>
    ''' A 20 by 10 pattern: entry 0 is red with symbol R and a q override for quarter stitches,
    ''' entry 1 black blended with white; entry 0 has a full stitch and a quarter stitch in part 1,
    ''' entry 1 a French knot and a backstitch from (1.5, 2) to (8, 7).
    ''' </summary>
    Private Shared Function MakePattern() As PCStitch_10.aPattern
        Dim p As New PCStitch_10.aPattern With {.Title = "Model", .Width = 20, .Height = 10}
        Dim a As New PCStitch_10.PaletteEntry With {.theFloss = New PCStitch_10.Floss("DMC", "321", "Red", Color.Red)}
        a.Symbol.TheSymbolCharacter = "R"c
        a.StyleSymbols.Add(New PCStitch_10.aSymbol With {.TheSymbolCharacter = "q"c, .Style = PCStitch_10.aStitch.StitchStyle.Quarter})
        Dim b As New PCStitch_10.PaletteEntry With {.theFloss = New PCStitch_10.Floss("DMC", "310", "Black", Color.Black), .theBlend = New PCStitch_10.Floss("DMC", "B5200", "White", Color.White)}
        p.thePalette.Entries.AddRange({a, b})
        p.Stitches.Add(New PCStitch_10.aStitch(2, 3, PCStitch_10.aStitch.StitchStyle.FullStitch, 0))
        p.Stitches.Add(New PCStitch_10.aStitch(5, 4, PCStitch_10.aStitch.StitchStyle.Quarter, 0, 1))
        p.Stitches.Add(New PCStitch_10.aStitch(6, 4, PCStitch_10.aStitch.StitchStyle.Fnot, 1))
        p.Lines.Add(New PCStitch_10.aBackStitch(1.5, 2, 8, 7, 1))
        p.theNotes.Add(New PCStitch_10.aNote With {.theRTFText = "{\rtf1 note\par}"})
        Return p
    End Function

    <Test> Public Sub TrimRect_Counts_AndSymbolsPerStyle()
        Dim p As PCStitch_10.aPattern = MakePattern()
        ' The line sets the bounds: its start x 1.5 is taken down to whole stitch 1, its end gives
        ' 8 and 7, and the stitches at x 2 to 6, y 3 to 4 fall inside.
        Assert.That(p.GetTrimRect, [Is].EqualTo(Rectangle.FromLTRB(1, 2, 8, 7)), "whole stitches round every stitch and line")
        ' Counts are read only after CountStitches; entry 0 holds two stitches, the full and the
        ' quarter.
        p.CountStitches()
        Assert.That(p.GetStitchCount(PCStitch_10.aPattern.StitchCounts.Stitches, 0), [Is].EqualTo(2))
        ' The backstitch belongs to entry 1, so entry 0 has no lines.
        Assert.That(p.GetStitchCount(PCStitch_10.aPattern.StitchCounts.Lines, 0), [Is].EqualTo(0))
        Assert.That(p.GetStitchCount(PCStitch_10.aPattern.StitchCounts.Lines, 1), [Is].EqualTo(1))
        Assert.That(p.thePalette.Entry(0).StitchCount(PCStitch_10.aStitch.StitchStyle.Quarter), [Is].EqualTo(1))
        Assert.That(p.thePalette.Entry(1).StitchCount(PCStitch_10.aStitch.StitchStyle.Fnot), [Is].EqualTo(1))
        ' A style with an override gets its own symbol; any other style falls back to the entry's
        ' default.
        Assert.That(p.thePalette.TheSymbol(0, PCStitch_10.aStitch.StitchStyle.Quarter).TheSymbolCharacter, [Is].EqualTo("q"c))
        Assert.That(p.thePalette.TheSymbol(0, PCStitch_10.aStitch.StitchStyle.Half).TheSymbolCharacter, [Is].EqualTo("R"c), "no override: the default symbol")
        ' The size passed in comes back as the font size.
        Assert.That(p.thePalette.theFont(0, PCStitch_10.aStitch.StitchStyle.Def, 9).Size, [Is].EqualTo(9))
        Assert.That(p.thePalette.Entry(1).IsBlended And Not p.thePalette.Entry(0).IsBlended)
        ' Clearing and counting again must give zero rather than keep the old totals, and an empty
        ' pattern has an empty trim rectangle.
        p.Stitches.Clear()
        p.Lines.Clear()
        p.CountStitches()
        Assert.That(p.GetStitchCount(PCStitch_10.aPattern.StitchCounts.Stitches, 0), [Is].EqualTo(0), "counts are refreshed")
        Assert.That(p.GetTrimRect, [Is].EqualTo(Rectangle.Empty))
    End Sub

    <Test> Public Sub SaveLoad_RoundTrip()
        Dim p As PCStitch_10.aPattern = MakePattern()
        ' A user-group ID is added so the security data is written and still allows sharing after
        ' reload.
        p.Security.AddIDs(1, 2, 3, 4, "x", PCStitch_10.aPatternSecurity.enSiteSource.PCSUserGroup)
        Dim lFile As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".pcsx")
        p.Save(lFile)
        Try
            ' Load is shared and records the path it read from.
            Dim q As PCStitch_10.aPattern = PCStitch_10.aPattern.Load(lFile)
            Assert.That(q.thePath, [Is].EqualTo(lFile))
            Assert.That(q.Title & q.Width & "x" & q.Height, [Is].EqualTo("Model20x10"))
            ' & turns the enum into its number, so the expected side uses CInt; part 1 of the
            ' quarter stitch must survive.
            Assert.That(q.Stitches(1).Style & "/" & q.Stitches(1).Part, [Is].EqualTo(CInt(PCStitch_10.aStitch.StitchStyle.Quarter) & "/1"))
            ' The fractional line coordinate comes back as the Single 1.5.
            Assert.That(q.Lines(0).X1, [Is].EqualTo(1.5F))
            Assert.That(q.thePalette.Entry(1).theBlend.Color.ToArgb, [Is].EqualTo(Color.White.ToArgb))
            Assert.That(q.thePalette.TheSymbol(0, PCStitch_10.aStitch.StitchStyle.Quarter).TheSymbolCharacter, [Is].EqualTo("q"c))
            Assert.That(q.theNotes(0).theRTFText, [Is].EqualTo("{\rtf1 note\par}"))
            Dim msg As String = ""
            Assert.That(q.Security.IsShareable(0, msg), [Is].True)
        Finally
            System.IO.File.Delete(lFile)
        End Try
    End Sub

    <Test> Public Sub IsShareable_Rules()
        Dim msg As String = ""
        Dim s As New PCStitch_10.aPatternSecurity
        ' No IDs, no licensee and not read-only: shareable.
        Assert.That(s.IsShareable(0, msg), [Is].True)
        s.AddIDs(1, 0, 0, 0, "", PCStitch_10.aPatternSecurity.enSiteSource.PCSUserGroup)
        Assert.That(s.IsShareable(0, msg), [Is].True, "a user-group pattern may be shared on")
        For Each src As PCStitch_10.aPatternSecurity.enSiteSource In {PCStitch_10.aPatternSecurity.enSiteSource.PCStitchContent, PCStitch_10.aPatternSecurity.enSiteSource.PatternPieces, PCStitch_10.aPatternSecurity.enSiteSource.PatternsOnline}
            ' Each of these three sources blocks sharing and explains why in msg, which is cleared
            ' first so Not.Empty shows this call wrote it; ClearIDSFrom then removes that source's
            ' IDs and sharing is allowed again.
            s.AddIDs(1, 0, 0, 0, "", src)
            msg = ""
            Assert.That(s.IsShareable(0, msg), [Is].False, src.ToString)
            Assert.That(msg, [Is].Not.Empty)
            s.ClearIDSFrom(src)
            Assert.That(s.IsShareable(0, msg), [Is].True)
        Next
        ' A licensee name blocks sharing even with only a user-group ID present.
        s.LicensedTo = "Someone"
        Assert.That(s.IsShareable(0, msg), [Is].False)
        s.LicensedTo = ""
        ' Read-only blocks sharing too, again with a message.
        s.IsReadOnly = True
        msg = ""
        Assert.That(s.IsShareable(0, msg), [Is].False)
        Assert.That(msg, [Is].Not.Empty)
    End Sub

    Private Shared Sub Mouse(ByVal c As Control, ByVal name As String, ByVal x As Integer, ByVal y As Integer)
        ' Calls a protected Control mouse handler by name through reflection, as one left click at
        ' client pixel (x, y).
        GetType(Control).GetMethod(name, System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance).Invoke(c, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    <Test> Public Sub OpenSample_DragSelects_AndExportTakesTheSelection()
        ' Opening a pattern needs the main form as the MDI parent, made once per process and shown
        ' here.
        If PCStitch_10.Main.gfrmMainForm Is Nothing Then PCStitch_10.Main.Initialize(New String() {})
        PCStitch_10.Main.gfrmMainForm.Show()
        ' The sample file is expected in a Samples folder beside the test assembly.
        Dim lFile As String = System.IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "Samples", "Sample.pcsx")
        PCStitch_10.PatternFiles.OpenPatternFile(lFile)
        Dim p As PCStitch_10.aPattern = PCStitch_10.Main.gActivePattern
        Assert.That(p.thePath, [Is].EqualTo(lFile))
        ' CountStitches must run before the French knot count below can be read.
        p.CountStitches()
        Assert.That(p.thePalette.Entries.Exists(Function(e) e.IsBlended), "sample has a blend")
        Assert.That(p.thePalette.Entries.Exists(Function(e) e.ItemType = PCStitch_10.PaletteEntry.PaletteEntryType.Bead), "sample has a bead")
        Assert.That(p.thePalette.Entries.Exists(Function(e) e.StitchCount(PCStitch_10.aStitch.StitchStyle.Fnot) > 0), "sample has a French knot")
        Assert.That(p.Lines.Count > 0 And p.theNotes.Count > 0 And p.Instructions <> "")
        ' OpenPatternFile adds a pattern window to the main form; the last one is taken, and the
        ' check on uc.Pattern confirms it shows this pattern.
        Dim f As PCStitch_10.frmPattern = PCStitch_10.Main.gfrmMainForm.MdiChildren.OfType(Of PCStitch_10.frmPattern)().Last
        Dim uc As PCStitch_10.ucPattern = f.Controls.OfType(Of PCStitch_10.ucPattern)().Single
        Assert.That(uc.Pattern, [Is].SameAs(p))
        Assert.That(uc.GetSelectorPosition, [Is].EqualTo(Rectangle.Empty))
        ' Pixels per stitch in each direction, from the scrollable size divided by the pattern's
        ' width and height.
        Dim cw As Double = uc.AutoScrollMinSize.Width / p.Width, ch As Double = uc.AutoScrollMinSize.Height / p.Height
        ' Press in the middle of cell (2, 3), move through (4, 4), release in the middle of (6,
        ' 5); the selection covers x 2 to 6 and y 3 to 5, so Rectangle(2, 3, 5, 3).
        Mouse(uc, "OnMouseDown", CInt(2.5 * cw), CInt(3.5 * ch))
        Mouse(uc, "OnMouseMove", CInt(4.5 * cw), CInt(4.5 * ch))
        Mouse(uc, "OnMouseUp", CInt(6.5 * cw), CInt(5.5 * ch))
        Assert.That(uc.GetSelectorPosition, [Is].EqualTo(New Rectangle(2, 3, 5, 3)))
        Dim lOldMode As PCStitch_10.Security.PCStitchModeType = PCStitch_10.Security.PCStitchMode
        ' Export is driven in PRO mode; the previous mode is put back in Finally even if the
        ' dialog fails.
        PCStitch_10.Security.PCStitchMode = PCStitch_10.Security.PCStitchModeType.PRO
        Dim lArea As String = ""
        Try
            DialogDriver.Answer(Sub() PCStitch_10.PatternFiles.ExportPattern(),
                                Sub(d As Form)
                                    Dim ex As PCStitch_10.frmExport = CType(d, PCStitch_10.frmExport)
                                    ' The area boxes hold one-based, inclusive corners: cell (2,
                                    ' 3) becomes 3,4 and the far cell (6, 5) becomes 7,6.
                                    lArea = String.Join(",", {"txtArea1X", "txtArea1Y", "txtArea2X", "txtArea2Y"}.Select(Function(n) CType(d.Controls.Find(n, True)(0), PCStitch_10.NumericTextBox).Value))
                                    Assert.That(ex.thePattern, [Is].SameAs(p))
                                    d.Close()
                                End Sub)
        Finally
            PCStitch_10.Security.PCStitchMode = lOldMode
        End Try
        Assert.That(lArea, [Is].EqualTo("3,4,7,6"))
        uc.CloseSelector()
        Assert.That(uc.GetSelectorPosition, [Is].EqualTo(Rectangle.Empty))
        ' Closing the pattern window clears the active pattern.
        f.Close()
        Assert.That(PCStitch_10.Main.gActivePattern, [Is].Null)
    End Sub

End Class
