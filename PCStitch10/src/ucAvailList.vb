''' <summary>
''' Draws theColorList as cells: ListStyle 0 colour only, 1 colour and ID, 2 colour, ID and
''' description (one per row). A click selects (SelectedIndex is set before MouseDown is raised).
''' </summary>
Public Class ucAvailList
    Inherits UserControl

    ''' <summary>
    ''' An index into the sorted Flosses, or -1 for none. RefreshDisplay resets it to -1 when the
    ''' list shrinks below it.
    ''' </summary>
    Public SelectedIndex As Integer = -1
    ''' <summary>
    ''' The cell under the mouse, or -1. It gets a dark outline only when it is not also the
    ''' selected cell.
    ''' </summary>
    Public mOverIndex As Integer = -1
    Private mColorList As ColorList
    Private mListStyle As Integer = 1
    ''' <summary>
    ''' -1 matches no Case in SortBy, so the list keeps its order. The key is kept so a list
    ''' assigned later is sorted the same way.
    ''' </summary>
    Private mSortKey As Integer = -1
    ''' <summary>
    ''' Rows are always 20 pixels high, and in style 0 cells are 20 by 20 squares.
    ''' </summary>
    Private Const CellHeight As Integer = 20

    Public Sub New()
        DoubleBuffered = True
        AutoScroll = True
        BackColor = SystemColors.Window
    End Sub

    ''' <summary>
    ''' A list shown here is sorted the way the last SortTheList asked.
    ''' </summary>
    Public Property theColorList() As ColorList
        Get
            Return mColorList
        End Get
        Set(ByVal value As ColorList)
            mColorList = value
            ' The assigned list is sorted in place, so its Flosses is replaced by a new sorted
            ' list.
            SortBy(mSortKey)
        End Set
    End Property

    Public Property ListStyle() As Integer
        Get
            Return mListStyle
        End Get
        Set(ByVal value As Integer)
            mListStyle = value
            ' The style sets the cell width, so the column count and scroll height must be
            ' recomputed.
            RefreshDisplay()
        End Set
    End Property

    Private Function CellWidth() As Integer
        Select Case mListStyle
            Case 0 : Return CellHeight
            Case 1 : Return 56
            ' Style 2 takes the whole client width, at least 20 pixels, which gives one cell per
            ' row.
            Case Else : Return Math.Max(CellHeight, ClientSize.Width)
        End Select
    End Function

    Private Function Columns() As Integer
        ' Integer division gives whole columns. For example, width 200 gives 3 in style 1 (200\56)
        ' and 10 in style 0. It is at least 1, so a narrow control still shows a column.
        Return Math.Max(1, ClientSize.Width \ CellWidth())
    End Function

    Private Function CellRect(ByVal index As Integer) As Rectangle
        ' Cells run row by row. For example, index 7 with 3 columns of width 56 is column 1, row
        ' 2, at (56, 40), shifted by AutoScrollPosition, which is zero or negative when scrolled.
        Return New Rectangle((index Mod Columns()) * CellWidth() + AutoScrollPosition.X, (index \ Columns()) * CellHeight + AutoScrollPosition.Y, CellWidth(), CellHeight)
    End Function

    ''' <summary>
    ''' Tests every cell in turn and returns -1 for a point outside all cells or when there is no
    ''' list.
    ''' </summary>
    Private Function IndexAt(ByVal p As Point) As Integer
        If mColorList Is Nothing Then Return -1
        For i As Integer = 0 To mColorList.Count - 1
            If CellRect(i).Contains(p) Then Return i
        Next
        Return -1
    End Function

    Public Sub RefreshDisplay()
        Dim lCount As Integer = 0

        If mColorList IsNot Nothing Then lCount = mColorList.Count
        If SelectedIndex >= lCount Then SelectedIndex = -1
        ' The row count rounds up. For example, 7 flosses in 3 columns make 3 rows, a 60-pixel
        ' minimum height. A width of 0 means no horizontal scrolling.
        AutoScrollMinSize = New Size(0, ((lCount + Columns() - 1) \ Columns()) * CellHeight)
        Invalidate()
    End Sub

    ''' <summary>
    ''' Sorts the list itself by the selected item's Key (0 ID, 1 description, 2 colour), since the
    ''' editor reads flosses back by this control's index.
    ''' </summary>
    Public Sub SortTheList(ByVal cmbSortBy As ComboBox)
        If cmbSortBy.SelectedItem IsNot Nothing Then SortBy(CType(cmbSortBy.SelectedItem, PCSComboItem).Key)
    End Sub

    Public Sub SortBy(ByVal key As Integer)
        mSortKey = key
        If mColorList IsNot Nothing Then
            Dim l As IEnumerable(Of Floss) = mColorList.Flosses
            Select Case key
                ' Numeric IDs come first by value. ThenBy orders the rest, and ties, by ID text
                ' without regard to case.
                Case 0 : l = l.OrderBy(Function(f) IDNumber(f.ManufacturerID)).ThenBy(Function(f) f.ManufacturerID, StringComparer.OrdinalIgnoreCase)
                Case 1 : l = l.OrderBy(Function(f) f.Description, StringComparer.CurrentCultureIgnoreCase)
                ' Hue runs from 0 to 360, so greys given -1 come before every hue. Brightness then
                ' orders each group.
                Case 2 : l = l.OrderBy(Function(f) If(IsGray(f.Color), -1.0F, f.Color.GetHue)).ThenBy(Function(f) f.Color.GetBrightness)
            End Select
            ' ToList runs the lazy query over the old Flosses before it is replaced.
            mColorList.Flosses = l.ToList
        End If
        RefreshDisplay()
    End Sub

    ''' <summary>
    ''' Greys (and near-whites) sort ahead of the hues, dark to light.
    ''' </summary>
    Private Shared Function IsGray(ByVal c As Color) As Boolean
        ' A grey is any colour whose channels differ by less than 24. For example, (250, 240, 235)
        ' differs by 15 and counts as grey.
        Return Math.Max(c.R, Math.Max(c.G, c.B)) - Math.Min(c.R, Math.Min(c.G, c.B)) < 24
    End Function

    ''' <summary>
    ''' Numeric IDs sort by value, ahead of IDs such as "Ecru".
    ''' </summary>
    Private Shared Function IDNumber(ByVal id As String) As Integer
        Dim n As Integer
        If Integer.TryParse(id, n) Then Return n
        Return Integer.MaxValue
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim r As Rectangle
        Dim lFloss As Floss
        Dim lText As String

        MyBase.OnPaint(e)
        If mColorList Is Nothing Then Exit Sub
        For i As Integer = 0 To mColorList.Count - 1
            r = CellRect(i)
            ' Only cells that meet the clip rectangle are painted, which keeps a small invalidated
            ' area cheap on a long list.
            If r.IntersectsWith(e.ClipRectangle) Then
                lFloss = mColorList.GetFloss(i)
                Using b As New SolidBrush(lFloss.Color)
                    e.Graphics.FillRectangle(b, r.X + 1, r.Y + 1, r.Width - 2, r.Height - 2)
                End Using
                lText = ""
                If mListStyle = 1 Then lText = lFloss.ManufacturerID
                If mListStyle = 2 Then lText = lFloss.ManufacturerID & "  " & lFloss.Description
                If lText <> "" Then
                    ' The text is black on light colours (brightness 0.5 or more) and white on
                    ' dark. It is centred in style 1 and left-aligned in style 2, inset 3 pixels,
                    ' with an ellipsis when cut.
                    TextRenderer.DrawText(e.Graphics, lText, Font, Rectangle.Inflate(r, -3, 0), If(lFloss.Color.GetBrightness >= 0.5, Color.Black, Color.White), TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or If(mListStyle = 1, TextFormatFlags.HorizontalCenter, TextFormatFlags.Left))
                End If
                If i = SelectedIndex Then
                    Using p As New Pen(SystemColors.Highlight, 2)
                        e.Graphics.DrawRectangle(p, r.X + 1, r.Y + 1, r.Width - 2, r.Height - 2)
                    End Using
                    e.Graphics.DrawRectangle(SystemPens.HighlightText, r.X + 2, r.Y + 2, r.Width - 5, r.Height - 5)
                ElseIf i = mOverIndex Then
                    e.Graphics.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width - 1, r.Height - 1)
                End If
            End If
        Next
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        ' A click outside every cell sets the selection to -1.
        SelectedIndex = IndexAt(e.Location)
        Invalidate()
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        Dim i As Integer = IndexAt(e.Location)
        ' Repaints only when the hovered cell changes, not on every pixel of movement.
        If i <> mOverIndex Then
            mOverIndex = i
            Invalidate()
        End If
        MyBase.OnMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        mOverIndex = -1
        Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        ' A new width changes the column count, so the scroll height is recomputed.
        RefreshDisplay()
    End Sub
End Class
