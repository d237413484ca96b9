Imports System.Reflection

Public Class ControlTests

    Private Main As DeviceApplication1.Form1

    ''' <summary>
    ''' A first start with "Cash" chosen and thirty moves in March 2026, one a day.
    ''' </summary>
    Public Sub New()
        Main = Restart(True)
        ChooseAccount(NewAccount("Cash", "USD"))
        For Day As Integer = 1 To 30
            ' Move d has amount d and, as its fourth value, the sum of amounts 1 to d, e.g. 6 on
            ' day 3.
            Main.DataSet11.ArcMove.AddArcMoveRow(CInt(Main.AccID.Text), New Date(2026, 3, Day), Day, Day * (Day + 1) / 2, -1, -1, "")
        Next
        Main.DateTimePicker1.Value = New Date(2026, 3, 20)
    End Sub

    Private Function Pixel(ByVal List As Control, ByVal x As Integer, ByVal y As Integer) As Color
        Using Canvas As New Bitmap(List.Width, List.Height)
            List.DrawToBitmap(Canvas, New Rectangle(0, 0, List.Width, List.Height))
            Return Canvas.GetPixel(x, y)
        End Using
    End Function

    <Fact>
    Public Sub TheListSelectsScrollsAndOpensTheClickedRow()
        Dim List As DeviceApplication1.FontListBox = Main.MyListBox
        ' The test treats a row as two item heights, so y = RowHeight * 2 + 1 falls just inside
        ' row 2 and RowHeight + 1 falls inside row 1.
        Dim RowHeight As Integer = List.GetItemHeight() * 2
        Assert.True(List.Controls(0).Visible)
        List.GetType.GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(List, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 5, RowHeight * 2 + 1, 0)})
        Assert.Equal(2, List.SelectedIndex)
        List.MyMouseDown(RowHeight + 1)
        Assert.Equal(1, List.SelectedIndex)
        Raise(List, "OnDoubleClick")
        Assert.True(F.Form2.Visible)
        ' The double click opens the selected row's move in Form2.
        Assert.Equal(Main.DataSet11.ArcMove(1).ID, CInt(F.Form2.TrID.Text))
        ' Row 1 is the day-2 move, and its amount of 2 hundredths shows as 0.02.
        Assert.Equal("0.02", F.Form2.MySumControl.TextBox1.Text)
        Click(F.Form2.ButtonCancel)
    End Sub

    <Fact>
    Public Sub BothLayoutsDrawTheRowBackground()
        Dim List As DeviceApplication1.FontListBox = Main.MyListBox
        ' A pixel just inside the top-left corner carries the row background colour.
        Assert.Equal(Color.FromArgb(220, 255, 255).ToArgb, Pixel(List, 1, 1).ToArgb)
        Main.SetTwoLine = 0
        Activate(Main)
        ' With SetTwoLine at 0, the list holds 120 items for the 30 moves.
        Assert.Equal(4 * 30, List.Items.Count)
        Assert.Equal(Color.FromArgb(220, 255, 255).ToArgb, Pixel(List, 1, 1).ToArgb)
        ' The first pixel of the second item is white, not the background colour.
        Assert.Equal(Color.White.ToArgb, Pixel(List, 1, List.GetItemHeight() + 1).ToArgb)
        ' Puts the two-line layout back.
        Main.SetTwoLine = 1
    End Sub

    <Fact>
    Public Sub TheHeaderLeadsToEachScreenAndBack()
        Dim Screens() As Form = {F.Form5, F.Form11, F.Form10, F.Form3}
        Dim IDs() As Integer = {1, 3, 4, 7}
        For i As Integer = 0 To 3
            ' Each header ID shows its screen, hides Form1 and leaves ChangeForm set, and ID 2
            ' then returns to Form1 and hides that screen.
            Assert.Same(Screens(i), Header(Main, IDs(i)))
            Assert.False(Main.Visible)
            Assert.True(Main.ChangeForm)
            Assert.Same(Main, Header(Screens(i), 2))
            Assert.False(Screens(i).Visible)
        Next
    End Sub

    <Fact>
    Public Sub TheAmountFieldReadsAndShowsHundredths()
        Header(Main, 7)
        Click(F.Form3.MenuItem1)
        Activate(F.Form17)
        F.Form17.TextBox1.Text = "Small"
        F.Form17.MySumControl.TextBox1.Text = "12.34"
        ' The typed 12.34 is kept as 1234 hundredths and shown again as 12.34 when the line is
        ' edited.
        Click(F.Form17.ButtonOk)
        Assert.Equal(1234, Main.DataSet11.Budget(0).i_Saldo)
        ' The budget is saved without choosing any category.
        Click(F.Form16.ButtonOk)
        Activate(F.Form3)
        SelectRow(F.Form3.MyListBox, 0)
        Click(F.Form3.MenuItem3)
        Activate(F.Form17)
        Assert.Equal("12.34", F.Form17.MySumControl.TextBox1.Text)
    End Sub

End Class
