Public Class Form2

    ''' <summary>
    ''' 1 adds a transaction, 2 modifies the one in TrID.
    ''' </summary>
    Public FormType As Integer
    ' Category IDs in ComboBox1's order (the first, -1, is the empty line) and account IDs in ComboBox3's.
    Private CatArr As New ArrayList
    Private AccArr As New ArrayList
    ' The loaded transfer brings money in from the other account (its i_Sum was positive).
    Private Incoming As Boolean

    ''' <summary>
    ''' The Integer value of Name in s_Req's "NAME=value;" pairs, -1 when absent.
    ''' </summary>
    Public Function GetAddParam(ByVal s_Req As String, ByVal Name As String) As Integer
        For Each Pair As String In Split(s_Req, ";")
            If Pair.StartsWith(Name + "=") Then
                Return CInt(Val(Mid(Pair, Len(Name) + 2)))
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Mode 0 deletes the move TrID (Sum is not used) and recounts its account.
    ''' </summary>
    Public Sub UpdateDeleteTransaction(ByVal TrID As Integer, ByVal Sum As Integer, ByVal Mode As Integer)
        Dim Row As DataSet1.ArcMoveRow = Form1.DataSet11.ArcMove.FindByID(TrID)
        Dim AccountID As Integer = Row.i_Account
        If Mode = 0 Then
            Row.Delete()
        End If
        RecalcAccount(AccountID)
    End Sub

    ''' <summary>
    ''' Sets each move's i_OutSaldo to the account's balance after it (date, then ID order, from 0)
    ''' and the account's i_Saldo to the last one.
    ''' </summary>
    Private Sub RecalcAccount(ByVal AccountID As Integer)
        Dim Saldo As Integer = 0
        Dim AccRow As DataSet1.AccountRow = Form1.DataSet11.Account.FindByID(AccountID)
        For Each Row As DataSet1.ArcMoveRow In Form1.DataSet11.ArcMove.Select("i_Account = " & AccountID, "d_Date, ID")
            Saldo += Row.i_Sum
            Row.i_OutSaldo = Saldo
        Next
        If AccRow IsNot Nothing Then
            AccRow.i_Saldo = Saldo
        End If
    End Sub

    ''' <summary>
    ''' IDs of the categories in use under HiCat, ordered as Form3 orders them: top ones (HiCat -1)
    ''' by type and then name, subcategories by name.
    ''' </summary>
    Private Function CategoryIDs(ByVal HiCat As Integer) As ArrayList
        Dim Res As New ArrayList
        Dim a, b As DataSet1.CategoryRow
        For i As Integer = 0 To Form1.DataSet11.Category.Count - 1
            a = Form1.DataSet11.Category(i)
            If a.i_HiCat = HiCat And a.i_State = 0 Then
                Res.Add(a.ID)
            End If
        Next
        For i As Integer = 0 To Res.Count - 1
            For j As Integer = i + 1 To Res.Count - 1
                a = Form1.DataSet11.Category.FindByID(Res(i))
                b = Form1.DataSet11.Category.FindByID(Res(j))
                If (HiCat = -1 And a.i_Type > b.i_Type) _
                    Or ((HiCat <> -1 Or a.i_Type = b.i_Type) And a.s_Name > b.s_Name) Then
                    Res(i) = b.ID
                    Res(j) = a.ID
                End If
            Next
        Next
        Return Res
    End Function

    ''' <summary>
    ''' Type of the chosen category: 0 expense, 1 income, 2 transfer, -1 none.
    ''' </summary>
    Private Function CategoryType() As Integer
        If ComboBox1.SelectedIndex <= 0 Then
            Return -1
        End If
        Return Form1.DataSet11.Category.FindByID(CatArr(ComboBox1.SelectedIndex)).i_Type
    End Function

    ' Filled when the form is shown: Form1's Copy changes FormType, TrID and the date right after.
    Private Sub Form2_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Dim Row, Pair As DataSet1.ArcMoveRow
        Dim PayeeRow As DataSet1.PayeeRow
        Dim i As Integer
        If Not Me.Visible Then
            Exit Sub
        End If
        Me.SuspendLayout()

        CatArr.Clear()
        CatArr.Add(-1)
        For Each TopID As Integer In CategoryIDs(-1)
            CatArr.Add(TopID)
            CatArr.AddRange(CategoryIDs(TopID))
        Next
        ComboBox1.Items.Clear()
        For Each CatID As Integer In CatArr
            ComboBox1.Items.Add(Form1.GetCategoryName(CatID))
        Next

        ComboBox2.Items.Clear()
        For i = 0 To Form1.DataSet11.Payee.Count - 1
            ComboBox2.Items.Add(Form1.DataSet11.Payee(i).s_Name)
        Next

        AccArr.Clear()
        ComboBox3.Items.Clear()
        For i = 0 To Form1.DataSet11.Account.Count - 1
            If Form1.DataSet11.Account(i).ID <> CInt(AccID.Text) Then
                AccArr.Add(Form1.DataSet11.Account(i).ID)
                ComboBox3.Items.Add(Form1.DataSet11.Account(i).s_Name)
            End If
        Next

        Incoming = False
        If FormType = 1 Then
            Me.Text = "New transaction"
            DateTimePicker1.Value = Form1.DateTimePicker1.Value
            MySumControl.TextBox1.Text = ""
            ComboBox1.SelectedIndex = 0
            ComboBox2.Text = ""
        Else
            Me.Text = "Edit transaction"
            Row = Form1.DataSet11.ArcMove.FindByID(TrID.Text)
            DateTimePicker1.Value = Row.d_Date
            ' Categorised amounts are shown positive, the sign coming from the category.
            MySumControl.SetSum(Row.i_Sum, Row.i_Category <> -1 And Row.i_Sum < 0)
            ComboBox1.SelectedIndex = CatArr.IndexOf(Row.i_Category)
            PayeeRow = Form1.DataSet11.Payee.FindByID(Row.i_Payee)
            If PayeeRow Is Nothing Then
                ComboBox2.Text = ""
            Else
                ComboBox2.Text = PayeeRow.s_Name
            End If
            Pair = Form1.DataSet11.ArcMove.FindByID(GetAddParam(Row.s_Req, "TRN"))
            If Pair IsNot Nothing Then
                ComboBox3.SelectedIndex = AccArr.IndexOf(Pair.i_Account)
                Incoming = Row.i_Sum > 0
            End If
        End If
        If Incoming Then
            Label5.Text = "From account"
        Else
            Label5.Text = "To account"
        End If
        ShowTransfer()
        Me.ResumeLayout()
    End Sub

    ' The account field is shown for a transfer category only.
    Private Sub ShowTransfer()
        Label5.Visible = CategoryType() = 2
        ComboBox3.Visible = Label5.Visible
        If Label5.Visible Then
            ButtonOk.Top = ComboBox3.Bottom + 8
        Else
            ButtonOk.Top = ComboBox2.Bottom + 8
        End If
        ButtonCancel.Top = ButtonOk.Top
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ShowTransfer()
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        Dim Sum As Integer = MySumControl.GetSum
        Dim CatID As Integer = -1
        Dim Typ As Integer = CategoryType()
        Dim PayID As Integer = -1
        Dim PayName As String = Trim(ComboBox2.Text)
        Dim d As Date = DateTimePicker1.Value.Date
        Dim Row As DataSet1.ArcMoveRow
        Dim Pair As DataSet1.ArcMoveRow = Nothing
        Dim OldPairAcc As Integer = -1
        Dim i As Integer

        If Sum = 0 Then
            MsgBox("Enter the amount")
            Exit Sub
        End If
        If Typ = 2 And ComboBox3.SelectedIndex < 0 Then
            MsgBox("Choose the account")
            Exit Sub
        End If
        If Typ >= 0 Then
            CatID = CatArr(ComboBox1.SelectedIndex)
            ' Expense and outgoing transfer negative, income and incoming transfer positive.
            Sum = Math.Abs(Sum) * IIf(Typ = 1 Or (Typ = 2 And Incoming), 1, -1)
        End If
        If PayName <> "" Then
            For i = 0 To Form1.DataSet11.Payee.Count - 1
                If Form1.DataSet11.Payee(i).s_Name = PayName Then
                    PayID = Form1.DataSet11.Payee(i).ID
                End If
            Next
            If PayID = -1 Then
                PayID = Form1.DataSet11.Payee.AddPayeeRow(PayName).ID
            End If
        End If

        If FormType = 1 Then
            Row = Form1.DataSet11.ArcMove.AddArcMoveRow(AccID.Text, d, Sum, 0, CatID, PayID, "")
        Else
            Row = Form1.DataSet11.ArcMove.FindByID(TrID.Text)
            Pair = Form1.DataSet11.ArcMove.FindByID(GetAddParam(Row.s_Req, "TRN"))
            Row.d_Date = d
            Row.i_Sum = Sum
            Row.i_Category = CatID
            Row.i_Payee = PayID
        End If

        ' A transfer's pair in the other account holds the opposite sum; each names the other in TRN.
        If Pair IsNot Nothing Then
            OldPairAcc = Pair.i_Account
        End If
        If Typ = 2 Then
            If Pair Is Nothing Then
                Pair = Form1.DataSet11.ArcMove.AddArcMoveRow(AccArr(ComboBox3.SelectedIndex), d, -Sum, 0, CatID, PayID, "TRN=" & Row.ID & ";")
                Row.s_Req = "TRN=" & Pair.ID & ";"
            Else
                Pair.i_Account = AccArr(ComboBox3.SelectedIndex)
                Pair.d_Date = d
                Pair.i_Sum = -Sum
                Pair.i_Category = CatID
                Pair.i_Payee = PayID
            End If
            RecalcAccount(Pair.i_Account)
        ElseIf Pair IsNot Nothing Then
            Row.s_Req = ""
            UpdateDeleteTransaction(Pair.ID, 0, 0)
        End If
        If OldPairAcc <> -1 Then
            RecalcAccount(OldPairAcc)
        End If
        RecalcAccount(Row.i_Account)
        CloseForm()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        CloseForm()
    End Sub

    ' The close box acts as Cancel and keeps the form.
    Private Sub Form2_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = True
        CloseForm()
    End Sub

    ' Back to Form1, whose Activated refreshes its list.
    Private Sub CloseForm()
        Form1.Visible = True
        Me.Visible = False
    End Sub
End Class
