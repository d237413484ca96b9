''' <summary>
''' The account form that Form5 opens: a name and a currency from the Currency table.
''' </summary>
Public Class Form6

    Private Sub Form6_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        TextBox1.Text = ""
        ComboBox1.Items.Clear()
        For i As Integer = 0 To Form1.DataSet11.Currency.Count - 1
            ComboBox1.Items.Add(Form1.DataSet11.Currency(i).s_Code)
        Next
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        If Trim(TextBox1.Text) = "" Then
            MsgBox("Enter the account name")
            Exit Sub
        End If
        ' Currency rows are listed in table order, so the combo index is the row index.
        Form1.DataSet11.Account.AddAccountRow(Trim(TextBox1.Text), Form1.DataSet11.Currency(ComboBox1.SelectedIndex).ID, 0)
        Form5.Visible = True
        Me.Visible = False
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Form5.Visible = True
        Me.Visible = False
    End Sub

    Private Sub Form6_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = True
        Form5.Visible = True
        Me.Visible = False
    End Sub

End Class
