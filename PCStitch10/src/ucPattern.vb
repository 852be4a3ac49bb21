''' <summary>
''' Shows a pattern, drawn by PCSPatternExport at a fixed zoom, and lets the user drag a selection
''' in stitches.
''' </summary>
Public Class ucPattern
    Inherits UserControl

    Const Zoom As Integer = 12 ' pixels per stitch across
    ''' <summary>
    ''' lImage is Nothing while there is no pattern or it has zero size. Painting and mouse handling
    ''' then do nothing.
    ''' </summary>
    Private lPattern As aPattern
    Private lImage As Bitmap
    ''' <summary>
    ''' In stitches, with Right and Bottom one past the last selected stitch.
    ''' </summary>
    Private lSelection As Rectangle = Rectangle.Empty
    ''' <summary>
    ''' The stitch where the current drag began.
    ''' </summary>
    Private lAnchor As Point
    Private lDragging As Boolean

    Public Sub New()
        DoubleBuffered = True
        AutoScroll = True
        BackColor = SystemColors.AppWorkspace
    End Sub

    Public Property Pattern() As aPattern
        Get
            Return lPattern
        End Get
        Set(ByVal value As aPattern)
            lPattern = value
            ' A new pattern drops the old selection and disposes the old image before rendering.
            lSelection = Rectangle.Empty
            If lImage IsNot Nothing Then lImage.Dispose()
            lImage = Nothing
            If value IsNot Nothing AndAlso value.Width > 0 AndAlso value.Height > 0 Then
                Using ex As New PCSPatternExport
                    ex.thePattern = value
                    ' The export DPI grows with the cloth count. For example, Zoom 12 and
                    ' ClothCountX 14 give 168.
                    ex.DPI = Zoom * value.ClothCountX
                    ex.StitchsDisplayAs = aPattern.StitchesRenderAs.BlocksAndSymbols
                    ex.LinesPrintAs = aPattern.LinesRenderAs.FlossColorsWithStyle
                    ex.AreaToExport = New Rectangle(0, 0, value.Width, value.Height)
                    ex.BuildImage()
                    ' The image is copied into a new Bitmap because the exporter is disposed when
                    ' the Using block ends.
                    lImage = New Bitmap(ex.theImage)
                End Using
                ' The scroll area matches the rendered image, so the whole pattern can be reached.
                AutoScrollMinSize = lImage.Size
            End If
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The selection in stitches, Rectangle.Empty when there is none.
    ''' </summary>
    Public Function GetSelectorPosition() As Rectangle
        Return lSelection
    End Function

    Public Sub CloseSelector()
        lSelection = Rectangle.Empty
        Invalidate()
    End Sub

    Private Function CellSize() As SizeF
        ' The stitch size in pixels comes from the image's size, not from Zoom. For example, a
        ' 1200-pixel-wide image of 100 stitches gives 12.
        Return New SizeF(CSng(lImage.Width / lPattern.Width), CSng(lImage.Height / lPattern.Height))
    End Function

    Private Function CellAt(ByVal p As Point) As Point
        Dim c As SizeF = CellSize()
        ' Subtracting AutoScrollPosition turns control pixels into image pixels. The result is
        ' then clamped so a drag outside the pattern gives an edge stitch.
        Dim x As Integer = CInt(Math.Floor((p.X - AutoScrollPosition.X) / c.Width))
        Dim y As Integer = CInt(Math.Floor((p.Y - AutoScrollPosition.Y) / c.Height))
        Return New Point(Math.Max(0, Math.Min(lPattern.Width - 1, x)), Math.Max(0, Math.Min(lPattern.Height - 1, y)))
    End Function

    Private Sub ucPattern_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
        ' Only a left press starts a drag, and only while an image exists.
        If lImage Is Nothing Or e.Button <> MouseButtons.Left Then Exit Sub
        lSelection = Rectangle.Empty
        lAnchor = CellAt(e.Location)
        lDragging = True
        Invalidate()
    End Sub

    Private Sub ucPattern_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
        If Not lDragging Then Exit Sub
        Dim c As Point = CellAt(e.Location)
        ' Moving within the anchor stitch makes no selection until the mouse has left it. After
        ' that, returning to the anchor gives a 1 by 1 selection.
        If c = lAnchor And lSelection.IsEmpty Then Exit Sub
        ' The +1 makes both ends inclusive. For example, anchor (2,3) and stitch (5,1) give Left
        ' 2, Top 1, Right 6, Bottom 4, which is 4 by 3 stitches.
        lSelection = Rectangle.FromLTRB(Math.Min(c.X, lAnchor.X), Math.Min(c.Y, lAnchor.Y), Math.Max(c.X, lAnchor.X) + 1, Math.Max(c.Y, lAnchor.Y) + 1)
        Invalidate()
    End Sub

    Private Sub ucPattern_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp
        ' The release point is applied as a last move, so the selection ends where the button was
        ' let go.
        If lDragging Then ucPattern_MouseMove(sender, e)
        lDragging = False
    End Sub

    Private Sub ucPattern_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        If lImage Is Nothing Then Exit Sub
        e.Graphics.DrawImageUnscaled(lImage, AutoScrollPosition)
        If lSelection.IsEmpty Then Exit Sub
        Dim c As SizeF = CellSize()
        Using pen As New Pen(Color.Red, 2)
            pen.DashStyle = Drawing2D.DashStyle.Dash
            ' The selection is scaled back from stitches to pixels and drawn over the scrolled
            ' image.
            e.Graphics.DrawRectangle(pen, AutoScrollPosition.X + lSelection.X * c.Width, AutoScrollPosition.Y + lSelection.Y * c.Height, lSelection.Width * c.Width, lSelection.Height * c.Height)
        End Using
    End Sub
End Class
