''' <summary>
''' The period panel of the reports: Date1 to Date2, a choice of period that sets them, and Ok,
''' which raises this control's LostFocus so the report hides the panel and redraws.
''' </summary>
Public Class ReportSetting
    Inherits UserControl

    Public WithEvents ComboBox1 As New ComboBox
    Public Date1 As New DateTimePicker
    Public Date2 As New DateTimePicker
    Public WithEvents Ok As New MyButton

    Public Sub New()
        ' Index 0 keeps the dates as set; 1 to 9 are Form3's periods in its order.
        ComboBox1.Items.AddRange(New Object() {"Selected Dates", "Last Month", "Last Quarter", "Last Year", _
            "Current Month", "Current Quarter", "Current Year", "Next Month", "Next Quarter", "Next Year"})
        ComboBox1.SetBounds(4, 4, 138, 21)
        AddLabel("From", 32)
        AddLabel("To", 58)
        Date1.Format = DateTimePickerFormat.Short
        Date1.SetBounds(40, 30, 102, 21)
        Date2.Format = DateTimePickerFormat.Short
        Date2.SetBounds(40, 56, 102, 21)
        Ok.ButtonText = "Ok"
        Ok.SetBounds(39, 88, 70, 23)
        Me.Controls.AddRange(New Control() {ComboBox1, Date1, Date2, Ok})
    End Sub

    Private Sub AddLabel(ByVal Text As String, ByVal y As Integer)
        Dim Lbl As New Label
        Lbl.Text = Text
        Lbl.SetBounds(4, y, 36, 17)
        Me.Controls.Add(Lbl)
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim i As Integer = ComboBox1.SelectedIndex - 1
        If i < 0 Then Exit Sub
        ' i Mod 3 picks a month, quarter or year (n months); i \ 3 picks last, current or next.
        ' The period starts at the first month of its quarter or year, e.g. Last Quarter on 10 May
        ' gives 1 Jan to 31 Mar.
        Dim n As Integer = New Integer() {1, 3, 12}(i Mod 3)
        Dim Begin As Date = DateSerial(Today.Year, Today.Month + n * (i \ 3 - 1), 1)
        Begin = Begin.AddMonths(-((Begin.Month - 1) Mod n))
        Date1.Value = Begin
        Date2.Value = Begin.AddMonths(n).AddDays(-1)
    End Sub

    Private Sub Ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ok.Click
        OnLostFocus(EventArgs.Empty)
    End Sub

End Class
