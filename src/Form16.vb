''' <summary>
''' Lets the user choose which categories belong to the budget identified by BudgetID, shown as a
''' two-level checklist in MyListBox. On each activation, FormCategoriesList builds the ordered
''' category IDs in CategoriesArr and their checked flags in CheckedCategories from Form1.DataSet11,
''' and RefreshTreeView then draws them. The two arrays share positions, so index i in one matches
''' index i in the other and the list selection index. Clicks change the flags in memory only.
''' ClickOk writes them back as BudgetDistrib rows and is reached from the OK button or from closing
''' the window, while Cancel only hides the form; both paths show Form3 again.
''' </summary>
Public Class Form16

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        If System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height > 320 _
            Or System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width > 320 Then
            Me.ClientSize = New System.Drawing.Size(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width, _
                System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - 52)
        Else
            Me.ClientSize = New System.Drawing.Size(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width, _
                System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - 26)
        End If
    End Sub

    ''' <summary>
    ''' BudgetDistrib rows are matched against this ID both when loading the flags and when saving
    ''' them.
    ''' </summary>
    Public BudgetID As Integer = -1

    ''' <summary>
    ''' Category IDs in display order, with each top-level category followed by its children.
    ''' </summary>
    Private CategoriesArr(1) As Integer
    ''' <summary>
    ''' Holds the index of the last used entry, not a count; it is -1 when nothing qualified, which
    ''' makes every For 0 To ShowCategoriesCount loop run zero times.
    ''' </summary>
    Private ShowCategoriesCount As Integer
    Private CheckedCategories(1) As Boolean

    Private Sub FormCategoriesList()
        Dim CategoriesCount As Integer = Form1.DataSet11.Category.Count
        ReDim CategoriesArr(CategoriesCount)

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim Found As Boolean
        Dim tmpCount As Integer
        Dim tmpArr(CategoriesCount) As Integer
        Dim tmpValue As Integer
        Dim Cnt As Integer
        Dim tmp2Count As Integer
        Dim tmp2Arr(CategoriesCount) As Integer

        ' tmpCount holds the last filled index of tmpArr, so -1 means no top-level category passed
        ' the filter.
        tmpCount = -1
        For i = 0 To CategoriesCount - 1
            If Form1.DataSet11.Category(i).i_HiCat = -1 And _
                Form1.DataSet11.Category(i).i_State = 0 And Form1.DataSet11.Category(i).i_Type = 0 Then
                tmpCount += 1
                tmpArr(tmpCount) = Form1.DataSet11.Category(i).ID
            End If
        Next
        ' Exchange sort by type and then name; because the filter above keeps only type 0, the
        ' order is in effect by name, so B, A, C becomes A, B, C.
        For i = 0 To tmpCount
            For j = i + 1 To tmpCount
                If _
                    Form1.DataSet11.Category.FindByID(tmpArr(i)).i_Type > Form1.DataSet11.Category.FindByID(tmpArr(j)).i_Type _
                    Or (Form1.DataSet11.Category.FindByID(tmpArr(i)).i_Type = Form1.DataSet11.Category.FindByID(tmpArr(j)).i_Type _
                    And Form1.DataSet11.Category.FindByID(tmpArr(i)).s_Name > Form1.DataSet11.Category.FindByID(tmpArr(j)).s_Name) Then
                    tmpValue = tmpArr(j)
                    tmpArr(j) = tmpArr(i)
                    tmpArr(i) = tmpValue
                End If
            Next
        Next

        Cnt = -1
        For i = 0 To tmpCount
            Cnt += 1
            CategoriesArr(Cnt) = tmpArr(i)
            ' tmp2Arr is reused for each parent and is valid only up to tmp2Count, which is reset
            ' here.
            tmp2Count = -1
            ' Children are all rows whose i_HiCat equals this parent's ID, with no state or type
            ' filter, and they are then sorted by name only.
            For j = 0 To CategoriesCount - 1
                If Form1.DataSet11.Category(j).i_HiCat = tmpArr(i) Then
                    tmp2Count += 1
                    tmp2Arr(tmp2Count) = Form1.DataSet11.Category(j).ID
                End If
            Next
            For j = 0 To tmp2Count
                For k = j + 1 To tmp2Count
                    If Form1.DataSet11.Category.FindByID(tmp2Arr(j)).s_Name > Form1.DataSet11.Category.FindByID(tmp2Arr(k)).s_Name Then
                        tmpValue = tmp2Arr(k)
                        tmp2Arr(k) = tmp2Arr(j)
                        tmp2Arr(j) = tmpValue
                    End If
                Next
            Next
            For j = 0 To tmp2Count
                Cnt += 1
                CategoriesArr(Cnt) = tmp2Arr(j)
            Next
        Next
        ' Cnt ends on the last index written into CategoriesArr.
        ShowCategoriesCount = Cnt

        ReDim CheckedCategories(ShowCategoriesCount)
        Dim DBCnt As Integer

        DBCnt = Form1.DataSet11.BudgetDistrib.Count
        ' A category counts as checked if any BudgetDistrib row links it to BudgetID; the scan
        ' stops at the first match.
        For i = 0 To ShowCategoriesCount
            tmpValue = CategoriesArr(i)
            Found = False
            j = 0
            Do While j < DBCnt And Not Found
                If Form1.DataSet11.BudgetDistrib(j).i_Budget = BudgetID And Form1.DataSet11.BudgetDistrib(j).i_Category = tmpValue Then
                    Found = True
                End If
                j += 1
            Loop
            CheckedCategories(i) = Found
        Next i
    End Sub

    Private Sub RefreshTreeView()
        Dim i As Integer
        Dim crow As DataSet1.CategoryRow

        MyListBox.ListType = 6
        MyListBox.Items.Clear()
        MyListBox.ColorArr.Clear()
        ' Each category adds three items in order: its name, B for a top-level category or Z for a
        ' child, and 0 or 1 for its checked flag.
        For i = 0 To ShowCategoriesCount
            crow = Form1.DataSet11.Category.FindByID(CategoriesArr(i))
            MyListBox.Items.Add(crow.s_Name)
            If crow.i_HiCat = -1 Then
                MyListBox.Items.Add("B")
            Else
                MyListBox.Items.Add("Z")
            End If
            If Not CheckedCategories(i) Then
                MyListBox.Items.Add("0")
            Else
                MyListBox.Items.Add("1")
            End If
        Next i
        MyListBox.Refresh()
        Me.ResumeLayout()
    End Sub

    Private Sub Form16_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        Me.WindowState = FormWindowState.Maximized
        ' The icon side is the largest multiple of 11 not above the item height, with a minimum of
        ' 11; a 30-pixel item gives d = 2 and 22 by 22 icons, and an 8-pixel item gives 11 by 11.
        Dim height As Integer = MyListBox.GetItemHeight()
        Dim d As Integer = CInt(Math.Max(Math.Floor(height / 11.0), 1.0))

        MyListBox.MyImageList.ImageSize = New Size(d * 11, d * 11)
        MyListBox.MyImageList.Images.Add(ImageList1.Images(0))
        MyListBox.MyImageList.Images.Add(ImageList1.Images(1))
        MyListBox.SetListFont(New Font(MyListBox.Font.Name, Form1.FontSize, FontStyle.Regular))

        ' The list is rebuilt from the dataset on every activation, so toggles left unsaved by
        ' Cancel are lost.
        Call FormCategoriesList()
        Call RefreshTreeView()

    End Sub

    Private Sub ClickOk()
        Dim c As Integer
        Dim Checked As Boolean
        Dim Found As Boolean
        Dim j As Integer

        ' Each unchecked category loses every BudgetDistrib row for this budget, and each checked
        ' one gains a row with 0 as its third value only when none exists, so existing rows are
        ' kept.
        For c = 0 To ShowCategoriesCount
            Checked = CheckedCategories(c)
            If Checked = False Then
                j = 0
                ' j advances only when the row at j is not deleted, so after a Delete the same
                ' index is examined again.
                Do While j < Form1.DataSet11.BudgetDistrib.Count
                    If Form1.DataSet11.BudgetDistrib(j).i_Budget = BudgetID And Form1.DataSet11.BudgetDistrib(j).i_Category = CategoriesArr(c) Then
                        Form1.DataSet11.BudgetDistrib(j).Delete()
                    Else
                        j += 1
                    End If
                Loop
            Else
                j = 0
                Found = False
                Do While j < Form1.DataSet11.BudgetDistrib.Count
                    If Form1.DataSet11.BudgetDistrib(j).i_Budget = BudgetID And Form1.DataSet11.BudgetDistrib(j).i_Category = CategoriesArr(c) Then
                        Found = True
                    End If
                    j += 1
                Loop
                If Not Found Then
                    Form1.DataSet11.BudgetDistrib.AddBudgetDistribRow(BudgetID, CategoriesArr(c), 0)
                End If
            End If
        Next

        Form3.Visible = True
        Me.Visible = False
    End Sub

    Private Sub Form16_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing is cancelled and treated as OK, so the changes are saved and the form is hidden
        ' rather than disposed.
        e.Cancel = True
        Call ClickOk()
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOk.Click
        ClickOk()
    End Sub


    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCancel.Click

        ' Hides the form without writing anything to BudgetDistrib.
        Form3.Visible = True
        Me.Visible = False

    End Sub

    Private Sub MyListBox_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles MyListBox.DoubleClick, MyListBox.Click
        Dim Idx As Integer
        Dim SelItem As Integer
        Dim Checked As Boolean

        ' Idx is used directly as a position in CategoriesArr and CheckedCategories.
        Idx = MyListBox.SelectedIndex
        If Idx < 0 Then
            Exit Sub
        End If

        If CheckedCategories(Idx) Then
            Checked = False
        Else
            Checked = True

        End If
        CheckedCategories(Idx) = Checked
        SelItem = CategoriesArr(Idx)

        ' Any exception in this block, such as FindByID returning Nothing for a missing ID, is
        ' swallowed, and the clicked item keeps its new flag.
        Try
            ' Toggling a top-level category gives each of its children the same new state, while
            ' toggling a child leaves its parent unchanged.
            If Form1.DataSet11.Category.FindByID(SelItem).i_HiCat = -1 Then
                Dim i As Integer
                For i = 0 To ShowCategoriesCount
                    If Form1.DataSet11.Category.FindByID(CategoriesArr(i)).i_HiCat = SelItem Then
                        CheckedCategories(i) = Checked
                    End If
                Next
            End If
        Catch ex As Exception
        End Try

        ' All items are redrawn so the changed flags show.
        Call RefreshTreeView()

    End Sub

End Class
