''' <summary>
''' Checks accounts from end to end through the App helpers. Created accounts appear in Form5's list
''' in order with a zero balance. Choosing one shows its name and currency sign on Form1, lets a new
''' transaction open, and the choice and each account's currency survive a restart. A blank name is
''' refused with a message and no new row, and a new transaction before any account is chosen only
''' shows a warning.
''' </summary>
Public Class AccountTests

    <Fact>
    Public Sub CreatedAccountsAreListedChosenAndKept()
        Dim Main As DeviceApplication1.Form1 = Restart(True)
        Dim Cash As Integer = NewAccount("Cash", "EUR")
        Dim Bank As Integer = NewAccount("Bank", "USD")
        Assert.True(F.Form5.Visible)
        Activate(F.Form5)
        Assert.Equal(2, F.Form5.MyListBox.Items.Count)
        Assert.Equal("Cash", F.Form5.MyListBox.Items(0).Text)
        Assert.Equal("0.00", F.Form5.MyListBox.Items(1).SubItems(1).Text)

        ChooseAccount(Bank)
        Assert.True(Main.Visible)
        Assert.Equal("Bank", Main.AccReq.AccName.Text)
        Assert.Equal("$", Main.CurrencySign.Text)
        Click(Main.MenuItem1)
        Assert.True(F.Form2.Visible)

        Main = Restart()
        Assert.Equal("Bank", Main.AccReq.AccName.Text)
        Assert.Equal("€", Main.DataSet11.Currency.FindByID(Main.DataSet11.Account.FindByID(Cash).i_Currency).s_Sign)
    End Sub

    <Fact>
    Public Sub AnEmptyNameIsRefused()
        Start()
        Dim Count As Integer = F.Form1.DataSet11.Account.Count
        Click(F.Form5.MenuItem1)
        Activate(F.Form6)
        ' A single space still counts as empty, because ButtonOk trims the name.
        F.Form6.TextBox1.Text = " "
        Dim Box As List(Of String) = AnswerMsgBox(DialogResult.OK)
        Click(F.Form6.ButtonOk)
        Assert.Contains("Enter the account name", Box)
        Assert.True(F.Form6.Visible)
        Assert.Equal(Count, F.Form1.DataSet11.Account.Count)
        Click(F.Form6.ButtonCancel)
    End Sub

    <Fact>
    Public Sub NewTransactionNeedsAnAccount()
        Dim Main As DeviceApplication1.Form1 = Restart(True)
        Dim Box As List(Of String) = AnswerMsgBox(DialogResult.OK)
        Click(Main.MenuItem1)
        Assert.Contains("You should choose the account first", Box)
        Assert.False(F.Form2.Visible)
    End Sub

End Class
