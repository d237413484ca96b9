''' <summary>
''' Shows the sign of an account's currency, and nothing when there is no such account.
''' </summary>
Public Class CurrencySign
    Inherits Label

    Public Sub SetAccountCurrency(ByVal AccountID As Integer)
        Dim AccRow As DataSet1.AccountRow = Form1.DataSet11.Account.FindByID(AccountID)
        Me.Text = ""
        If AccRow IsNot Nothing Then
            Dim CurRow As DataSet1.CurrencyRow = Form1.DataSet11.Currency.FindByID(AccRow.i_Currency)
            If CurRow IsNot Nothing Then
                Me.Text = CurRow.s_Sign
            End If
        End If
    End Sub

End Class
