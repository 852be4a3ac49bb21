''' <summary>
''' Draws an area of a pattern into a bitmap. One stitch is DPI / ClothCount pixels and the bitmap
''' carries DPI as its resolution, so drawn unscaled on a page of that DPI it has the true size.
''' </summary>
Public Class PCSPatternExport
    Implements IDisposable

    ''' <summary>
    ''' Must be set before BuildImage; its size, cloth counts, stitches, lines and palette feed
    ''' every layer.
    ''' </summary>
    Public thePattern As aPattern
    ''' <summary>
    ''' Pixels per inch of the output; with ClothCountX 14, one stitch column is 96 / 14 ≈ 6.86
    ''' pixels wide.
    ''' </summary>
    Public DPI As Integer = 96
    Public StitchsDisplayAs As aPattern.StitchesRenderAs = aPattern.StitchesRenderAs.SolidBlocks
    Public LinesPrintAs As aPattern.LinesRenderAs = aPattern.LinesRenderAs.FlossColorsNoStyle
    Public DisplayGridLines As Boolean = True
    Public DisplayLineNumbers As Boolean
    Public BackgroundColor As Color = Color.White
    ''' <summary>In stitches; an empty rectangle means the whole pattern.</summary>
    Public Property AreaToExport As Rectangle
    ''' <summary>
    ''' BorderSize is in pixels; the Shade values are counts of stitches tinted inward from each
    ''' edge of the exported area.
    ''' </summary>
    Public BorderSize, ShadeLeft, ShadeRight, ShadeTop, ShadeBottom As Integer
    Public BoldGridLineColor As Color = Color.Black
    Public BoldGridlineWidth As Integer = 2
    Public NormalGridLineColor As Color = Color.DarkGray
    Public NormalGridlineWidth As Integer = 1
    Public LineNumberFontName As String = "Arial"
    Public LineNumberFontSize As Integer = 8
    Public LineNumberFontStyle As FontStyle = FontStyle.Regular
    Public OverlapHatchStyle As Drawing2D.HatchStyle = Drawing2D.HatchStyle.BackwardDiagonal
    Public OverlapColor1 As Color = Color.DimGray
    Public OverlapColor2 As Color = Color.Transparent
    ''' <summary>
    ''' The bitmap BuildImage made; replaced on each build and disposed by ClearImage or Dispose.
    ''' </summary>
    Private lImage As Bitmap
    ''' <summary>
    ''' Symbol fonts cached by DrawStitch under "palette index/style/pixel height" for one build,
    ''' then disposed at the end of BuildImage.
    ''' </summary>
    Private lFonts As New Dictionary(Of String, Font)

    ''' <summary>
    ''' Returns the stored bitmap itself, so it becomes unusable once ClearImage or Dispose runs,
    ''' and is Nothing before the first build.
    ''' </summary>
    Public ReadOnly Property theImage() As Bitmap
        Get
            Return lImage
        End Get
    End Property

    ''' <summary>
    ''' Layers: background and border, stitches, grid, back-stitch lines, overlap shading, then
    ''' the line numbers in a margin round the area.
    ''' </summary>
    Public Sub BuildImage()
        ' Disposes the previous bitmap before a new one is made.
        ClearImage()
        Dim a As Rectangle = AreaToExport
        ' Rectangle.Right and Bottom are one past the last stitch, so the loops below that run to
        ' them draw Width + 1 grid lines and include the closing edge.
        If a.Width <= 0 OrElse a.Height <= 0 Then a = New Rectangle(0, 0, thePattern.Width, thePattern.Height)
        ' Cloth counts can differ per axis, so cells may be non-square.
        Dim cx As Single = CSng(DPI / thePattern.ClothCountX), cy As Single = CSng(DPI / thePattern.ClothCountY)
        Dim lNumFont As Font = Nothing, lNum As SizeF
        ' The number is measured on a 1x1 bitmap with the export DPI, so the point-sized font
        ' measures as it will draw in the final image; the widest label is the largest of a.Right
        ' and a.Bottom.
        If DisplayLineNumbers Then
            lNumFont = New Font(LineNumberFontName, LineNumberFontSize, LineNumberFontStyle)
            Using lbmp As New Bitmap(1, 1)
                lbmp.SetResolution(DPI, DPI)
                Using g As Graphics = Graphics.FromImage(lbmp)
                    lNum = g.MeasureString(CStr(Math.Max(a.Right, a.Bottom)), lNumFont)
                End Using
            End Using
        End If
        ' When line numbers are off, lNum stays an empty SizeF, so the origin is just the border.
        Dim ox As Single = BorderSize + lNum.Width, oy As Single = BorderSize + lNum.Height
        Dim lArea As New RectangleF(ox, oy, a.Width * cx, a.Height * cy)
        ' The extra half label width and height leave room for numbers centred on the last grid
        ' lines; e.g. border 10, label 20x12, 10 columns of 6.86 px give ox 30 and a width of
        ' Ceiling(98.6 + 10) + 10 = 119.
        lImage = New Bitmap(CInt(Math.Ceiling(lArea.Right + lNum.Width / 2)) + BorderSize, CInt(Math.Ceiling(lArea.Bottom + lNum.Height / 2)) + BorderSize)
        ' The resolution makes the bitmap print at true stitch size on a page of the same DPI.
        lImage.SetResolution(DPI, DPI)
        Using g As Graphics = Graphics.FromImage(lImage)
            g.Clear(BackgroundColor)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            ' Keeps stitches, whose pens can reach past their cells, inside the grid area.
            g.SetClip(lArea)
            For Each s As aStitch In thePattern.Stitches
                ' Stitches outside the area are skipped; the rest are placed relative to the
                ' area's top-left stitch.
                If a.Contains(s.X, s.Y) Then DrawStitch(g, s, New RectangleF(ox + (s.X - a.X) * cx, oy + (s.Y - a.Y) * cy, cx, cy))
            Next
            ' Grid lines on the area's edge are half outside it, so the clip is lifted for them.
            g.ResetClip()
            If DisplayGridLines Then
                Using lPen As New Pen(NormalGridLineColor, NormalGridlineWidth), lBold As New Pen(BoldGridLineColor, BoldGridlineWidth)
                    ' Bold lines fall on pattern coordinates that are multiples of 10, not on
                    ' multiples counted from the area's corner; with a.X 5, the first bold line is
                    ' at column 10, 5 cells in.
                    For lPass As Integer = 0 To 1 'bold lines over the normal ones
                        For c As Integer = a.X To a.Right
                            If (c Mod 10 = 0) = (lPass = 1) Then g.DrawLine(If(lPass = 1, lBold, lPen), ox + (c - a.X) * cx, oy, ox + (c - a.X) * cx, lArea.Bottom)
                        Next
                        For r As Integer = a.Y To a.Bottom
                            If (r Mod 10 = 0) = (lPass = 1) Then g.DrawLine(If(lPass = 1, lBold, lPen), ox, oy + (r - a.Y) * cy, lArea.Right, oy + (r - a.Y) * cy)
                        Next
                    Next
                End Using
            End If
            ' Back-stitch lines are not filtered by area; this clip hides the parts that run
            ' outside it.
            g.SetClip(lArea)
            If LinesPrintAs <> aPattern.LinesRenderAs.None Then
                ' Symbol-colour modes draw every line black; the floss-colour modes use the line's
                ' palette floss.
                Dim lSymbolColors As Boolean = LinesPrintAs = aPattern.LinesRenderAs.SymbolColorsWithStyle OrElse LinesPrintAs = aPattern.LinesRenderAs.SymbolColorsNoStyle
                For Each l As aBackStitch In thePattern.Lines
                    ' The pen is a fifth of the smaller cell side, at least 1 pixel; 6.86-pixel
                    ' cells give about 1.37.
                    Using p As New Pen(If(lSymbolColors, Color.Black, thePattern.thePalette.Entry(l.PaletteIndex).theFloss.Color), Math.Max(1, Math.Min(cx, cy) / 5))
                        p.StartCap = Drawing2D.LineCap.Round : p.EndCap = Drawing2D.LineCap.Round
                        'with style, each palette entry gets its own dash pattern (Solid, Dash, Dot, DashDot, DashDotDot)
                        If LinesPrintAs = aPattern.LinesRenderAs.SymbolColorsWithStyle OrElse LinesPrintAs = aPattern.LinesRenderAs.FlossColorsWithStyle Then p.DashStyle = CType(l.PaletteIndex Mod 5, Drawing2D.DashStyle)
                        ' Line ends are grid points in stitch coordinates, mapped like stitch
                        ' corners.
                        g.DrawLine(p, ox + (l.X1 - a.X) * cx, oy + (l.Y1 - a.Y) * cy, ox + (l.X2 - a.X) * cx, oy + (l.Y2 - a.Y) * cy)
                    End Using
                Next
            End If
            'the overlap tint is kept translucent so the shaded stitches stay readable
            Using hb As New Drawing2D.HatchBrush(OverlapHatchStyle, OverlapColor1, Color.FromArgb(Math.Min(CInt(OverlapColor2.A), 64), OverlapColor2))
                ' Each shade band is inside the area's edge, so shaded stitches are the ones
                ' repeated on the neighbouring page.
                If ShadeLeft > 0 Then g.FillRectangle(hb, ox, oy, ShadeLeft * cx, lArea.Height)
                If ShadeRight > 0 Then g.FillRectangle(hb, lArea.Right - ShadeRight * cx, oy, ShadeRight * cx, lArea.Height)
                If ShadeTop > 0 Then g.FillRectangle(hb, ox, oy, lArea.Width, ShadeTop * cy)
                If ShadeBottom > 0 Then g.FillRectangle(hb, ox, lArea.Bottom - ShadeBottom * cy, lArea.Width, ShadeBottom * cy)
            End Using
            ' Lifted so the numbers can be drawn in the margins.
            g.ResetClip()
            If DisplayLineNumbers Then
                ' The number colour is chosen to read on the background.
                Using b As New SolidBrush(Ink(BackgroundColor)), sf As New StringFormat
                    sf.Alignment = StringAlignment.Center
                    For c As Integer = a.X To a.Right
                        ' Every tenth column but 0 gets its number, centred on its grid line along
                        ' the top border.
                        If c > 0 And c Mod 10 = 0 Then g.DrawString(CStr(c), lNumFont, b, ox + (c - a.X) * cx, BorderSize, sf)
                    Next
                    ' Row numbers end at the grid's left edge and are centred on their line.
                    sf.Alignment = StringAlignment.Far : sf.LineAlignment = StringAlignment.Center
                    For r As Integer = a.Y To a.Bottom
                        If r > 0 And r Mod 10 = 0 Then g.DrawString(CStr(r), lNumFont, b, ox, oy + (r - a.Y) * cy, sf)
                    Next
                End Using
                ' Only created when line numbers are on, so it is disposed only in that branch.
                lNumFont.Dispose()
            End If
        End Using
        ' The symbol fonts are kept only for one build, so the next build makes them again at its
        ' own cell sizes.
        For Each f As Font In lFonts.Values
            f.Dispose()
        Next
        lFonts.Clear()
    End Sub

    ''' <summary>
    ''' c is the stitch's cell. Part stitches use their quarter (Part 0 TL, 1 TR, 2 BL, 3 BR); a half
    ''' stitch runs "/" for Part 0 and "\" otherwise.
    ''' </summary>
    Private Sub DrawStitch(ByVal g As Graphics, ByVal s As aStitch, ByVal c As RectangleF)
        ' The entry gives the colours and, through the palette, the symbol.
        Dim e As PaletteEntry = thePattern.thePalette.Entry(s.PaletteIndex)
        ' Part picks the quarter: Mod 2 is the column half and \ 2 the row half, so Part 3 is the
        ' bottom-right quarter.
        Dim q As New RectangleF(c.X + (s.Part Mod 2) * c.Width / 2, c.Y + (s.Part \ 2) * c.Height / 2, c.Width / 2, c.Height / 2)
        ' Corners are numbered like Part (0 TL, 1 TR, 2 BL, 3 BR), so k(s.Part) is the stitch's
        ' own corner.
        Dim k() As PointF = {c.Location, New PointF(c.Right, c.Y), New PointF(c.X, c.Bottom), New PointF(c.Right, c.Bottom)}
        Dim m As New PointF(c.X + c.Width / 2, c.Y + c.Height / 2)
        ' French knots and beads fill the middle 60% of the cell, a fifth cut from each side.
        Dim lKnot As RectangleF = RectangleF.Inflate(c, -c.Width / 5, -c.Height / 5)
        ' These styles take their symbol in their quarter instead of the whole cell.
        Dim lPart As Boolean = s.Style = aStitch.StitchStyle.Quarter OrElse s.Style = aStitch.StitchStyle.Petite OrElse s.Style = aStitch.StitchStyle.ThreeQuarter
        ' Part 0 runs bottom-left to top-right; any other Part runs top-left to bottom-right.
        Dim lHalf() As PointF = If(s.Part = 0, New PointF() {k(2), k(1)}, New PointF() {k(0), k(3)})
        Using b As Brush = EntryBrush(e)
            Select Case StitchsDisplayAs
                Case aPattern.StitchesRenderAs.SolidBlocks, aPattern.StitchesRenderAs.BlocksAndSymbols
                    Select Case s.Style
                        Case aStitch.StitchStyle.Quarter, aStitch.StitchStyle.Petite : g.FillRectangle(b, q)
                        ' Xor 1 is the corner in the same row and Xor 2 the one in the same
                        ' column, so Part 0 fills the triangle k0, k1, k2 at the top-left.
                        Case aStitch.StitchStyle.ThreeQuarter : g.FillPolygon(b, New PointF() {k(s.Part), k(s.Part Xor 1), k(s.Part Xor 2)})
                        Case aStitch.StitchStyle.Half
                            ' The pen is half a cell wide and would spill past the cell, so the
                            ' cell is added to the clip and the area clip restored after.
                            Dim lState As Drawing2D.GraphicsState = g.Save()
                            g.IntersectClip(c)
                            Using p As New Pen(b, Math.Min(c.Width, c.Height) / 2)
                                g.DrawLine(p, lHalf(0), lHalf(1))
                            End Using
                            g.Restore(lState)
                        Case aStitch.StitchStyle.Fnot, aStitch.StitchStyle.Bead : g.FillEllipse(b, lKnot)
                        ' Any other style fills the whole cell.
                        Case Else : g.FillRectangle(b, c)
                    End Select
                ' Symbols mode has no case here, so only the symbol below is drawn.
                Case aPattern.StitchesRenderAs.Stitches, aPattern.StitchesRenderAs.VirtualStitches
                    Select Case s.Style
                        ' A quarter stitch is one leg from its corner to the centre.
                        Case aStitch.StitchStyle.Quarter : Thread(g, e, b, k(s.Part), m, c)
                        Case aStitch.StitchStyle.ThreeQuarter
                            ' A long leg across the diagonal that avoids the Part corner, then the
                            ' short leg from that corner to the centre; Part 0 draws k1 to k2 and
                            ' k0 to the centre.
                            Thread(g, e, b, k(s.Part Xor 1), k(s.Part Xor 2), c)
                            Thread(g, e, b, k(s.Part), m, c)
                        Case aStitch.StitchStyle.Half : Thread(g, e, b, lHalf(0), lHalf(1), c)
                        Case aStitch.StitchStyle.Petite
                            ' A petite stitch is a full cross inside its quarter.
                            Thread(g, e, b, q.Location, New PointF(q.Right, q.Bottom), q)
                            Thread(g, e, b, New PointF(q.X, q.Bottom), New PointF(q.Right, q.Y), q)
                        Case aStitch.StitchStyle.Fnot
                            g.FillEllipse(b, lKnot)
                            g.DrawEllipse(Pens.Black, lKnot)
                        Case aStitch.StitchStyle.Bead
                            ' The bead is inset a tenth across and a quarter down, so it is wider
                            ' than tall.
                            g.FillEllipse(b, RectangleF.Inflate(c, -c.Width / 10, -c.Height / 4))
                            ' A small white spot up and left of centre.
                            g.FillEllipse(Brushes.White, m.X - c.Width / 6, m.Y - c.Height / 6, c.Width / 8, c.Height / 8)
                        Case Else
                            ' Any other style is drawn as a full cross on both diagonals.
                            Thread(g, e, b, k(0), k(3), c)
                            Thread(g, e, b, k(2), k(1), c)
                    End Select
            End Select
        End Using
        If StitchsDisplayAs = aPattern.StitchesRenderAs.Symbols OrElse StitchsDisplayAs = aPattern.StitchesRenderAs.BlocksAndSymbols Then
            ' Part stitches take their symbol in their quarter, so the font depends on that box's
            ' height.
            Dim r As RectangleF = If(lPart, q, c)
            Dim lKey As String = s.PaletteIndex & "/" & s.Style & "/" & CInt(r.Height)
            If Not lFonts.ContainsKey(lKey) Then
                ' The palette's font supplies only name and style; the cached copy is pixel-sized
                ' to 80% of the box height, at least 1.
                Using f As Font = thePattern.thePalette.theFont(s.PaletteIndex, s.Style, Math.Max(1, CInt(r.Height)))
                    lFonts(lKey) = New Font(f.Name, Math.Max(1, r.Height * 0.8F), f.Style, GraphicsUnit.Pixel)
                End Using
            End If
            ' Plain symbols are black; over blocks the symbol is black or white against its floss
            ' colour.
            Using b As New SolidBrush(If(StitchsDisplayAs = aPattern.StitchesRenderAs.Symbols, Color.Black, Ink(e.theFloss.Color))), sf As New StringFormat
                sf.Alignment = StringAlignment.Center : sf.LineAlignment = StringAlignment.Center
                g.DrawString(thePattern.thePalette.TheSymbol(s.PaletteIndex, s.Style).TheSymbolCharacter, lFonts(lKey), b, r, sf)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' One thread from p1 to p2: a thin line for Stitches, a thick rounded shaded thread for
    ''' VirtualStitches.
    ''' </summary>
    Private Sub Thread(ByVal g As Graphics, ByVal e As PaletteEntry, ByVal b As Brush, ByVal p1 As PointF, ByVal p2 As PointF, ByVal c As RectangleF)
        ' A plain thread is an eighth of the smaller cell side, at least 1 pixel.
        Dim w As Single = Math.Max(1, Math.Min(c.Width, c.Height) / 8)
        If StitchsDisplayAs = aPattern.StitchesRenderAs.VirtualStitches Then
            w = Math.Max(1, Math.Min(c.Width, c.Height) / 3)
            Dim lIn As Single = w / 2 'keeps the round caps inside the cell
            ' Each end moves half the pen width toward the other along each axis; with 9-pixel
            ' cells w is 3, so a TL to BR thread shortens by 1.5 on both axes at each end.
            Dim d As New SizeF(Math.Sign(p2.X - p1.X) * lIn, Math.Sign(p2.Y - p1.Y) * lIn)
            p1 = PointF.Add(p1, d) : p2 = PointF.Subtract(p2, d)
            ' A darker wide pass first, then the floss brush at 60% width on top, gives the shaded
            ' thread look.
            Using p As New Pen(ControlPaint.Dark(e.theFloss.Color), w)
                p.StartCap = Drawing2D.LineCap.Round : p.EndCap = Drawing2D.LineCap.Round
                g.DrawLine(p, p1, p2)
            End Using
            w = w * 0.6F
        End If
        Using p As New Pen(b, w)
            p.StartCap = Drawing2D.LineCap.Round : p.EndCap = Drawing2D.LineCap.Round
            g.DrawLine(p, p1, p2)
        End Using
    End Sub

    ''' <summary>Blends show the second thread as a 50% hatch over the first.</summary>
    Private Function EntryBrush(ByVal e As PaletteEntry) As Brush
        ' The blend is the hatch's foreground and the main floss its background; the caller
        ' disposes the brush.
        If e.IsBlended Then Return New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent50, e.theBlend.Color, e.theFloss.Color)
        Return New SolidBrush(e.theFloss.Color)
    End Function

    ''' <summary>Black or white, whichever reads on c.</summary>
    Private Shared Function Ink(ByVal c As Color) As Color
        ' Fully transparent colours get black; a brightness below 0.5, such as navy, gets white.
        Return If(c.A > 0 AndAlso c.GetBrightness < 0.5, Color.White, Color.Black)
    End Function

    ''' <summary>
    ''' Afterwards theImage returns Nothing until the next BuildImage.
    ''' </summary>
    Public Sub ClearImage()
        If lImage IsNot Nothing Then lImage.Dispose()
        lImage = Nothing
    End Sub

    ''' <summary>
    ''' The font cache is already emptied by each build, so only the bitmap is left to free.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ClearImage()
    End Sub
End Class
