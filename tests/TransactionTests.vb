''' <summary>
''' Drives transaction entry through the main form's menus. Under xUnit, each test gets its own
''' instance, so the constructor runs before every test: it chooses a new "Cash" account in USD and
''' sets the date to 20 March 2026. Moves are entered on Form2 with menu item 1 for a new move, 6 to
''' modify, 4 to copy and 7 to delete after a Yes answer. Rows reads the two-line list six items per
''' move, as payee, sum, category and running balance, with negatives in parentheses. Tests check
''' balances ordered by date then ID, signs following the category type, transfers as two moves
''' cross-linked by TRN values, and GetAddParam returning -1 for a missing name.
''' </summary>
Public Class TransactionTests

    Private Main As DeviceApplication1.Form1

    ''' <summary>
    ''' A first start with the account "Cash" chosen, showing March 2026.
    ''' </summary>
    Public Sub New()
        Main = Restart(True)
        ChooseAccount(NewAccount("Cash", "USD"))
        Main.DateTimePicker1.Value = New Date(2026, 3, 20)
    End Sub

    ''' <summary>
    ''' Fills Form2 and presses Ok; back on Form1 its list is refreshed as its activation does.
    ''' </summary>
    Private Sub Enter(ByVal Day As Integer, ByVal Amount As String, ByVal Category As String, Optional ByVal Payee As String = "", Optional ByVal ToAccount As String = "")
        F.Form2.DateTimePicker1.Value = New Date(2026, 3, Day)
        F.Form2.MySumControl.TextBox1.Text = Amount
        F.Form2.ComboBox1.SelectedItem = Category
        F.Form2.ComboBox2.Text = Payee
        If ToAccount <> "" Then F.Form2.ComboBox3.SelectedItem = ToAccount
        Click(F.Form2.ButtonOk)
        Activate(Main)
    End Sub

    Private Sub NewMove(ByVal Day As Integer, ByVal Amount As String, ByVal Category As String, Optional ByVal Payee As String = "", Optional ByVal ToAccount As String = "")
        Click(Main.MenuItem1)
        Enter(Day, Amount, Category, Payee, ToAccount)
    End Sub

    ''' <summary>
    ''' The list's rows of the two-line layout as payee, sum, category and balance.
    ''' </summary>
    Private Function Rows() As String()
        Dim Texts As New List(Of String)
        For i As Integer = 0 To Main.MyListBox.Items.Count - 1 Step 6
            Texts.Add(String.Join("|", Main.MyListBox.Items(i + 1), Main.MyListBox.Items(i + 2), Main.MyListBox.Items(i + 4), Main.MyListBox.Items(i + 5)))
        Next
        Return Texts.ToArray
    End Function

    <Fact>
    Public Sub NewExpenseAndIncomeAreListedWithSignsColoursAndTotals()
        NewMove(5, "12.50", "Food:Groceries", "Market")
        NewMove(9, "100.00", "Wages & Salary")
        Assert.Equal(New String() {"Market|(12.50)|Food:Groceries|(12.50)", "|100.00|Wages & Salary|87.50"}, Rows())
        Assert.Equal("05/03/26", Main.MyListBox.Items(0))
        Assert.Equal(Color.Blue, Main.MyListBox.ColorArr(1))
        Assert.Equal(Color.Green, Main.MyListBox.ColorArr(4))
        Assert.Equal("100.00", Main.SumIncome.Text)
        Assert.Equal("12.50", Main.SumExpense.Text)
        Assert.Equal("87.50", Main.SumBalance.Text)
        Assert.Equal("Market", Main.DataSet11.Payee(0).s_Name)
    End Sub

    <Fact>
    Public Sub ModifyMovesEveryLaterBalance()
        NewMove(5, "12.50", "Food:Groceries", "Market")
        NewMove(9, "100.00", "Wages & Salary")
        Main.MyListBox.SelectedIndex = 0
        Click(Main.MenuItem6)
        Assert.Equal("12.50", F.Form2.MySumControl.TextBox1.Text)
        Assert.Equal("Market", F.Form2.ComboBox2.Text)
        Enter(5, "20.00", "Food:Groceries", "Market")
        Assert.Equal(New String() {"Market|(20.00)|Food:Groceries|(20.00)", "|100.00|Wages & Salary|80.00"}, Rows())
        Assert.Equal(1, Main.DataSet11.Payee.Count)
    End Sub

    <Fact>
    Public Sub CopyAddsTheCopiedFieldsOnFormOnesDate()
        NewMove(5, "12.50", "Food:Groceries", "Market")
        Main.MyListBox.SelectedIndex = 0
        Click(Main.MenuItem4)
        Assert.Equal("Copy transaction", F.Form2.Text)
        Assert.Equal(New Date(2026, 3, 20), F.Form2.DateTimePicker1.Value.Date)
        Click(F.Form2.ButtonOk)
        Activate(Main)
        Assert.Equal(New String() {"Market|(12.50)|Food:Groceries|(12.50)", "Market|(12.50)|Food:Groceries|(25.00)"}, Rows())
        Assert.Equal("20/03/26", Main.MyListBox.Items(6))
    End Sub

    <Fact>
    Public Sub DeleteTakesTheRowAndItsAmountAway()
        NewMove(5, "12.50", "Food:Groceries")
        NewMove(9, "100.00", "Wages & Salary")
        Main.MyListBox.SelectedIndex = 0
        AnswerMsgBox(DialogResult.Yes)
        Click(Main.MenuItem7)
        Assert.Equal(New String() {"|100.00|Wages & Salary|100.00"}, Rows())
        Assert.Equal("100.00", Main.SumBalance.Text)
    End Sub

    <Fact>
    Public Sub TransferShowsInBothAccountsAndIsDeletedAsOne()
        Dim Cash As Integer = CInt(Main.AccID.Text)
        Dim Bank As Integer = NewAccount("Bank", "EUR")
        ChooseAccount(Cash)
        NewMove(7, "30.00", "Transfer", "", "Bank")
        Assert.Equal(New String() {"|(30.00)|Transfer|(30.00)"}, Rows())
        Dim Pair As Integer = F.Form2.GetAddParam(Main.DataSet11.ArcMove(0).s_Req, "TRN")
        Assert.Equal(Main.DataSet11.ArcMove(1).ID, Pair)
        Assert.Equal(Main.DataSet11.ArcMove(0).ID, F.Form2.GetAddParam(Main.DataSet11.ArcMove(1).s_Req, "TRN"))

        ChooseAccount(Bank)
        Main.DateTimePicker1.Value = New Date(2026, 3, 20)
        Assert.Equal(New String() {"|30.00|Transfer|30.00"}, Rows())
        Main.MyListBox.SelectedIndex = 0
        Click(Main.MenuItem6)
        Assert.Equal("Cash", F.Form2.ComboBox3.SelectedItem)
        Enter(7, "45.00", "Transfer", "", "Cash")
        Assert.Equal(-4500, Main.DataSet11.Account.FindByID(Cash).i_Saldo)

        AnswerMsgBox(DialogResult.Yes)
        Click(Main.MenuItem7)
        Assert.Equal(0, Main.DataSet11.ArcMove.Count)
        Assert.Equal(0, Main.DataSet11.Account.FindByID(Cash).i_Saldo)
        Assert.Equal(0, Main.DataSet11.Account.FindByID(Bank).i_Saldo)
    End Sub

    <Fact>
    Public Sub BalancesRunInDateThenIDOrder()
        NewMove(9, "100.00", "Wages & Salary")
        NewMove(5, "10.00", "Food:Groceries")
        NewMove(5, "1.00", "Food")
        Assert.Equal(New String() {"|(10.00)|Food:Groceries|(10.00)", "|(1.00)|Food|(11.00)", "|100.00|Wages & Salary|89.00"}, Rows())
        Assert.Equal(8900, Main.DataSet11.Account.FindByID(CInt(Main.AccID.Text)).i_Saldo)
    End Sub

    <Fact>
    Public Sub TheSignFollowsTheCategoryType()
        NewMove(5, "-3.00", "Food")
        NewMove(5, "-4.00", "Wages & Salary")
        NewMove(5, "-5.00", "")
        NewMove(5, "6.00", "")
        Assert.Equal(New Integer() {-300, 400, -500, 600}, _
            New Integer() {Main.DataSet11.ArcMove(0).i_Sum, Main.DataSet11.ArcMove(1).i_Sum, Main.DataSet11.ArcMove(2).i_Sum, Main.DataSet11.ArcMove(3).i_Sum})
    End Sub

    <Fact>
    Public Sub AnEmptyAmountIsRefused()
        Click(Main.MenuItem1)
        Dim Box As List(Of String) = AnswerMsgBox(DialogResult.OK)
        Enter(5, "", "Food")
        Assert.Equal(New String() {"Enter the amount"}, Box.ToArray)
        Assert.True(F.Form2.Visible)
        Assert.Equal(0, Main.DataSet11.ArcMove.Count)
        Click(F.Form2.ButtonCancel)
    End Sub

    <Fact>
    Public Sub GetAddParamReadsNamedValues()
        Assert.Equal(12, F.Form2.GetAddParam("TRN=12;X=3;", "TRN"))
        Assert.Equal(3, F.Form2.GetAddParam("TRN=12;X=3;", "X"))
        Assert.Equal(-1, F.Form2.GetAddParam("TRN=12;", "X"))
        Assert.Equal(-1, F.Form2.GetAddParam("", "TRN"))
    End Sub

End Class
