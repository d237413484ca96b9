Imports System.Globalization
Imports System.IO
Imports Microsoft.Win32
Imports System.Security.Cryptography

''' <summary>
''' The main form: it loads and saves the encrypted data file, reads its settings from the registry,
''' seeds default categories and currencies, and shows one account's transactions for the selected
''' month.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' New opens this with File.OpenWrite, which allows no sharing, and it stays open until
    ''' CloseApplication. While it is open, any other attempt to open the same file for writing
    ''' fails, and New exits the application when its own attempt fails.
    ''' </summary>
    Private TempWriteFile As FileStream
    ''' <summary>
    ''' Set in New to the LocalMachine root plus a Software subkey. Every setting below is a
    ''' numbered value under this key, read with Registry.GetValue.
    ''' </summary>
    Public RegistryPath As String
    ''' <summary>
    ''' Maps each visible list row, in display order, to an ArcMove transaction ID. MyEditItem and
    ''' the copy and delete handlers index it with MyListBox.SelectedIndex, so RefreshListView must
    ''' rebuild it every time it refills the list.
    ''' </summary>
    Private ShowTrArr() As Integer
    ''' <summary>
    ''' Read from registry values "04" and "05". New stores a value only when it is positive, so a
    ''' missing or non-positive value leaves the field at 0.
    ''' </summary>
    Public f5_00 As Integer
    Public f5_01 As Integer
    ''' <summary>
    ''' Read from values "09" to "12", with the same positive-only rule as f5_00.
    ''' </summary>
    Public f3_00 As Integer
    Public f3_01 As Integer
    Public f3_02 As Integer
    Public f3_03 As Integer
    ''' <summary>
    ''' Read from values "13" and "14", also positive-only.
    ''' </summary>
    Public f15_00 As Integer
    Public f15_01 As Integer
    ''' <summary>
    ''' Index into Form10.ComboBox1's items. RefreshListView uses that item's text as the Format
    ''' pattern for dates and falls back to item 0 when the index fails.
    ''' </summary>
    Public SetDateType As Integer
    ''' <summary>
    ''' A value of 1 selects the two-line list layout in RefreshListView (ListType 4, six items per
    ''' transaction). Any other value selects the one-line layout (ListType 5, four items).
    ''' </summary>
    Public SetTwoLine As Integer
    Public BackupPath As String
    ''' <summary>
    ''' True when no usable date was stored in value "03". After PFDMinimize is set, Form1_Activated
    ''' then moves the picker back to today.
    ''' </summary>
    Public SelectTodayDate As Boolean
    ''' <summary>
    ''' Cipher key and IV for the data file. LoadData sizes them to MyKeySize and MyBlockSize bytes,
    ''' and SaveAllData passes them to the encryptor, so their lengths must match those sizes.
    ''' </summary>
    Public DataKey() As Byte
    Public DataIV() As Byte
    ''' <summary>
    ''' Set before this form hands control to Form2. Form1_Deactivate then skips its backup once and
    ''' clears the flag.
    ''' </summary>
    Public ChangeForm As Boolean = False
    ''' <summary>
    ''' Point size for the list font. New accepts 6 to 10 from value "08" and uses 8 for anything
    ''' below 6.
    ''' </summary>
    Public FontSize As Short
    ''' <summary>
    ''' The current culture's currency symbol. It is removed from every ToString("C") result, so
    ''' amounts appear as bare numbers.
    ''' </summary>
    Public CurrencySymb As String
    ''' <summary>
    ''' When True, GetCategoryName puts the parent category's name in front of a subcategory's name.
    ''' </summary>
    Public FullCategoriesName As Boolean
    ''' <summary>
    ''' Cipher key size in bytes; it is multiplied by 8 when given to Rijndael. A value of 0 tells
    ''' LoadData to pick a size from the algorithm's legal sizes.
    ''' </summary>
    Public MyKeySize As Integer
    ''' <summary>
    ''' Block size in bytes, with the same 0 rule as MyKeySize. It also fixes the length of DataIV.
    ''' </summary>
    Public MyBlockSize As Integer
    ''' <summary>
    ''' Form1_Activated checks this once and then clears it.
    ''' </summary>
    Public PFDMinimize As Boolean
    Public ShowAcc As Integer

    Sub New()
        InitializeComponent()

        RegistryPath = Registry.LocalMachine.Name + _
        "\Software\PocketFinanceDiary"
        Dim tempor As Integer
        ' Values "16" and "17" override the cipher sizes; 0 or a negative value leaves the size at
        ' 0 so LoadData chooses one. These must be read before LoadData runs, because LoadData
        ' sizes the key and IV from them.
        tempor = Registry.GetValue(RegistryPath, "16", 0)
        If tempor > 0 Then
            MyKeySize = tempor
        Else
            MyKeySize = 0
        End If
        tempor = Registry.GetValue(RegistryPath, "17", 0)
        If tempor > 0 Then
            MyBlockSize = tempor
        Else
            MyBlockSize = 0
        End If

        Dim DataFile As String = GetDataFile()
        ' A missing file is not a failure, so the form just starts empty. If the file exists but
        ' cannot be decrypted or parsed, partly loaded rows are cleared and the file is copied
        ' beside itself with a ".bad" suffix, overwriting an earlier copy.
        If Not LoadData() AndAlso File.Exists(DataFile) Then
            DataSet11.Clear()
            File.Copy(DataFile, DataFile + ".bad", True)
            MsgBox("The data file cannot be read. It is kept as " + DataFile + ".bad")
        End If
        Dim CurTime As String
        Dim MY_DATAFOLDER As String = GetDataFolder()
        ' If the temporary file cannot be opened, Application.Exit is called.
        Try
            Me.TempWriteFile = File.OpenWrite(MY_DATAFOLDER + "\zpoint.pfd")
        Catch ex As Exception
            Application.Exit()
        End Try
        ' Called after loading, so default categories are added only when the file held no
        ' categories.
        FormCategories()

        ' Value "01" holds the last account ID. FindByID returns Nothing for an unknown ID, so
        ' reading .ID throws and AccID falls back to -1, the same result as when no value is
        ' stored.
        tempor = Registry.GetValue(RegistryPath, "01", -1)
        If tempor >= 0 Then
            Try
                tempor = Me.DataSet11.Account.FindByID(tempor).ID
                AccID.Text = Trim(tempor)
            Catch ex As Exception
                AccID.Text = Trim(-1)
            End Try
        Else
            AccID.Text = Trim(-1)
        End If

        Try
            ' An empty or blank value "02" sends backups to the data folder.
            BackupPath = Registry.GetValue(RegistryPath, "02", "")
            If Trim(BackupPath) = "" Then
                BackupPath = MY_DATAFOLDER
            End If
        Catch ex As Exception
            BackupPath = ""
        End Try

        Try
            ' Value "03" is read by character position: 1-2 are the day, 4-5 the month and 7-10
            ' the year, all passed to DateSerial. An empty value, or one that fails to convert,
            ' selects today and sets SelectTodayDate.
            CurTime = Registry.GetValue(RegistryPath, "03", "")
            If Len(CurTime) = 0 Then
                DateTimePicker1.Value = Today
                SelectTodayDate = True
            Else
                DateTimePicker1.Value = DateSerial(Mid(CurTime, 7, 4), Mid(CurTime, 4, 2), Mid(CurTime, 1, 2))
                SelectTodayDate = False
            End If
        Catch ex As Exception
            DateTimePicker1.Value = Today
            SelectTodayDate = True
        End Try

        tempor = Registry.GetValue(RegistryPath, "04", 0)
        If tempor > 0 Then
            f5_00 = tempor
        End If

        tempor = Registry.GetValue(RegistryPath, "05", 0)
        If tempor > 0 Then
            f5_01 = tempor
        End If

        SetDateType = Registry.GetValue(RegistryPath, "06", 0)
        SetTwoLine = Registry.GetValue(RegistryPath, "07", 1)

        tempor = Registry.GetValue(RegistryPath, "08", 0)
        ' Values above 10 leave FontSize unchanged.
        If tempor >= 6 And tempor <= 10 Then
            Try
                FontSize = tempor
            Catch ex As Exception
            End Try
        ElseIf tempor < 6 Then
            FontSize = 8
        End If

        tempor = Registry.GetValue(RegistryPath, "09", 0)
        If tempor > 0 Then
            f3_00 = tempor
        End If
        tempor = Registry.GetValue(RegistryPath, "10", 0)
        If tempor > 0 Then
            f3_01 = tempor
        End If
        tempor = Registry.GetValue(RegistryPath, "11", 0)
        If tempor > 0 Then
            f3_02 = tempor
        End If
        tempor = Registry.GetValue(RegistryPath, "12", 0)
        If tempor > 0 Then
            f3_03 = tempor
        End If

        tempor = Registry.GetValue(RegistryPath, "13", 0)
        If tempor > 0 Then
            f15_00 = tempor
        End If
        tempor = Registry.GetValue(RegistryPath, "14", 0)
        If tempor > 0 Then
            f15_01 = tempor
        End If

        ' Value "15" defaults to True, so full category names are shown unless it is turned off.
        FullCategoriesName = Registry.GetValue(RegistryPath, "15", True)
        ' Evaluates to 25 − 20 − 4 = 1.
        ShowAcc = 5 ^ 2 - Math.Abs(20) - 4

        ' If either working-area dimension is above 320 pixels, the client height is the area
        ' height minus 52; otherwise it is minus 26. For example, a 240 by 320 area has neither
        ' dimension above 320, so it gets a client height of 320 − 26 = 294.
        If Screen.PrimaryScreen.WorkingArea.Height > 320 _
        Or Screen.PrimaryScreen.WorkingArea.Width > 320 Then
            Me.ClientSize = New System.Drawing.Size(Screen.PrimaryScreen.WorkingArea.Width, Screen.PrimaryScreen.WorkingArea.Height - 52)
        Else
            Me.ClientSize = New System.Drawing.Size(Screen.PrimaryScreen.WorkingArea.Width, Screen.PrimaryScreen.WorkingArea.Height - 26)
        End If

        ' Currencies are seeded only into an empty table, so currencies already saved in the file
        ' are kept.
        If Me.DataSet11.Currency.Count = 0 Then
            AddCurrencies()
        End If

        CurrencySymb = NumberFormatInfo.CurrentInfo.CurrencySymbol

        PFDMinimize = False
    End Sub
    ''' <summary>
    ''' Runs every time the form comes back, including after Form2 hides and returns to it. It
    ''' re-applies AccID.Text to the header controls and the list font, then rebuilds the list.
    ''' </summary>
    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.WindowState = FormWindowState.Maximized
        Me.SuspendLayout()
        MyHeader1.SelectItem(2)
        Me.AccReq.SetAccountReq(AccID.Text)
        CurrencySign.SetAccountCurrency(Me.AccID.Text)
        MyListBox.MyImageList.ImageSize = New Size(1, 1)
        MyListBox.SetListFont(New Font(MyListBox.Font.Name, FontSize, FontStyle.Regular))

        ' Resetting the date to today raises ValueChanged when the value changes, and that already
        ' refreshes the list. The explicit RefreshListView call below still runs in every case.
        If PFDMinimize = True Then
            If SelectTodayDate = True Then
                DateTimePicker1.Value = Today
            End If
            PFDMinimize = False
        End If

        RefreshListView()
        Me.ResumeLayout()
    End Sub
    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Up Then

        End If
        If e.KeyCode = Keys.Down Then
        End If
        If e.KeyCode = Keys.Left Then
        End If
        If e.KeyCode = Keys.Right Then
        End If
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub
    ''' <summary>
    ''' Opens Form2 in mode 1 with an empty TrID to enter a new transaction on the current account.
    ''' It refuses while the account header still shows its placeholder text. ChangeForm is set
    ''' first so that the Deactivate caused by hiding this form does not back up.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click, ContextMenuItem1.Click
        ChangeForm = True
        If AccReq.AccName.Text = "Select Account" Then
            MsgBox("You should choose the account first")
        Else
            Form2.AccID.Text = AccID.Text
            Form2.TrID.Text = ""
            Form2.FormType = 1
            Form2.Visible = True
            Me.Visible = False
            Form2.DateTimePicker1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Opens Form2 in mode 2 on the transaction behind the selected row. With no selection
    ''' (SelectedIndex -1), it does nothing.
    ''' </summary>
    Private Sub MyEditItem()
        Dim SelInd As Integer
        Dim MyTrID As Integer
        SelInd = MyListBox.SelectedIndex
        If SelInd >= 0 Then
            ChangeForm = True
            Form2.AccID.Text = Trim(AccID.Text)
            MyTrID = ShowTrArr(SelInd)
            Form2.TrID.Text = Trim(MyTrID)
            Form2.FormType = 2
            Form2.Visible = True
            Me.Visible = False
            Form2.DateTimePicker1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the list from ArcMove: it keeps rows whose account matches AccID and whose month
    ''' and year match DateTimePicker1, sorts them, and writes income, expense and balance totals.
    ''' ShowTrArr is refilled in the same order as the list rows.
    ''' </summary>
    Public Sub RefreshListView(Optional ByVal SelTrID As Integer = 0)
        Dim sumPlus As Integer
        Dim sumMinus As Integer
        Dim i As Integer
        Dim j As Integer
        Dim TrCount As Integer
        Dim ind As Integer
        Dim CurAccID As Integer
        Dim DateType As String
        Dim TmpStr As String
        Dim TmpInt As Integer

        Dim oRow As DataSet1.ArcMoveRow
        Dim Include As Boolean
        ' ShowTrArr starts with 101 slots; the filter loop below grows it as needed.
        ReDim ShowTrArr(100)

        TrCount = Me.DataSet11.ArcMove.Count

        Try
            ' If AccID.Text is not a number, CurAccID becomes -1.
            CurAccID = AccID.Text
        Catch ex As Exception
            CurAccID = -1
        End Try

        Try
            DateType = Form10.ComboBox1.Items.Item(Me.SetDateType)
        Catch ex As Exception
            DateType = Form10.ComboBox1.Items.Item(0)
        End Try


        sumPlus = 0
        sumMinus = 0
        For i = 0 To TrCount - 1
            oRow = Me.DataSet11.ArcMove.Item(i)
            Include = True
            If Include = True Then
                If (oRow.i_Account <> CurAccID) Then
                    Include = False
                End If
            End If
            If Include = True Then
                If (Month(oRow.d_Date) <> Month(DateTimePicker1.Value)) Or (Year(oRow.d_Date) <> Year(DateTimePicker1.Value)) Then
                    Include = False
                End If
            End If
            ' Positive sums add to sumPlus. Zero and negative sums add to sumMinus, which
            ' therefore never rises above 0.
            If Include = True Then
                If oRow.i_Sum > 0 Then
                    sumPlus = sumPlus + oRow.i_Sum
                Else
                    sumMinus = sumMinus + oRow.i_Sum
                End If
                ShowTrArr(ind) = oRow.ID
                ind = ind + 1
                ' The array grows each time ind reaches a multiple of 99. At ind 99 the upper
                ' bound becomes 199, and at ind 198 it becomes 298, so it always stays ahead of
                ' the next write.
                If ind Mod 99 = 0 Then
                    ReDim Preserve ShowTrArr(ind + 100)
                End If
            End If
        Next
        ' After this step, ind is the last filled index. It is -1 when nothing matched, so the
        ' sort and fill loops below are skipped.
        ind = ind - 1
        ' Exchange sort, ascending by d_Date with ties broken by ID. Each comparison calls
        ' FindByID up to four times, so the work grows with the square of the month's transaction
        ' count.
        For i = 0 To ind
            For j = i + 1 To ind
                If Me.DataSet11.ArcMove.FindByID(ShowTrArr(i)).d_Date > Me.DataSet11.ArcMove.FindByID(ShowTrArr(j)).d_Date Or _
                (Me.DataSet11.ArcMove.FindByID(ShowTrArr(i)).d_Date = Me.DataSet11.ArcMove.FindByID(ShowTrArr(j)).d_Date And ShowTrArr(i) > ShowTrArr(j)) Then
                    TmpInt = ShowTrArr(i)
                    ShowTrArr(i) = ShowTrArr(j)
                    ShowTrArr(j) = TmpInt
                End If
            Next
        Next

        Me.SuspendLayout()
        If SetTwoLine = 1 Then
            Me.MyListBox.ListType = 4
        Else
            Me.MyListBox.ListType = 5
        End If
        ' Items and ColorArr are cleared together. For each transaction, the two-line layout adds
        ' six items (date, payee, sum, weekday, category, balance) and three colors in the order
        ' background, sum, balance. The one-line layout adds four items and the same colors in the
        ' order sum, balance, background.
        Me.MyListBox.Items.Clear()
        Me.MyListBox.ColorArr.Clear()
        For i = 0 To ind
            If SetTwoLine = 1 Then
                oRow = Me.DataSet11.ArcMove.FindByID(ShowTrArr(i))
                MyListBox.Items.Add(Format(oRow.d_Date, DateType))
                TmpStr = ""
                Try
                    ' A payee of -1 means none. An unknown payee ID also leaves the text empty,
                    ' because the exception is swallowed.
                    If oRow.i_Payee <> -1 Then
                        TmpStr = Me.DataSet11.Payee.FindByID(oRow.i_Payee).s_Name
                    End If
                Catch ex As Exception
                End Try

                MyListBox.Items.Add(TmpStr)
                ' Amounts are stored in hundredths. For example, i_Sum −1250 becomes −12.5, is
                ' formatted as currency, and then loses its symbol.
                MyListBox.Items.Add(Replace(((oRow.i_Sum) / 100).ToString("C"), CurrencySymb, ""))
                MyListBox.Items.Add(Format(oRow.d_Date, "ddd"))
                TmpStr = GetCategoryName(oRow.i_Category)

                MyListBox.Items.Add(TmpStr)
                MyListBox.Items.Add(Replace(((oRow.i_OutSaldo) / 100).ToString("C"), CurrencySymb, ""))

                ' Row backgrounds alternate by transaction, not by list item, so both lines of one
                ' entry share a color.
                If i Mod 2 = 0 Then
                    MyListBox.ColorArr.Add(Color.FromArgb(220, 255, 255))
                Else
                    MyListBox.ColorArr.Add(Color.FromArgb(255, 255, 255))
                End If
                ' Negative sums are blue and all others green; a negative running balance
                ' (i_OutSaldo) is dark red.
                If oRow.i_Sum < 0 Then
                    MyListBox.ColorArr.Add(Color.Blue)
                Else
                    MyListBox.ColorArr.Add(Color.Green)
                End If
                If oRow.i_OutSaldo < 0 Then
                    MyListBox.ColorArr.Add(Color.DarkRed)
                Else
                    MyListBox.ColorArr.Add(Color.Black)
                End If

            Else
                oRow = Me.DataSet11.ArcMove.FindByID(ShowTrArr(i))
                MyListBox.Items.Add(Format(oRow.d_Date, DateType))
                TmpStr = GetCategoryName(oRow.i_Category)
                MyListBox.Items.Add(TmpStr)
                MyListBox.Items.Add(Replace(((oRow.i_Sum) / 100).ToString("C"), CurrencySymb, ""))
                MyListBox.Items.Add(Replace(((oRow.i_OutSaldo) / 100).ToString("C"), CurrencySymb, ""))
                If oRow.i_Sum < 0 Then
                    MyListBox.ColorArr.Add(Color.Blue)
                Else
                    MyListBox.ColorArr.Add(Color.Green)
                End If
                If oRow.i_OutSaldo < 0 Then
                    MyListBox.ColorArr.Add(Color.DarkRed)
                Else
                    MyListBox.ColorArr.Add(Color.Black)
                End If

                If i Mod 2 = 0 Then
                    MyListBox.ColorArr.Add(Color.FromArgb(220, 255, 255))
                Else
                    MyListBox.ColorArr.Add(Color.FromArgb(255, 255, 255))
                End If

            End If

        Next
        Me.SumIncome.Text = Replace(((sumPlus) / 100).ToString("C"), CurrencySymb, "")
        ' Expenses are summed as negatives, so Math.Abs shows them as a positive total.
        Me.SumExpense.Text = Replace(((Math.Abs(sumMinus)) / 100).ToString("C"), CurrencySymb, "")

        Try
            ' The balance shown is the account's own i_Saldo, not a month total. A missing account
            ' shows "0.00".
            Me.SumBalance.Text = Replace(((Me.DataSet11.Account.FindByID(CurAccID).i_Saldo) / 100).ToString("C"), CurrencySymb, "")
        Catch ex As Exception
            Me.SumBalance.Text = "0.00"
        End Try


        Me.ResumeLayout()

        MyListBox.Refresh()
    End Sub

    ''' <summary>
    ''' Every value change, including ones made from code, rebuilds the list.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        RefreshListView()
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click, ContextMenuItem2.Click
        MyEditItem()
    End Sub

    ''' <summary>
    ''' Deletes the selected transaction after confirmation. If its category has i_Type 2, the
    ''' transaction whose ID GetAddParam reads from s_Req under "TRN" is deleted first. Errors in
    ''' that linked step are swallowed, so the main deletion still runs.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click, ContextMenuItem4.Click
        Dim ind As Integer
        Dim RowsInt As DataSet1.ArcMoveRow
        Dim i As Integer
        Dim TmpInt As Integer
        Dim TrID As Integer
        If MyListBox.SelectedIndex >= 0 Then
            ChangeForm = True
            ind = MyListBox.SelectedIndex
            TrID = Me.ShowTrArr(ind)
            If MsgBox("Delete transaction ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Delete transaction") = vbYes Then
                RowsInt = Me.DataSet11.ArcMove.FindByID(TrID)
                i = RowsInt.i_Category
                If i >= 0 Then
                    Try
                        If Me.DataSet11.Category.FindByID(i).i_Type = 2 Then
                            TmpInt = Form2.GetAddParam(RowsInt.s_Req, "TRN")
                            If TmpInt >= 0 Then
                                Form2.UpdateDeleteTransaction(TmpInt, 0, 0)
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
                Form2.UpdateDeleteTransaction(TrID, 0, 0)
                RefreshListView()
            End If
            ' Cleared here because this handler stays on the form and raises no Deactivate that
            ' would consume the flag.
            ChangeForm = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected transaction. Form2 is made visible while FormType is still 2 and TrID
    ''' holds the selected ID. Only after that is it switched to mode 1 with an empty TrID,
    ''' retitled, and given this form's date, so the copy is saved as a new transaction.
    ''' </summary>
    Private Sub MenuItem4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click, ContextMenuItem3.Click
        Dim SelInd As Integer
        Dim MyTrID As Integer
        SelInd = MyListBox.SelectedIndex
        If SelInd >= 0 Then
            ChangeForm = True
            Form2.AccID.Text = Trim(AccID.Text)
            MyTrID = ShowTrArr(SelInd)
            Form2.TrID.Text = Trim(MyTrID)
            Form2.FormType = 2
            Form2.Visible = True

            Form2.FormType = 1
            Form2.TrID.Text = ""
            Form2.Text = "Copy transaction"
            Form2.DateTimePicker1.Value = DateTimePicker1.Value

            Me.Visible = False
            Form2.DateTimePicker1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns "" for -1 or an unknown ID. With FullCategoriesName set, it adds one parent level:
    ''' "Gasoline" under "Automobile" becomes "Automobile:Gasoline". If the parent lookup fails,
    ''' only the child name is returned.
    ''' </summary>
    Public Function GetCategoryName(ByVal CatID As Integer) As String
        Dim CurrentRow As DataSet1.CategoryRow
        Dim i As Integer
        Dim HiCatName As String
        Dim ValueString As String = ""
        Try
            If CatID <> -1 Then
                CurrentRow = Me.DataSet11.Category.FindByID(CatID)
                ValueString = CurrentRow.s_Name
                If Me.FullCategoriesName = True Then
                    i = CurrentRow.i_HiCat
                    If i <> -1 Then
                        Try
                            HiCatName = Me.DataSet11.Category.FindByID(i).s_Name
                            ValueString = HiCatName + ":" + ValueString
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

        Return ValueString
    End Function

    Private Sub MyListBox_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyListBox.DoubleClick
        MyEditItem()
    End Sub

    ''' <summary>
    ''' Seeds a default category tree, but only into an empty Category table, so categories loaded
    ''' from the file are never altered.
    ''' </summary>
    Private Sub FormCategories()
        Dim TempCatID As Integer
        If Me.DataSet11.Category.Count = 0 Then
            ' Each parent's generated ID is kept in TempCatID and passed as the third argument of
            ' its children; -1 marks a top-level row. The second argument is 0 for the expense
            ' block, 1 after the INCOME marker, and 2 for the single Transfer row, which is the
            ' type the delete handler treats as linked.
            TempCatID = Me.DataSet11.Category.AddCategoryRow("Automobile", 0, -1, 0).ID
            Me.DataSet11.Category.AddCategoryRow("Car Payment", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Gasoline", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Maintenance", 0, TempCatID, 0)

            TempCatID = Me.DataSet11.Category.AddCategoryRow("Bank Charges", 0, -1, 0).ID
            Me.DataSet11.Category.AddCategoryRow("Interest Pid", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Service Charge", 0, TempCatID, 0)

            TempCatID = Me.DataSet11.Category.AddCategoryRow("Bills", 0, -1, 0).ID
            Me.DataSet11.Category.AddCategoryRow("Cable-Satellite Television", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Cellular", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Electricity", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Garbage & Recycle", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Health Club", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Homeowner's Dues", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Membership Fees", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Mortgage Payment", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Natural Gas-Oil", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Newspaper", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Online-Internet Service", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Other Loan Payment", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Rent", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Student Loan Payment", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Telephone", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Water & Sewer", 0, TempCatID, 0)

            TempCatID = Me.DataSet11.Category.AddCategoryRow("Cash Withdrawal", 0, -1, 0).ID
            TempCatID = Me.DataSet11.Category.AddCategoryRow("Charitable Donations", 0, -1, 0).ID
            TempCatID = Me.DataSet11.Category.AddCategoryRow("Childcare", 0, -1, 0).ID
            TempCatID = Me.DataSet11.Category.AddCategoryRow("Clothing", 0, -1, 0).ID
            TempCatID = Me.DataSet11.Category.AddCategoryRow("Education", 0, -1, 0).ID
            Me.DataSet11.Category.AddCategoryRow("Books", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Fees", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Tuition", 0, TempCatID, 0)

            TempCatID = Me.DataSet11.Category.AddCategoryRow("Food", 0, -1, 0).ID
            Me.DataSet11.Category.AddCategoryRow("Dining Out", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Groceries", 0, TempCatID, 0)

            TempCatID = Me.DataSet11.Category.AddCategoryRow("Gifts", 0, -1, 0).ID
            TempCatID = Me.DataSet11.Category.AddCategoryRow("Healthcare", 0, -1, 0).ID
            Me.DataSet11.Category.AddCategoryRow("Dental", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Eyecare", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Hospital", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Physician", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Prescriptions", 0, TempCatID, 0)

            TempCatID = Me.DataSet11.Category.AddCategoryRow("Household", 0, -1, 0).ID
            Me.DataSet11.Category.AddCategoryRow("Furnishings", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("House Cleaning", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Yard Service", 0, TempCatID, 0)

            TempCatID = Me.DataSet11.Category.AddCategoryRow("Insurance", 0, -1, 0).ID
            Me.DataSet11.Category.AddCategoryRow("Automobile", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Health", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Homeowner's-Renter's", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Life", 0, TempCatID, 0)

            TempCatID = Me.DataSet11.Category.AddCategoryRow("Job Expense", 0, -1, 0).ID
            Me.DataSet11.Category.AddCategoryRow("Non-Reimbursed", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Reimbursed", 0, TempCatID, 0)

            TempCatID = Me.DataSet11.Category.AddCategoryRow("Leisure", 0, -1, 0).ID
            Me.DataSet11.Category.AddCategoryRow("Books & Magazines", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Cultural Events", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Entertaining", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Movies & Video Rentals", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Sporting Events", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Sporting Goods", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Tapes & CDs", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Toys & Games", 0, TempCatID, 0)

            TempCatID = Me.DataSet11.Category.AddCategoryRow("Loan", 0, -1, 0).ID
            Me.DataSet11.Category.AddCategoryRow("Loan Interest", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Mortgage Interest", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Student Loan Interest", 0, TempCatID, 0)

            TempCatID = Me.DataSet11.Category.AddCategoryRow("Miscellaneous", 0, -1, 0).ID
            TempCatID = Me.DataSet11.Category.AddCategoryRow("Pesonal Care", 0, -1, 0).ID
            TempCatID = Me.DataSet11.Category.AddCategoryRow("Pet Care", 0, -1, 0).ID
            Me.DataSet11.Category.AddCategoryRow("Food", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Supplies", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Veterinarian", 0, TempCatID, 0)

            TempCatID = Me.DataSet11.Category.AddCategoryRow("Taxes", 0, -1, 0).ID
            Me.DataSet11.Category.AddCategoryRow("Federal Income Tax", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Federal Income Tax-Previous Year", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Local Income Tax", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Medicare Tax", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Other Taxes", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Real Estate Taxes", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Social Security Tax", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("State Income Tax", 0, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("State Provincial", 0, TempCatID, 0)

            TempCatID = Me.DataSet11.Category.AddCategoryRow("Vacation", 0, -1, 0).ID
            TempCatID = Me.DataSet11.Category.AddCategoryRow("Lodging", 0, -1, 0).ID
            TempCatID = Me.DataSet11.Category.AddCategoryRow("Travel", 0, -1, 0).ID

            ' INCOME
            TempCatID = Me.DataSet11.Category.AddCategoryRow("Interest Earned", 1, -1, 0).ID
            TempCatID = Me.DataSet11.Category.AddCategoryRow("Invesment Income", 1, -1, 0).ID
            Me.DataSet11.Category.AddCategoryRow("Capital Gains", 1, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Dividends", 1, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Interest", 1, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Tax-Exempt Interest", 1, TempCatID, 0)

            TempCatID = Me.DataSet11.Category.AddCategoryRow("Other Income", 1, -1, 0).ID
            Me.DataSet11.Category.AddCategoryRow("Child Support Received", 1, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Employee Stock Option", 1, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Gifts Received", 1, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Loan Principal Received", 1, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Lotteries", 1, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("State & Local Tax Refund", 1, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Unemployment Compensation", 1, TempCatID, 0)

            TempCatID = Me.DataSet11.Category.AddCategoryRow("Retirement Income", 1, -1, 0).ID
            Me.DataSet11.Category.AddCategoryRow("IRA Destributions", 1, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Pensions & Annuities", 1, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Social Security Benefits", 1, TempCatID, 0)

            TempCatID = Me.DataSet11.Category.AddCategoryRow("Wages & Salary", 1, -1, 0).ID
            Me.DataSet11.Category.AddCategoryRow("Bonus", 1, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Commission", 1, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Employer Matching", 1, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Gross Pay", 1, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Net Pay", 1, TempCatID, 0)
            Me.DataSet11.Category.AddCategoryRow("Overtime", 1, TempCatID, 0)
            TempCatID = Me.DataSet11.Category.AddCategoryRow("Transfer", 2, -1, 0).ID
        End If

    End Sub
    ''' <summary>
    ''' Builds a string from CodeArr one character per entry. Each entry is bitwise-negated (Not n
    ''' equals −n − 1 for an Integer), its square root is rounded to an Integer on assignment, and
    ''' Chr of that number is appended.
    ''' </summary>
    Public Function GetInfoStr() As String
        Dim i As Integer
        Dim CodeArr() As Integer = {-5330, -12101, -10405, -12322}
        Dim TempStr As String
        Dim FinalStr As String
        FinalStr = ""
        For TempTN As Integer = 0 To CodeArr.Length - 1
            i = CodeArr(TempTN)
            i = Math.Sqrt(Not (i))
            TempStr = Chr(i)
            FinalStr = FinalStr + TempStr
        Next
        Return FinalStr
    End Function

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Panel2.Paint
        ' The border is inset by one pixel so the right and bottom edges stay inside the panel.
        e.Graphics.DrawRectangle(Pens.Black, 0, 0, Me.Panel2.Width - 1, Me.Panel2.Height - 1)
    End Sub
    ''' <summary>
    ''' Clicking OK or the text, clicking the panel, or moving focus away all hide and disable the
    ''' start panel.
    ''' </summary>
    Private Sub CloseStartPanel(ByVal sender As Object, ByVal e As EventArgs) Handles UnregisteredText.Click, ButtonOk.Click, Panel2.LostFocus, Panel2.Click
        Panel2.Visible = False
        Panel2.Enabled = False
    End Sub

    Private Sub Button1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles ButtonOk.KeyPress
        Panel2.Visible = False
        Panel2.Enabled = False
    End Sub
    Private Sub AddCurrencies()
        ' Each currency row gets the same trailing values, 1 and 0.
        Me.DataSet11.Currency.AddCurrencyRow("USD", "$", "Dollar", 1, 0)
        Me.DataSet11.Currency.AddCurrencyRow("EUR", "€", "Euro", 1, 0)
        Me.DataSet11.Currency.AddCurrencyRow("JPY", "¥", "Yen", 1, 0)
        Me.DataSet11.Currency.AddCurrencyRow("GBP", "£", "Pound", 1, 0)
    End Sub

    ''' <summary>
    ''' Any deactivation not caused by switching to Form2 triggers a backup through Form10. A switch
    ''' consumes the flag instead.
    ''' </summary>
    Private Sub Form1_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        If Me.ChangeForm = False Then
            Form10.MakeBackup(True)
        Else
            ChangeForm = False
        End If
    End Sub

    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        CloseApplication()
    End Sub

    ''' <summary>
    ''' The mouse position is converted to list coordinates, and its Y value goes to MyMouseDown
    ''' before any menu item runs. The menu items act on SelectedIndex.
    ''' </summary>
    Private Sub MyContextMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyContextMenu.Popup
        Dim p As Drawing.Point
        p = MyListBox.PointToClient(MousePosition)
        MyListBox.MyMouseDown(p.Y)
    End Sub
#Region "Data Save/Load"
    ''' <summary>
    ''' Overwrites the data file with DataSet11's XML, encrypted with Rijndael using DataKey and
    ''' DataIV. The key and block sizes come from MyKeySize and MyBlockSize and must match the array
    ''' lengths, or CreateEncryptor throws and an error message is shown.
    ''' </summary>
    Public Sub SaveAllData()
        Dim fs As FileStream
        Dim s As CryptoStream
        Dim DataFile As String
        DataFile = GetDataFile()
        Dim RijndaelAlg As Rijndael = Rijndael.Create

        Try
            fs = File.Open(DataFile, FileMode.Create, FileAccess.Write)
            Try
                RijndaelAlg.KeySize = Me.MyKeySize * 8
                RijndaelAlg.BlockSize = Me.MyBlockSize * 8

                s = New CryptoStream(fs, RijndaelAlg.CreateEncryptor(Me.DataKey, Me.DataIV), CryptoStreamMode.Write)


                Me.DataSet11.WriteXml(s)

            Catch ex As Exception
                MsgBox("Error with file save. " + ex.Message)
            Finally
                ' Closing the CryptoStream writes the final padded block, so it must close before
                ' the file stream is closed.
                If s IsNot Nothing Then
                    s.Close()
                End If
            End Try
        Catch ex As Exception
            MsgBox("Error with file create. " + DataFile + " " + ex.Message)
        Finally
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' If GetDataFolder returns "", the result is just a backslash plus the file name, a path
    ''' rooted at the drive root.
    ''' </summary>
    Public Function GetDataFile() As String
        Dim DataFile As String
        Try
            DataFile = GetDataFolder()
            DataFile = DataFile + "\PocketFinanceDiary.dat"
        Catch ex As Exception
            DataFile = "PocketFinanceDiary.dat"
        End Try
        Return DataFile
    End Function
    ''' <summary>
    ''' The backup runs first, then the temporary file is released, then the application exits.
    ''' </summary>
    Public Sub CloseApplication()
        Form10.MakeBackup(True)
        Me.TempWriteFile.Close()
        Application.Exit()
    End Sub
    ''' <summary>
    ''' Tries the Personal, ApplicationData and Programs folders in turn and uses the first
    ''' non-empty one, adding a subfolder to it. If none is found, a relative subfolder name is
    ''' used. If the folder cannot be created, "" is returned.
    ''' </summary>
    Public Function GetDataFolder() As String
        Dim DataFolder As String = ""
        Try
            DataFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        Catch ex As Exception
            DataFolder = ""
        End Try
        If DataFolder = "" Then
            Try
                DataFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            Catch ex As Exception
                DataFolder = ""
            End Try
        End If
        If DataFolder = "" Then
            Try
                DataFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.Programs)
            Catch ex As Exception
                DataFolder = ""
            End Try
        End If
        If DataFolder = "" Then
            DataFolder = "PocketFinanceDiary"
        Else
            DataFolder = DataFolder + "\PocketFinanceDiary"
        End If

        If Not Directory.Exists(DataFolder) Then
            Try
                Directory.CreateDirectory(DataFolder)
            Catch ex As Exception
                DataFolder = ""
            End Try
        End If

        Return DataFolder
    End Function
    ''' <summary>
    ''' Returns False when the cipher setup, the decryption or the XML read fails. A missing file
    ''' still returns True and leaves DataSet11 untouched. A non-empty FileName reads that file
    ''' instead of the data file.
    ''' </summary>
    Public Function LoadData(Optional ByVal FileName As String = "") As Boolean
        Dim Ret As Boolean = True
        Dim RT As Rijndael
        Dim fs As FileStream
        Dim s As CryptoStream
        Dim DataFile As String
        Dim Res() As KeySizes
        Dim GoodKeySize As Boolean
        Dim KeySize As Integer
        Dim i As Integer

        Try
            RT = Rijndael.Create
            ' Worked example: KeySize starts at 512 and is halved to 256. Rijndael's legal key and
            ' block sizes span 128 to 256, so 256 is accepted on the first pass and each size
            ' becomes 256 / 8 = 32 bytes. Only MinSize and MaxSize are compared, not the skip
            ' step. If nothing fits, halving continues down to 1 and 256 is used.
            If Me.MyKeySize = 0 Then
                Res = RT.LegalKeySizes
                KeySize = 512
                GoodKeySize = False
                While KeySize > 1 And Not GoodKeySize
                    KeySize = KeySize / 2
                    For i = 0 To Res.Length - 1
                        If Res(i).MinSize <= KeySize And Res(i).MaxSize >= KeySize Then
                            GoodKeySize = True
                        End If
                    Next
                End While
                If Not GoodKeySize Then
                    KeySize = 256
                End If
                Me.MyKeySize = KeySize / 8
            End If
            If Me.MyBlockSize = 0 Then
                Res = RT.LegalBlockSizes
                KeySize = 512
                GoodKeySize = False
                While KeySize > 1 And Not GoodKeySize
                    KeySize = KeySize / 2
                    For i = 0 To Res.Length - 1
                        If Res(i).MinSize <= KeySize And Res(i).MaxSize >= KeySize Then
                            GoodKeySize = True
                        End If
                    Next
                End While
                If Not GoodKeySize Then
                    KeySize = 256
                End If
                Me.MyBlockSize = KeySize / 8
            End If

            ' ReDim takes an upper bound, so subtracting 1 gives arrays of exactly MyKeySize and
            ' MyBlockSize bytes.
            ReDim Me.DataKey(Me.MyKeySize - 1)
            ReDim Me.DataIV(Me.MyBlockSize - 1)

            ' If a size read from the registry is not legal, this step throws and Ret becomes
            ' False, but the file read below is still attempted.
            RT.KeySize = Me.MyKeySize * 8
            RT.BlockSize = Me.MyBlockSize * 8
        Catch ex As Exception
            Ret = False
        End Try

        Try
            If FileName = "" Then
                DataFile = GetDataFile()
            Else
                DataFile = FileName
            End If

            If File.Exists(DataFile) = True Then
                Try
                    fs = File.Open(DataFile, FileMode.OpenOrCreate)
                    Try
                        s = New CryptoStream(fs, RT.CreateDecryptor(Me.DataKey, Me.DataIV), CryptoStreamMode.Read)
                        ' ReadXml reads into the existing DataSet11. Any decryption or parse error
                        ' sets Ret to False, and New reacts to that result.
                        Me.DataSet11.ReadXml(s)
                    Catch ex As Exception
                        Ret = False
                    Finally
                        s.Close()
                    End Try
                Catch ex As Exception
                    Ret = False
                Finally
                    fs.Close()
                End Try
            End If
        Catch ex As Exception
            Ret = False
        End Try
        Return Ret
    End Function
#End Region
End Class
