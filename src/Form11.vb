''' <summary>
''' The reports screen: each link opens one report, whose Return comes back here.
''' </summary>
Public Class Form11

    Private Sub Form11_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        MyHeader1.SelectItem(3)
    End Sub

    Private Sub Form11_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ' As in Form3: leaving for another screen clears the flag, anything else makes a backup.
        If Form1.ChangeForm = False Then
            Form10.MakeBackup(True)
        Else
            Form1.ChangeForm = False
        End If
    End Sub

    Private Sub Form11_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Form1.Close()
    End Sub

    ''' <summary>
    ''' LinkLabel1 is the monthly bars (Form4), LinkLabel5 the balance (Form13); the others open the
    ''' shares (Form12) with the ReportType held in their Tag.
    ''' </summary>
    Private Sub OpenReport(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click, LinkLabel2.Click, LinkLabel3.Click, LinkLabel4.Click, LinkLabel5.Click
        Form1.ChangeForm = True
        If sender Is LinkLabel1 Then
            Form4.Visible = True
        ElseIf sender Is LinkLabel5 Then
            Form13.Visible = True
        Else
            Form12.ReportType = CInt(CType(sender, Control).Tag)
            Form12.Visible = True
        End If
        Me.Visible = False
    End Sub

End Class
