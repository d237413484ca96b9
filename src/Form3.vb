''' <summary>
''' A form that lists each budget with how much was actually booked against it in a chosen period,
''' compared with the planned amount scaled to that period, and lets the user add, edit or delete
''' budgets and their category distributions. On activation, FormCategories builds the ordered
''' category list. Selecting a period in ComboBox1 sets BeginDate, FinalDate and PeriodMonths, which
''' RefreshListView reads. For each budget, RefreshListView calls CalcCategoriesSum, which
''' overwrites BudgetCategories and BudCatCount, so the caller must read them before the next budget
''' is processed. Each list row carries a hidden "B" or "D" tag and a row ID in subitems 4 and 5,
''' which EditBudget and MenuItem4_Click read to tell budgets from distributions.
''' </summary>
Public Class Form3

    ''' <summary>
    ''' Category IDs in display order: each top-level category followed by its subcategories. A
    ''' category's index here is the sort key CalcCategoriesSum uses for distribution rows.
    ''' </summary>
    Private CategoriesArr() As Integer
    ''' <summary>
    ''' Per distribution of the current budget: column 0 holds the BudgetDistrib row ID and column 1
    ''' holds the absolute sum of matching moves. Only rows 0 To BudCatCount are valid.
    ''' </summary>
    Private BudgetCategories(1, 2) As Integer
    ''' <summary>
    ''' Last valid row index in BudgetCategories; -1 when the budget has no distributions, so loops
    ''' running 0 To BudCatCount do nothing.
    ''' </summary>
    Private BudCatCount As Integer
    ''' <summary>
    ''' Inclusive period bounds and the period length in months, all set by
    ''' ComboBox1_SelectedIndexChanged.
    ''' </summary>
    Private BeginDate As Date
    Private FinalDate As Date
    Private PeriodMonths As Integer

    ''' <summary>
    ''' Picks top-level categories (i_HiCat = -1 and i_State = 0) and orders them by i_Type, then by
    ''' name. After each one it appends that category's direct children, ordered by name.
    ''' </summary>
    Private Sub FormCategories()

        Dim HiCatCnt As Integer
        Dim SubCatCnt As Integer
        Dim CatIndx, CatSbIndx As Integer
        Dim i, temp As Integer
        Dim CatSort(), SubCatSort() As Integer

        Dim CatCount As Integer = Form1.DataSet11.Category.Count

        ' ReDim (CatCount) gives CatCount + 1 slots, so slots after the last placed category stay
        ' 0.
        ReDim CategoriesArr(CatCount)

        ReDim CatSort(CatCount)
        ReDim SubCatSort(CatCount)

        HiCatCnt = -1
        For CatIndx = 0 To CatCount - 1

            If Form1.DataSet11.Category(CatIndx).i_HiCat = -1 And Form1.DataSet11.Category(CatIndx).i_State = 0 Then
                HiCatCnt += 1
                CatSort(HiCatCnt) = Form1.DataSet11.Category(CatIndx).ID
            End If

        Next
        ' Exchange sort: any later entry that should come first is swapped into the current
        ' position. For example, type 0 "Salary" moves ahead of type 1 "Food", and among equal
        ' types "Bank" moves ahead of "Car".
        For CatIndx = 0 To HiCatCnt
            For CatSbIndx = CatIndx + 1 To HiCatCnt

                If Form1.DataSet11.Category.FindByID(CatSort(CatIndx)).i_Type > Form1.DataSet11.Category.FindByID(CatSort(CatSbIndx)).i_Type _
                    Or (Form1.DataSet11.Category.FindByID(CatSort(CatIndx)).i_Type = Form1.DataSet11.Category.FindByID(CatSort(CatSbIndx)).i_Type _
                    And Form1.DataSet11.Category.FindByID(CatSort(CatIndx)).s_Name > Form1.DataSet11.Category.FindByID(CatSort(CatSbIndx)).s_Name) Then

                    temp = CatSort(CatSbIndx)
                    CatSort(CatSbIndx) = CatSort(CatIndx)
                    CatSort(CatIndx) = temp
                End If
            Next
        Next
        ' i is the single write position into CategoriesArr, shared by parents and their children.
        i = -1

        For HiCatIndx As Integer = 0 To HiCatCnt
            i += 1
            CategoriesArr(i) = CatSort(HiCatIndx)

            ' SubCatSort is reused for every parent, and resetting the count keeps stale entries
            ' from an earlier parent out of the sort.
            SubCatCnt = -1
            For CatIndx = 0 To CatCount - 1
                If Form1.DataSet11.Category(CatIndx).i_HiCat = CatSort(HiCatIndx) Then
                    SubCatCnt += 1
                    SubCatSort(SubCatCnt) = Form1.DataSet11.Category(CatIndx).ID
                End If
            Next

            For CatIndx = 0 To SubCatCnt
                For CatSbIndx = CatIndx + 1 To SubCatCnt
                    If Form1.DataSet11.Category.FindByID(SubCatSort(CatIndx)).s_Name > Form1.DataSet11.Category.FindByID(SubCatSort(CatSbIndx)).s_Name Then
                        temp = SubCatSort(CatSbIndx)
                        SubCatSort(CatSbIndx) = SubCatSort(CatIndx)
                        SubCatSort(CatIndx) = temp
                    End If
                Next
            Next
            For CatIndx = 0 To SubCatCnt
                i += 1
                CategoriesArr(i) = SubCatSort(CatIndx)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Collects the BudgetDistrib rows of BudgetID, orders them by their category's position in
    ''' CategoriesArr, then totals the ArcMove i_Sum values for each category within the selected
    ''' period.
    ''' </summary>
    Private Sub CalcCategoriesSum(ByVal BudgetID As Integer)
        Dim CatID1, CatID2, SumAcc As Integer
        Dim BegDate, FinDate As Date

        Dim BudgDistrCount As Integer = Form1.DataSet11.BudgetDistrib.Count - 1
        ' Sized to the total distribution count so any one budget's rows fit.
        ReDim BudgetCategories(BudgDistrCount, 2)

        Dim BudCatIndx As Integer = -1
        Dim BudCatIdx As Integer
        For BudCatIdx = 0 To BudgDistrCount
            If Form1.DataSet11.BudgetDistrib(BudCatIdx).i_Budget = BudgetID Then
                BudCatIndx += 1
                BudgetCategories(BudCatIndx, 0) = Form1.DataSet11.BudgetDistrib(BudCatIdx).ID
            End If
        Next

        BudCatCount = BudCatIndx

        For BudCatIdx = 0 To BudCatCount
            For i2 As Integer = BudCatIdx + 1 To BudCatCount
                CatID1 = Form1.DataSet11.BudgetDistrib.FindByID(BudgetCategories(BudCatIdx, 0)).i_Category
                CatID2 = Form1.DataSet11.BudgetDistrib.FindByID(BudgetCategories(i2, 0)).i_Category

                ' Linear search for the category's position. If the category is not in
                ' CategoriesArr, j stays -1, so that row sorts ahead of listed ones.
                Dim j1 As Integer = -1
                Dim indx As Integer = 0
                While (indx < CategoriesArr.Length And j1 = -1)
                    If (CategoriesArr(indx) = CatID1) Then j1 = indx
                    indx += 1
                End While

                Dim j2 As Integer = -1
                indx = 0
                While (indx < CategoriesArr.Length And j2 = -1)
                    If (CategoriesArr(indx) = CatID2) Then j2 = indx
                    indx += 1
                End While

                If (j1 > j2) Then
                    indx = BudgetCategories(BudCatIdx, 0)
                    BudgetCategories(BudCatIdx, 0) = BudgetCategories(i2, 0)
                    BudgetCategories(i2, 0) = indx
                End If
            Next
        Next


        BegDate = Me.BeginDate.Date
        ' The upper bound is exclusive midnight after FinalDate, so moves with a time of day on
        ' the last day still count. For example, FinalDate 31 Jan gives FinDate 1 Feb 00:00.
        FinDate = Me.FinalDate.AddDays(1).Date

        For indx As Integer = 0 To BudCatIndx
            CatID2 = BudgetCategories(indx, 0)

            CatID1 = Form1.DataSet11.BudgetDistrib.FindByID(CatID2).i_Category

            BudgDistrCount = Form1.DataSet11.ArcMove.Count - 1

            SumAcc = 0
            For BudCatIdx = 0 To BudgDistrCount
                If Form1.DataSet11.ArcMove(BudCatIdx).i_Category = CatID1 And Form1.DataSet11.ArcMove(BudCatIdx).d_Date >= BegDate And Form1.DataSet11.ArcMove(BudCatIdx).d_Date < FinDate Then
                    SumAcc += Form1.DataSet11.ArcMove(BudCatIdx).i_Sum
                End If
            Next

            ' The sign is dropped after netting. For example, moves of -1500 and +500 give 1000.
            BudgetCategories(indx, 1) = Math.Abs(SumAcc)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the list: one highlighted "B" row per budget, followed by one "D" row per
    ''' distribution with alternating shading.
    ''' </summary>
    Private Sub RefreshListView()

        Dim BudgetID As Integer
        Dim MonthCoef As Integer
        Dim Row As DataSet1.BudgetDistribRow
        Dim BudgRow As DataSet1.BudgetRow
        Dim CatID As Integer
        Dim PercentValue As Double
        Dim BudCount As Integer
        Dim BudgetSum As Integer
        Me.SuspendLayout()
        MyListBox.Items.Clear()
        BudCount = Form1.DataSet11.Budget.Count

        For BudgNum As Integer = 0 To BudCount - 1
            Dim mItem As New System.Windows.Forms.ListViewItem

            BudgRow = Form1.DataSet11.Budget.Item(BudgNum)

            BudgetID = BudgRow.ID

            ' Must run before the sum loop, because it refills the shared BudgetCategories and
            ' BudCatCount for this budget.
            CalcCategoriesSum(BudgetID)

            BudgetSum = 0
            For BudgIdx As Integer = 0 To Me.BudCatCount
                BudgetSum += Me.BudgetCategories(BudgIdx, 1)
            Next

            ' Converts the budget type to the number of months its amount covers: 0 gives 1, 1
            ' gives 3, 2 gives 12.
            Select Case BudgRow.i_Type
                Case 0 : MonthCoef = 1
                Case 1 : MonthCoef = 3
                Case 2 : MonthCoef = 12
            End Select
            ' Scales the planned amount to the selected period. For example, a quarterly i_Saldo
            ' of 30000 over a one-month period gives 30000 * 1 / 3 = 10000.
            PercentValue = (BudgRow.i_Saldo * Me.PeriodMonths) / MonthCoef
            mItem.Text = BudgRow.s_Name
            If BudgRow.i_Saldo = 0 Then
                mItem.SubItems.Add("0%")
            Else
                ' Actual as a percentage of plan. For example, BudgetSum 7500 against 10000 shows
                ' "75%". A zero saldo is caught above to avoid dividing by zero.
                mItem.SubItems.Add(((BudgetSum / PercentValue) * 100).ToString("N0") & "%")
            End If

            ' Amounts are stored in hundredths, so they are divided by 100 and currency-formatted,
            ' and the currency symbol is then removed.
            mItem.SubItems.Add(Replace((BudgetSum / 100).ToString("C"), Form1.CurrencySymb, ""))
            mItem.SubItems.Add(Replace((PercentValue / 100).ToString("C"), Form1.CurrencySymb, ""))
            ' The tag and the ID in subitems 4 and 5 are what EditBudget and the delete handler
            ' parse.
            mItem.SubItems.Add("B")
            mItem.SubItems.Add(Trim(CType(BudgRow.ID, String)))

            mItem.ForeColor = Color.Blue
            mItem.BackColor = Color.FromArgb(200, 255, 255)
            MyListBox.Items.Add(mItem)

            For DistrIdx As Integer = 0 To Me.BudCatCount

                mItem = New System.Windows.Forms.ListViewItem

                Row = Form1.DataSet11.BudgetDistrib.FindByID(Me.BudgetCategories(DistrIdx, 0))

                CatID = Row.i_Category

                ' BudgetID is reused here to hold the distribution's saldo for the zero check
                ' below.
                BudgetID = Row.i_Saldo
                ' MonthCoef still comes from the parent budget, so distributions are scaled by the
                ' budget's period type.
                PercentValue = (Row.i_Saldo * Me.PeriodMonths) / MonthCoef

                mItem.Text = Form1.GetCategoryName(CatID)
                mItem.Text = "  " & mItem.Text

                If BudgetID = 0 Then
                    mItem.SubItems.Add("0%")
                Else
                    mItem.SubItems.Add(((Me.BudgetCategories(DistrIdx, 1) / PercentValue) * 100).ToString("N0") & "%")
                End If

                mItem.SubItems.Add(Replace((Me.BudgetCategories(DistrIdx, 1) / 100).ToString("C"), Form1.CurrencySymb, ""))
                mItem.SubItems.Add(Replace((PercentValue / 100).ToString("C"), Form1.CurrencySymb, ""))
                mItem.SubItems.Add("D")

                mItem.SubItems.Add(Trim(CType(Me.BudgetCategories(DistrIdx, 0), String)))

                If DistrIdx Mod 2 = 0 Then
                    mItem.BackColor = Color.FromArgb(235, 255, 255)
                Else
                    mItem.BackColor = Color.White
                End If
                MyListBox.Items.Add(mItem)
            Next
        Next
        MyListBox.Refresh()
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Restores saved column widths (0 means none saved) and rebuilds the category order on each
    ''' activation, so category changes made elsewhere are picked up. Setting SelectedIndex raises
    ''' the change handler only if the index actually changes, so RefreshListView is also called
    ''' directly afterwards.
    ''' </summary>
    Private Sub Form3_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        MyHeader1.SelectItem(7)
        MyListBox.Font = New System.Drawing.Font(MyListBox.Font.Name, Form1.FontSize, System.Drawing.FontStyle.Regular)
        If Form1.f3_00 > 0 Then MyListBox.Columns(0).Width = Form1.f3_00
        If Form1.f3_01 > 0 Then MyListBox.Columns(1).Width = Form1.f3_01
        If Form1.f3_02 > 0 Then MyListBox.Columns(2).Width = Form1.f3_02
        If Form1.f3_03 > 0 Then MyListBox.Columns(3).Width = Form1.f3_03
        FormCategories()
        ComboBox1.SelectedIndex = 3
        RefreshListView()
    End Sub

    ''' <summary>
    ''' Saves column widths for the next activation. When ChangeForm is not set, it calls
    ''' Form10.MakeBackup(True); when ChangeForm was set by a form switch or a message box, it only
    ''' clears the flag.
    ''' </summary>
    Private Sub Form3_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        If MyListBox.Columns(0).Width > 0 Then Form1.f3_00 = MyListBox.Columns(0).Width
        If MyListBox.Columns(1).Width > 0 Then Form1.f3_01 = MyListBox.Columns(1).Width
        If MyListBox.Columns(2).Width > 0 Then Form1.f3_02 = MyListBox.Columns(2).Width
        If MyListBox.Columns(3).Width > 0 Then Form1.f3_03 = MyListBox.Columns(3).Width
        If Form1.ChangeForm = False Then
            Form10.MakeBackup(True)
        Else
            Form1.ChangeForm = False
        End If
    End Sub

    ''' <summary>
    ''' Closing this form also closes Form1.
    ''' </summary>
    Private Sub Form3_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Form1.Close()
    End Sub

    ''' <summary>
    ''' A new budget is allowed only while at most one budget exists. ChangeForm is raised around
    ''' the message box so the deactivation it causes skips the backup.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click, ContextMenuItem1.Click
        If Form1.DataSet11.Budget.Count > 1 Then
            Form1.ChangeForm = True
            MsgBox("This is a lite version of PocketFinanceDiary. You may use full version to keep more Budgets.")
            Form1.ChangeForm = False
        Else
            Form1.ChangeForm = True
            ' -1 for both IDs tells Form17 to create a new budget.
            Form17.BudgetID = -1
            Form17.BudgetDistrID = -1
            Form17.Visible = True
            Me.Visible = False
            Form17.TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reads the tag and ID of the focused row. For "B" it passes the ID as BudgetID, and for "D"
    ''' it passes it as BudgetDistrID, with the other ID set to -1. Focus then goes to the matching
    ''' input control in Form17.
    ''' </summary>
    Private Sub EditBudget()
        Dim BudgetType As String
        Dim BudgetID As Integer
        If MyListBox.SelectedIndices.Count > 0 Then
            BudgetType = MyListBox.FocusedItem.SubItems.Item(4).Text
            BudgetID = CType(MyListBox.FocusedItem.SubItems.Item(5).Text, Integer)
            If BudgetType = "B" Then
                Form17.BudgetID = BudgetID
                Form17.BudgetDistrID = -1
            ElseIf BudgetType = "D" Then
                Form17.BudgetID = -1
                Form17.BudgetDistrID = BudgetID
            End If
            Form1.ChangeForm = True
            Form17.Visible = True
            Me.Visible = False
            If BudgetType = "B" Then
                Form17.TextBox1.Focus()
            Else
                Form17.MySumControl.TextBox1.Focus()
            End If

        End If
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem3.Click, ContextMenuItem2.Click
        EditBudget()
    End Sub

    Private Sub MyListBox_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyListBox.ItemActivate
        EditBudget()
    End Sub

    ''' <summary>
    ''' Sets the period for the chosen index and refreshes. Quarters align to Jan/Apr/Jul/Oct: on 15
    ''' May, "Last Quarter" goes 1 May to 1 Feb, then (2 - 1) Mod 3 = 1 month back to 1 Jan, ending
    ''' 31 Mar.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        Dim Mnth As Integer

        Select Case ComboBox1.SelectedIndex

            Case 0 'Last Month
                ' Subtracting Day - 1 days gives the first of the current month with the time
                ' kept, and .Date then drops the time.
                BeginDate = (Now.AddDays(-Now.Day + 1).AddMonths(-1)).Date
                ' One month after the start minus one day gives the month's last day, including
                ' for February.
                FinalDate = BeginDate.AddMonths(1).AddDays(-1)
                PeriodMonths = 1

            Case 1 'Last Quarter
                BeginDate = (Now.AddDays(-Now.Day + 1).AddMonths(-3)).Date
                Mnth = (BeginDate.Month - 1) Mod 3
                BeginDate = BeginDate.AddMonths(-Mnth)
                FinalDate = BeginDate.AddMonths(3).AddDays(-1)
                PeriodMonths = 3

            Case 2 'Last Year
                BeginDate = DateSerial(Now.Year - 1, 1, 1)
                FinalDate = DateSerial(Now.Year - 1, 12, 31)
                PeriodMonths = 12

            Case 3 'Current Month
                BeginDate = (Now.AddDays(-Now.Day + 1)).Date
                FinalDate = BeginDate.AddMonths(1).AddDays(-1)
                PeriodMonths = 1

            Case 4 'Current Quarter
                BeginDate = (Now.AddDays(-Now.Day + 1)).Date
                Mnth = (BeginDate.Month - 1) Mod 3
                BeginDate = BeginDate.AddMonths(-Mnth)
                FinalDate = BeginDate.AddMonths(3).AddDays(-1)
                PeriodMonths = 3

            Case 5 'Current Year
                BeginDate = DateSerial(Now.Year, 1, 1)
                FinalDate = DateSerial(Now.Year, 12, 31)
                PeriodMonths = 12

            Case 6 'Next Month
                BeginDate = (Now.AddDays(-Now.Day + 1).AddMonths(1)).Date
                FinalDate = BeginDate.AddMonths(1).AddDays(-1)
                PeriodMonths = 1

            Case 7 'Next Quarter
                ' On 15 May this gives 1 Aug, then (8 - 1) Mod 3 = 1 month back to 1 Jul, ending
                ' 30 Sep.
                BeginDate = (Now.AddDays(-Now.Day + 1).AddMonths(3)).Date
                Mnth = (BeginDate.Month - 1) Mod 3
                BeginDate = BeginDate.AddMonths(-Mnth)

                FinalDate = BeginDate.AddMonths(3).AddDays(-1)
                PeriodMonths = 3

            Case 8 'Next Year
                BeginDate = DateSerial(Now.Year + 1, 1, 1)
                FinalDate = DateSerial(Now.Year + 1, 12, 31)
                PeriodMonths = 12

        End Select
        Label1.Text = "From " & BeginDate.ToShortDateString & " to " & FinalDate.ToShortDateString

        RefreshListView()
    End Sub

    ''' <summary>
    ''' Deletes the focused budget together with all its distributions, or a single distribution.
    ''' ChangeForm stays raised during the confirmation box so deactivation does not start a backup.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem4.Click, ContextMenuItem3.Click
        If MyListBox.SelectedIndices.Count < 1 Then
            Exit Sub
        End If
        Form1.ChangeForm = True
        Dim i As Integer
        Dim BudgID As Integer
        Dim BudgetType As String = MyListBox.FocusedItem.SubItems.Item(4).Text
        Dim p1 As String = MyListBox.FocusedItem.SubItems.Item(5).Text
        If MsgBox("Delete Budget ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Delete Budget") = MsgBoxResult.Yes Then
            BudgID = CType(p1, Integer)
            If BudgetType = "B" Then
                i = 0
                ' The index advances only on rows that are kept. When a deletion removes a row
                ' from the table, the next row moves into index i and is still checked.
                While i < Form1.DataSet11.BudgetDistrib.Count
                    If Form1.DataSet11.BudgetDistrib(i).i_Budget = BudgID Then
                        Form1.DataSet11.BudgetDistrib(i).Delete()
                    Else
                        i += 1
                    End If
                End While
                Form1.DataSet11.Budget.FindByID(BudgID).Delete()
            ElseIf BudgetType = "D" Then
                Form1.DataSet11.BudgetDistrib.FindByID(BudgID).Delete()
            End If

            RefreshListView()
        End If
        Form1.ChangeForm = False
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

End Class
