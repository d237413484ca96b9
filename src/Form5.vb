''' <summary>
''' Lists every Account row of Form1's data set by name and balance, and leads to Form6 to add an
''' account or back to Form1 with the chosen account. On activation it marks Accounts in the header,
''' restores the column widths kept in Form1's f5_ fields and rebuilds the list; on deactivation it
''' stores the widths again. Form1.ChangeForm is set before this form hides for a screen change, and
''' Deactivate clears it instead of calling Form10.MakeBackup(True). Closing this form closes Form1.
''' </summary>
Public Class Form5

    Private Sub RefreshListView()
        Dim AccRow As DataSet1.AccountRow
        ' Layout is held off while the list is emptied and refilled.
        Me.SuspendLayout()
        MyListBox.Items.Clear()
        For i As Integer = 0 To Form1.DataSet11.Account.Count - 1
            AccRow = Form1.DataSet11.Account(i)
            Dim mItem As New System.Windows.Forms.ListViewItem(AccRow.s_Name)
            ' Balances are in hundredths, so 1234 is formatted as 12.34, and Form1's currency
            ' symbol is removed from the text, e.g. "0.00" for a new account.
            mItem.SubItems.Add(Replace((AccRow.i_Saldo / 100).ToString("C"), Form1.CurrencySymb, ""))
            ' The row's Tag carries the account ID that ItemActivate hands to Form1.
            mItem.Tag = AccRow.ID
            MyListBox.Items.Add(mItem)
        Next
        MyListBox.Refresh()
        Me.ResumeLayout()
    End Sub

    Private Sub Form5_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        MyHeader1.SelectItem(1)
        ' A width of 0 means none was saved, so the designer width is kept.
        If Form1.f5_00 > 0 Then MyListBox.Columns(0).Width = Form1.f5_00
        If Form1.f5_01 > 0 Then MyListBox.Columns(1).Width = Form1.f5_01
        RefreshListView()
    End Sub

    Private Sub Form5_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ' Only a positive width is stored, so Activated never applies a zero.
        If MyListBox.Columns(0).Width > 0 Then Form1.f5_00 = MyListBox.Columns(0).Width
        If MyListBox.Columns(1).Width > 0 Then Form1.f5_01 = MyListBox.Columns(1).Width
        If Form1.ChangeForm = False Then
            Form10.MakeBackup(True)
        Else
            Form1.ChangeForm = False
        End If
    End Sub

    Private Sub Form5_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Form1.Close()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Form1.ChangeForm = True
        Form6.Visible = True
        Me.Visible = False
        Form6.TextBox1.Focus()
    End Sub

    Private Sub MyListBox_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyListBox.ItemActivate
        If MyListBox.SelectedIndices.Count > 0 Then
            Form1.ChangeForm = True
            Form1.AccID.Text = Trim(MyListBox.Items(MyListBox.SelectedIndices(0)).Tag)
            Form1.Visible = True
            Me.Visible = False
        End If
    End Sub

End Class
