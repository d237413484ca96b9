Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Settings screen: activation copies Form1's settings into the controls, and each control writes
''' its change straight back to Form1.
''' </summary>
Public Class Form10

    Private Sub Form10_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        MyHeader1.SelectItem(4)
        ' Index i of ComboBox2 stands for font size i + 6, so index 0 is size 6.
        ComboBox1.SelectedIndex = Form1.SetDateType
        ComboBox2.SelectedIndex = Form1.FontSize - 6
        ' SetTwoLine is stored as the integer 1 or 0.
        CheckBox1.Checked = (Form1.SetTwoLine = 1)
        CheckBox2.Checked = Form1.FullCategoriesName
        CheckBox3.Checked = Form1.SelectTodayDate
        TextBox1.Text = Form1.BackupPath
    End Sub

    Private Sub Form10_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ' ChangeForm is set before this program switches screens or shows a message box, so the
        ' deactivation that follows only resets it. Any other deactivation writes a silent backup.
        If Form1.ChangeForm = False Then
            MakeBackup(True)
        Else
            Form1.ChangeForm = False
        End If
    End Sub

    Private Sub Form10_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Closing this screen closes Form1, and with it the program.
        Form1.Close()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Form1.SetDateType = ComboBox1.SelectedIndex
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Form1.FontSize = ComboBox2.SelectedIndex + 6
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Form1.SetTwoLine = IIf(CheckBox1.Checked, 1, 0)
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        Form1.FullCategoriesName = CheckBox2.Checked
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        Form1.SelectTodayDate = CheckBox3.Checked
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Form1.BackupPath = TextBox1.Text
    End Sub

    ''' <summary>
    ''' Saves the data, writes back every registry value that Form1.New reads, and copies the data
    ''' file to BackupPath when that is not the data folder.
    ''' </summary>
    Public Sub MakeBackup(ByVal Silent As Boolean)
        Dim Key As String = Form1.RegistryPath
        Dim DataFile As String = Form1.GetDataFile()
        ' Saving comes before the copy, so the copied file holds the current data.
        Form1.SaveAllData()

        ' These writes sit outside the Try, so an exception here reaches the caller even when
        ' Silent is True.
        Registry.SetValue(Key, "01", CInt(Form1.AccID.Text))
        Registry.SetValue(Key, "02", Form1.BackupPath)
        If Form1.SelectTodayDate Then
            ' An empty value stands for today's date.
            Registry.SetValue(Key, "03", "")
        Else
            ' The escaped slashes are literal, so the value is always two-digit day, two-digit
            ' month and four-digit year joined by "/", whatever the culture's date separator.
            Registry.SetValue(Key, "03", Form1.DateTimePicker1.Value.ToString("dd\/MM\/yyyy"))
        End If
        Registry.SetValue(Key, "04", Form1.f5_00)
        Registry.SetValue(Key, "05", Form1.f5_01)
        Registry.SetValue(Key, "06", Form1.SetDateType)
        Registry.SetValue(Key, "07", Form1.SetTwoLine)
        Registry.SetValue(Key, "08", CInt(Form1.FontSize))
        Registry.SetValue(Key, "09", Form1.f3_00)
        Registry.SetValue(Key, "10", Form1.f3_01)
        Registry.SetValue(Key, "11", Form1.f3_02)
        Registry.SetValue(Key, "12", Form1.f3_03)
        Registry.SetValue(Key, "13", Form1.f15_00)
        Registry.SetValue(Key, "14", Form1.f15_01)
        Registry.SetValue(Key, "15", Form1.FullCategoriesName.ToString)
        Registry.SetValue(Key, "16", Form1.MyKeySize)
        Registry.SetValue(Key, "17", Form1.MyBlockSize)

        Try
            ' An exact string comparison; a path that differs only by case or a trailing backslash
            ' still copies.
            If Form1.BackupPath <> Form1.GetDataFolder() Then
                ' Passing True overwrites an earlier backup of the same name.
                File.Copy(DataFile, Form1.BackupPath + "\" + Path.GetFileName(DataFile), True)
            End If
            If Not Silent Then
                ' Set before MsgBox, so the deactivation caused by the message box does not start
                ' another backup.
                Form1.ChangeForm = True
                MsgBox("Backup done")
            End If
        Catch ex As Exception
            ' In silent mode a failure is swallowed without any message.
            If Not Silent Then
                Form1.ChangeForm = True
                MsgBox("Backup failed. " + ex.Message)
            End If
        End Try
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        MakeBackup(False)
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim BackupFile As String = Form1.BackupPath + "\" + Path.GetFileName(Form1.GetDataFile())
        Form1.ChangeForm = True
        If File.Exists(BackupFile) Then
            ' A snapshot of the current data in memory allows a rollback if loading fails.
            Dim Kept As New MemoryStream
            Form1.DataSet11.WriteXml(Kept)
            ' Empties DataSet11 before LoadData is given the backup file.
            Form1.DataSet11.Clear()
            If Form1.LoadData(BackupFile) Then
                MsgBox("Data restored")
            Else
                ' Discards whatever the failed load left behind before the snapshot is read back.
                Form1.DataSet11.Clear()
                ' WriteXml left the stream at its end, so it must be rewound before reading.
                Kept.Position = 0
                Form1.DataSet11.ReadXml(Kept)
                MsgBox("Restore failed. The backup in " + Form1.BackupPath + " cannot be read")
            End If
        Else
            MsgBox("No backup in " + Form1.BackupPath)
        End If
    End Sub

End Class
