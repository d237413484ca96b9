''' <summary>
''' Owner-drawn list of rows. Items holds the texts of all rows one after another and ColorArr the
''' colours; ListType sets how many of each make a row and how they are drawn (see DrawRow).
''' </summary>
Public Class FontListBox
    Inherits Control

    ''' <summary>
    ''' A flat list in which row i starts at Items(i * ItemsPerRow()). DrawText takes each entry as
    ''' a String.
    ''' </summary>
    Public Items As New ArrayList
    ''' <summary>
    ''' Holds three colours per row for types 4 and 5, and is not read for type 6.
    ''' </summary>
    Public ColorArr As New ArrayList
    ''' <summary>
    ''' Type 4 draws two-line rows of six texts, type 5 one-line rows of four texts, and type 6 a
    ''' text with an image. Any other value groups items by three but draws only the background.
    ''' </summary>
    Public ListType As Integer
    ''' <summary>
    ''' Used by type 6 only; the third item of a row is the image index.
    ''' </summary>
    Public MyImageList As New ImageList

    Private ListFont As Font
    ''' <summary>
    ''' Holds -1 when no row is selected.
    ''' </summary>
    Private SelIndex As Integer = -1
    Private WithEvents VScroll As New VScrollBar

    Public Sub New()
        ' Double buffering avoids flicker. ResizeRedraw is needed because column and scroll-bar
        ' layout depend on the client size.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or _
            ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        BackColor = SystemColors.Window
        VScroll.Dock = DockStyle.Right
        VScroll.Visible = False
        Controls.Add(VScroll)
    End Sub

    Public Sub SetListFont(ByVal f As Font)
        ListFont = f
        Invalidate()
    End Sub

    ''' <summary>Height of one text line of a row.</summary>
    Public Function GetItemHeight() As Integer
        ' Falls back to the control's Font, so callers can measure before SetListFont. A font
        ' height of 13 gives 15-pixel lines.
        If ListFont Is Nothing Then ListFont = Font
        Return ListFont.Height + 2
    End Function

    Private Function ItemsPerRow() As Integer
        Select Case ListType
            Case 4 : Return 6
            Case 5 : Return 4
            Case Else : Return 3
        End Select
    End Function

    Private Function RowCount() As Integer
        ' Integer division drops trailing items that do not fill a whole row; for example, 10
        ' items at 4 per row give 2 rows.
        Return Items.Count \ ItemsPerRow()
    End Function

    Private Function RowHeight() As Integer
        ' A type 4 row stacks two text lines.
        If ListType = 4 Then Return GetItemHeight() * 2
        Return GetItemHeight()
    End Function

    ''' <summary>The selected row, -1 for none; never past the last row.</summary>
    Public Property SelectedIndex() As Integer
        Get
            ' Clamps lazily, so after items are removed the selection falls to the last row, or to
            ' -1 when the list is empty.
            If SelIndex >= RowCount() Then SelIndex = RowCount() - 1
            Return SelIndex
        End Get
        Set(ByVal value As Integer)
            SelIndex = value
            Invalidate()
        End Set
    End Property

    ''' <summary>Selects the row at client y (none below the last row).</summary>
    Public Sub MyMouseDown(ByVal y As Integer)
        ' For example, with a row height of 15, a scroll offset of 30 and a click at y 20, (20 +
        ' 30) \ 15 selects row 3.
        Dim r As Integer = (y + ScrollTop()) \ RowHeight()
        ' A negative y would otherwise map to a row above the visible area.
        If y < 0 Or r >= RowCount() Then r = -1
        SelectedIndex = r
    End Sub

    Private Function ScrollTop() As Integer
        If VScroll.Visible Then Return VScroll.Value
        Return 0
    End Function

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        Focus()
        MyMouseDown(e.Y)
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        If VScroll.Visible Then
            ' Moves three rows per event; Math.Sign makes any delta size move the same distance.
            Dim v As Integer = VScroll.Value - Math.Sign(e.Delta) * RowHeight() * 3
            ' The largest reachable value is Maximum - LargeChange + 1. Clamping keeps Value in
            ' range, because an out-of-range value throws.
            VScroll.Value = Math.Max(0, Math.Min(v, VScroll.Maximum - VScroll.LargeChange + 1))
            Invalidate()
            ' Marks the wheel event as handled.
            If TypeOf e Is HandledMouseEventArgs Then CType(e, HandledMouseEventArgs).Handled = True
        End If
        MyBase.OnMouseWheel(e)
    End Sub

    Private Sub VScroll_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScroll.ValueChanged
        Invalidate()
    End Sub

    ' Shows the scroll bar when the rows outrun the height and keeps its value in range.
    Private Sub UpdateScroll()
        ' For example, 20 rows of 15 pixels give 300; in a 200-pixel client that sets Maximum to
        ' 299 and LargeChange to 200, so the top can go to 100.
        Dim total As Integer = RowCount() * RowHeight()
        If total > ClientSize.Height Then
            VScroll.Maximum = total - 1
            VScroll.LargeChange = Math.Max(ClientSize.Height, 1)
            VScroll.SmallChange = RowHeight()
            ' When the list shrinks, this pulls the offset back so the last row stays at the
            ' bottom.
            If VScroll.Value > total - ClientSize.Height Then VScroll.Value = total - ClientSize.Height
            VScroll.Visible = True
        Else
            ' Resets the offset so the list starts at the top when the bar is shown again.
            VScroll.Value = 0
            VScroll.Visible = False
        End If
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        If ListFont Is Nothing Then ListFont = Font
        ' Runs before the width is taken, so the bar's visibility matches the current items.
        UpdateScroll()
        g.Clear(BackColor)
        Dim w As Integer = ClientSize.Width
        If VScroll.Visible Then w -= VScroll.Width
        Dim h As Integer = RowHeight()
        Dim n As Integer = ItemsPerRow()
        ' Column widths: the date, the sum and (type 5) the balance.
        Dim c1, c3, c4 As Integer
        Dim i As Integer
        ' Widths are measured over all rows, not just the visible ones, so the columns do not
        ' shift while scrolling.
        If ListType = 4 Or ListType = 5 Then
            For i = 0 To RowCount() - 1
                c1 = Math.Max(c1, TextWidth(g, Items(i * n)))
                c3 = Math.Max(c3, TextWidth(g, Items(i * n + 2)))
                If ListType = 4 Then
                    c1 = Math.Max(c1, TextWidth(g, Items(i * n + 3)))
                    c3 = Math.Max(c3, TextWidth(g, Items(i * n + 5)))
                Else
                    c4 = Math.Max(c4, TextWidth(g, Items(i * n + 3)))
                End If
            Next
        End If
        ' Read once, since the getter clamps the stored index.
        Dim sel As Integer = SelectedIndex
        ' Only rows that touch the visible area are drawn; for example, with h = 15, an offset of
        ' 100 and a height of 200, rows 6 to 20 are drawn.
        For i = ScrollTop() \ h To Math.Min(RowCount() - 1, (ScrollTop() + ClientSize.Height) \ h)
            ' Adds 6 pixels of padding to each measured width.
            DrawRow(g, i, New Rectangle(0, i * h - ScrollTop(), w, h), i = sel, c1 + 6, c3 + 6, c4 + 6)
        Next
    End Sub

    Private Function TextWidth(ByVal g As Graphics, ByVal s As String) As Integer
        Return CInt(Math.Ceiling(g.MeasureString(s, ListFont).Width))
    End Function

    ' Draws row i in rect r; c1, c3, c4 are the widths of the date, sum and (type 5) balance columns.
    Private Sub DrawRow(ByVal g As Graphics, ByVal i As Integer, ByVal r As Rectangle, ByVal sel As Boolean, ByVal c1 As Integer, ByVal c3 As Integer, ByVal c4 As Integer)
        Dim n As Integer = ItemsPerRow()
        Dim lh As Integer = GetItemHeight()
        Dim it As Integer = i * n
        Dim back As Color = BackColor
        Dim fore As Color = ForeColor
        Dim sumC As Color = ForeColor
        Dim balC As Color = ForeColor
        If ListType = 4 Then
            ' For type 4 the colours come in the order background, sum, balance; for type 5 the
            ' order is sum, balance, background.
            back = ColorArr(i * 3) : sumC = ColorArr(i * 3 + 1) : balC = ColorArr(i * 3 + 2)
        ElseIf ListType = 5 Then
            sumC = ColorArr(i * 3) : balC = ColorArr(i * 3 + 1) : back = ColorArr(i * 3 + 2)
        End If
        ' The selection colours override the row colours.
        If sel Then
            back = SystemColors.Highlight : fore = SystemColors.HighlightText
            sumC = fore : balC = fore
        End If
        Dim b As New SolidBrush(back)
        g.FillRectangle(b, r)
        b.Dispose()

        Select Case ListType
            Case 4
                DrawText(g, Items(it), fore, r.X + 2, r.Y, c1, lh, False)
                DrawText(g, Items(it + 1), fore, r.X + c1, r.Y, r.Width - c1 - c3, lh, False)
                DrawText(g, Items(it + 2), sumC, r.Right - c3, r.Y, c3 - 2, lh, True)
                DrawText(g, Items(it + 3), fore, r.X + 2, r.Y + lh, c1, lh, False)
                DrawText(g, Items(it + 4), fore, r.X + c1, r.Y + lh, r.Width - c1 - c3, lh, False)
                DrawText(g, Items(it + 5), balC, r.Right - c3, r.Y + lh, c3 - 2, lh, True)
            Case 5
                DrawText(g, Items(it), fore, r.X + 2, r.Y, c1, lh, False)
                DrawText(g, Items(it + 1), fore, r.X + c1, r.Y, r.Width - c1 - c3 - c4, lh, False)
                DrawText(g, Items(it + 2), sumC, r.Right - c4 - c3, r.Y, c3, lh, True)
                DrawText(g, Items(it + 3), balC, r.Right - c4, r.Y, c4 - 2, lh, True)
            Case 6
                Dim x As Integer = r.X + 2
                ' A second item of "Z" indents the row by one line height.
                If Items(it + 1) = "Z" Then x += lh
                Dim im As Integer = CInt(Items(it + 2))
                ' An image index past the end of the list draws only the text.
                If im < MyImageList.Images.Count Then
                    Dim sz As Size = MyImageList.ImageSize
                    g.DrawImage(MyImageList.Images(im), x, r.Y + (lh - sz.Height) \ 2, sz.Width, sz.Height)
                    x += sz.Width + 3
                End If
                DrawText(g, Items(it), fore, x, r.Y, r.Right - x, lh, False)
        End Select
    End Sub

    ' Draws s on one line in the given box, clipped with an ellipsis; right-aligned when farRight.
    Private Sub DrawText(ByVal g As Graphics, ByVal s As String, ByVal c As Color, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer, ByVal farRight As Boolean)
        ' Skips boxes with no width, which narrow controls can produce.
        If w <= 0 Then Exit Sub
        Dim f As New StringFormat(StringFormatFlags.NoWrap)
        f.Trimming = StringTrimming.EllipsisCharacter
        f.LineAlignment = StringAlignment.Center
        If farRight Then f.Alignment = StringAlignment.Far
        Dim b As New SolidBrush(c)
        g.DrawString(s, ListFont, b, New RectangleF(x, y, w, h), f)
        b.Dispose()
        f.Dispose()
    End Sub
End Class
