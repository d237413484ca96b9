' PLACEHOLDER
Public Class Form2
    Inherits Form
    Public AccID As New TextBox
    Public TrID As New TextBox
    Public FormType As Integer
    Public DateTimePicker1 As New DateTimePicker
    Public Function GetAddParam(ByVal s_Req As String, ByVal Name As String) As Integer
        Return -1
    End Function
    Public Sub UpdateDeleteTransaction(ByVal TrID As Integer, ByVal Sum As Integer, ByVal Mode As Integer)
    End Sub
End Class
