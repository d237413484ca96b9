Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class DataTests

    <Fact>
    Public Sub FirstStartShowsEmptyDiaryWithDefaults()
        Dim Main As DeviceApplication1.Form1 = Restart(True)
        Assert.Equal(4, Main.DataSet11.Currency.Count)
        Assert.Equal("$", Main.DataSet11.Currency(0).s_Sign)
        Dim Transfer As Integer = 0
        For i As Integer = 0 To Main.DataSet11.Category.Count - 1
            If Main.DataSet11.Category(i).i_Type = 2 Then Transfer += 1
        Next
        Assert.Equal(1, Transfer)
        Assert.Equal("Select Account", Main.AccReq.AccName.Text)
        Assert.Equal(0, Main.MyListBox.Items.Count)
        Assert.Equal("0.00", Main.SumBalance.Text)
        Assert.Equal("0.00", Main.SumIncome.Text)
    End Sub

    <Fact>
    Public Sub SavedDataComeBackWithTheirIDs()
        Dim Main As DeviceApplication1.Form1 = Start()
        Dim AccID As Integer = Main.DataSet11.Account.AddAccountRow("Saved", 0, 0).ID
        Main.DataSet11.ArcMove.AddArcMoveRow(AccID, Today, -150, -150, -1, -1, "")
        Main.DataSet11.Account.FindByID(AccID).Delete()
        AccID = Main.DataSet11.Account.AddAccountRow("Saved", 0, 0).ID
        Dim Before As String = Main.DataSet11.GetXml()
        Main.SaveAllData()
        Assert.NotEqual(CByte(AscW("<")), File.ReadAllBytes(Main.GetDataFile())(0))

        Main = Restart()
        Assert.Equal(Before, Main.DataSet11.GetXml())
        Assert.Equal(AccID + 1, Main.DataSet11.Account.AddAccountRow("Next", 0, 0).ID)

        Dim Cut() As Byte = File.ReadAllBytes(Main.GetDataFile())
        Array.Resize(Cut, 100)
        Dim Texts As List(Of String) = AnswerMsgBox(DialogResult.OK)
        Main = Restart(False, Cut)
        Assert.Equal(1, Texts.Count)
        Assert.Equal(Cut, File.ReadAllBytes(Main.GetDataFile() + ".bad"))
        Assert.Equal(0, Main.DataSet11.Account.Count)
    End Sub

    <Fact>
    Public Sub FindByIDOfAMissingRowIsNothing()
        Assert.Null(Start().DataSet11.Category.FindByID(-1))
        Assert.Null(F.Form1.DataSet11.ArcMove.FindByID(Integer.MaxValue))
    End Sub

    <Fact>
    Public Sub LoadedRowsLeaveTheTableWhenDeletedInFormThreesLoop()
        Dim Data As DeviceApplication1.DataSet1 = Start().DataSet11
        Dim Budget As Integer = Data.Budget.AddBudgetRow("Loop", 0, 0, "").ID
        Data.BudgetDistrib.AddBudgetDistribRow(Budget, 1, 0)
        Data.BudgetDistrib.AddBudgetDistribRow(Budget, 2, 0)
        Dim Other As Integer = Data.BudgetDistrib.AddBudgetDistribRow(Budget + 1, 3, 0).ID
        Data.BudgetDistrib.AddBudgetDistribRow(Budget, 4, 0)
        Data = Restart().DataSet11
        Dim Count As Integer = Data.BudgetDistrib.Count
        Dim i As Integer = 0
        While i < Data.BudgetDistrib.Count
            If Data.BudgetDistrib(i).i_Budget = Budget Then
                Data.BudgetDistrib(i).Delete()
            Else
                i += 1
            End If
        End While
        Assert.Equal(Count - 3, Data.BudgetDistrib.Count)
        Assert.NotNull(Data.BudgetDistrib.FindByID(Other))
    End Sub

    <Fact>
    Public Sub DesignerUtilAnswersForThisRuntime()
        Assert.True(DeviceApplication1.DataSet1Util.DesignerUtil.IsDesignTime())
        Assert.False(DeviceApplication1.DataSet1Util.DesignerUtil.IsRunTime())
    End Sub

End Class
