' PLACEHOLDER
Public Class ReportSetting
    Inherits UserControl
    Public Date1 As New DateTimePicker
    Public Date2 As New DateTimePicker
    Public ComboBox1 As New ComboBox
End Class
