''' <summary>
''' Shows the name of the chosen account, and "Select Account" when there is none.
''' </summary>
Public Class AccountReq
    Inherits UserControl

    Public AccName As New Label

    Public Sub New()
        AccName.Dock = DockStyle.Fill
        AccName.Font = New Font("Tahoma", 8.0!, FontStyle.Bold)
        Me.Controls.Add(AccName)
    End Sub

    Public Sub SetAccountReq(ByVal AccountID As Integer)
        Dim AccRow As DataSet1.AccountRow = Form1.DataSet11.Account.FindByID(AccountID)
        If AccRow Is Nothing Then
            AccName.Text = "Select Account"
        Else
            AccName.Text = AccRow.s_Name
        End If
    End Sub

End Class
