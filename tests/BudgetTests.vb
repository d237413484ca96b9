''' <summary>
''' Tests Form3's budget screen from a fresh start. NewHouseBudget builds one budget through Form17
''' and Form16, and the tests check the listed rows, the percentage, spent and budget columns for
''' several periods, the deletion of a line and then of the whole budget, and the two-budget limit.
''' Rows joins each row's first four columns with "|", so a whole row compares as one string.
''' </summary>
Public Class BudgetTests

    Private Function Rows() As String()
        Dim Texts As New List(Of String)
        For Each Item As ListViewItem In F.Form3.MyListBox.Items
            Texts.Add(Item.Text + "|" + Item.SubItems(1).Text + "|" + Item.SubItems(2).Text + "|" + Item.SubItems(3).Text)
        Next
        Return Texts.ToArray
    End Function

    ''' <summary>
    ''' Makes the budget "House", 300.00 a quarter, over Food and its subcategories, as the user
    ''' does from the header.
    ''' </summary>
    Public Sub NewHouseBudget()
        Dim Budget As Form = Header(Start(), 7)
        Assert.Same(F.Form3, Budget)
        Click(F.Form3.MenuItem1)
        Activate(F.Form17)
        F.Form17.TextBox1.Text = "House"
        F.Form17.MySumControl.TextBox1.Text = "300.00"
        F.Form17.ComboBox1.SelectedIndex = 1
        Click(F.Form17.ButtonOk)
        Assert.True(F.Form16.Visible)
        Activate(F.Form16)
        Dim List As DeviceApplication1.FontListBox = F.Form16.MyListBox
        List.SelectedIndex = List.Items.IndexOf("Food") \ 3
        Click(List)
        Click(F.Form16.ButtonOk)
        Activate(F.Form3)
    End Sub

    <Fact>
    Public Sub NewBudgetListsItsCategoryLines()
        Restart(True)
        NewHouseBudget()
        Assert.True(F.Form3.Visible)
        Assert.Equal(New String() {"House|0%|0.00|100.00", "  Food|0%|0.00|0.00", _
            "  Food:Dining Out|0%|0.00|0.00", "  Food:Groceries|0%|0.00|0.00"}, Rows())
        Assert.Equal(2, F.Form3.ComboBox1.Items.IndexOf("Last Year"))
    End Sub

    <Fact>
    Public Sub LineAmountAndPeriodSums()
        Dim Main As DeviceApplication1.Form1 = Restart(True)
        NewHouseBudget()
        SelectRow(F.Form3.MyListBox, 3)
        Click(F.Form3.MenuItem3)
        Activate(F.Form17)
        Assert.Equal("Groceries", F.Form17.TextBox1.Text)
        F.Form17.MySumControl.TextBox1.Text = "50.00"
        Click(F.Form17.ButtonOk)

        ' Column 5 of a row holds its BudgetDistrib ID, which leads to the line's category, so the
        ' moves below count against Groceries.
        Dim Groceries As Integer = Main.DataSet11.BudgetDistrib.FindByID(CInt(F.Form3.MyListBox.Items(3).SubItems(5).Text)).i_Category
        ' Amounts are in hundredths and negative for spending: -2000 is 20.00 spent today, and
        ' -1000 is 10.00 spent a year earlier.
        Main.DataSet11.ArcMove.AddArcMoveRow(0, Today, -2000, 0, Groceries, -1, "")
        Main.DataSet11.ArcMove.AddArcMoveRow(0, Today.AddYears(-1), -1000, 0, Groceries, -1, "")
        Activate(F.Form3)
        ' In the default period, a month that holds today's move, 300.00 a quarter gives 100.00,
        ' and 20.00 of it is spent, so 20%.
        Assert.Equal("House|20%|20.00|100.00", Rows()(0))
        ' 50.00 a quarter gives 16.67 a month, and 20.00 spent is 120% of it.
        Assert.Equal("  Food:Groceries|120%|20.00|16.67", Rows()(3))
        F.Form3.ComboBox1.SelectedIndex = 5
        ' Index 5 is Current Year: 4 × 50.00 = 200.00, with 20.00 spent, so 10%.
        Assert.Equal("  Food:Groceries|10%|20.00|200.00", Rows()(3))
        F.Form3.ComboBox1.SelectedIndex = 2
        ' Index 2 is Last Year, which holds only the 10.00 move, so 5% of 200.00.
        Assert.Equal("  Food:Groceries|5%|10.00|200.00", Rows()(3))
    End Sub

    <Fact>
    Public Sub DeleteALineThenTheBudget()
        Dim Main As DeviceApplication1.Form1 = Restart(True)
        NewHouseBudget()
        SelectRow(F.Form3.MyListBox, 2)
        ' The answer is armed before the click, because the message box blocks Click until its
        ' timer answers it.
        AnswerMsgBox(DialogResult.Yes)
        Click(F.Form3.MenuItem4)
        ' Row 2 is Food:Dining Out, so the budget row and two lines remain.
        Assert.Equal(3, F.Form3.MyListBox.Items.Count)
        Assert.Equal(2, Main.DataSet11.BudgetDistrib.Count)

        SelectRow(F.Form3.MyListBox, 0)
        AnswerMsgBox(DialogResult.Yes)
        ' Deleting the budget row removes its remaining lines too.
        Click(F.Form3.MenuItem4)
        Assert.Equal(0, F.Form3.MyListBox.Items.Count)
        Assert.Equal(0, Main.DataSet11.Budget.Count)
        Assert.Equal(0, Main.DataSet11.BudgetDistrib.Count)
    End Sub

    <Fact>
    Public Sub TheLiteVersionKeepsTwoBudgets()
        Restart(True)
        NewHouseBudget()
        NewHouseBudget()
        Dim Box As List(Of String) = AnswerMsgBox(DialogResult.OK)
        ' A third budget is refused with a message, and Form17 stays hidden.
        Click(F.Form3.MenuItem1)
        Assert.Contains("lite version", Box(0))
        Assert.False(F.Form17.Visible)
        Assert.Equal(2, F.Form1.DataSet11.Budget.Count)
    End Sub

End Class
