' PLACEHOLDER
Partial Public Class Form12
    Private Sub ShowData(ByVal e As PaintEventArgs)
    End Sub
End Class
