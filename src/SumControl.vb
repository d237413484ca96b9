Imports System.Globalization

''' <summary>
''' An amount field: TextBox1 holds the amount with two decimals, and the sums passed in and out
''' are in whole hundredths (1234 is 12.34).
''' </summary>
Public Class SumControl
    Inherits UserControl

    Public WithEvents TextBox1 As New TextBox

    Public Event MyGotFocus(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        TextBox1.Dock = DockStyle.Fill
        TextBox1.TextAlign = HorizontalAlignment.Right
        Me.Controls.Add(TextBox1)
    End Sub

    Public Sub SetSum(ByVal Sum As Integer, ByVal Negative As Boolean)
        If Negative Then
            Sum = -Sum
        End If
        TextBox1.Text = (Sum / 100).ToString("0.00", CultureInfo.InvariantCulture)
    End Sub

    Public Function GetSum() As Integer
        Return CInt(Math.Round(Val(TextBox1.Text) * 100))
    End Function

    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.GotFocus
        RaiseEvent MyGotFocus(Me, e)
    End Sub

End Class
