' Checks that data in the main form's data set outlive closing the program, that choices on the
' settings form change the main list and come back after a restart, and that backup and restore
' move the data file to and from a chosen folder. Each test changes state on the forms or their
' data set, then asserts on the main form, often after a restart. The settings are shown to
' survive a restart, so tests put back what they change to keep it out of the next test.
Imports System.IO

Public Class SettingsTests

    <Fact>
    Public Sub ClosingTheMainWindowSavesTheData()
        Dim Main As DeviceApplication1.Form1 = Start()
        ' The ID is kept because the main form is replaced by the restart and the row must be
        ' found again by key.
        Dim Acc As Integer = Main.DataSet11.Account.AddAccountRow("Closed", 0, 0).ID
        Main.Close()
        Main = Restart()
        Assert.Equal("Closed", Main.DataSet11.Account.FindByID(Acc).s_Name)
    End Sub

    <Fact>
    Public Sub ClosingAMainScreenEndsTheProgramAndSavesTheData()
        Dim Main As DeviceApplication1.Form1 = Start()
        Dim Acc As Integer = Main.DataSet11.Account.AddAccountRow("Closed from Accounts", 0, 0).ID
        ' Closing the screen that Header returns, not the main form, must still dispose Main and
        ' save.
        Header(Main, 1).Close()
        Assert.True(Main.IsDisposed)
        Main = Restart()
        Assert.Equal("Closed from Accounts", Main.DataSet11.Account.FindByID(Acc).s_Name)
    End Sub

    <Fact>
    Public Sub SettingsReachTheListAndSurviveARestart()
        Dim Main As DeviceApplication1.Form1 = Restart(True)
        Dim Acc As Integer = NewAccount("Settings", "USD")
        ChooseAccount(Acc)
        Dim Cat As Integer = Main.DataSet11.Category(1).ID
        ' Dated within the month the picker is set to next, so this one move appears in the list.
        Main.DataSet11.ArcMove.AddArcMoveRow(Acc, New Date(2026, 3, 9), -1250, -1250, Cat, -1, "")
        Main.DateTimePicker1.Value = New Date(2026, 3, 20)

        ' The height before the settings change is the baseline for the font-size check below.
        Dim Height As Integer = Main.MyListBox.GetItemHeight()
        F.Form10.Visible = True
        Activate(F.Form10)
        F.Form10.ComboBox1.SelectedIndex = 3
        F.Form10.ComboBox2.SelectedIndex = 4
        F.Form10.CheckBox1.Checked = False
        F.Form10.CheckBox2.Checked = False
        F.Form10.CheckBox3.Checked = False
        ' The list is checked only after Main is activated again, which the assertions rely on to
        ' apply the new settings.
        Activate(Main)
        ' One move now fills four items, starting with its date in yy-MM-dd form and then the name
        ' of category 1.
        Assert.Equal(4, Main.MyListBox.Items.Count)
        Assert.Equal("26-03-09", Main.MyListBox.Items(0))
        Assert.Equal("Car Payment", Main.MyListBox.Items(1))
        Assert.True(Main.MyListBox.GetItemHeight() > Height)

        Main = Restart()
        ' The choices read back as date type 3, one-line layout, font size 10 and both flags off.
        Assert.Equal(3, Main.SetDateType)
        Assert.Equal(0, Main.SetTwoLine)
        Assert.Equal(10, Main.FontSize)
        Assert.False(Main.FullCategoriesName)
        Assert.False(Main.SelectTodayDate)
        ' With SelectTodayDate off, the picked date comes back instead of today.
        Assert.Equal(New Date(2026, 3, 20), Main.DateTimePicker1.Value.Date)
        Assert.Equal("26-03-09", Main.MyListBox.Items(0))
        F.Form10.CheckBox3.Checked = True
    End Sub

    <Fact>
    Public Sub BackupThenRestoreBringsTheBackedUpDataBack()
        Dim Main As DeviceApplication1.Form1 = Start()
        ' A fresh random folder makes the backup the only file there.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Folder)
        Activate(F.Form10)
        F.Form10.TextBox1.Text = Folder
        ' The returned list collects the text of each message box, each answered with OK.
        Dim Box As List(Of String) = AnswerMsgBox(DialogResult.OK)
        Click(F.Form10.MenuItem1)
        Assert.Equal(New String() {"Backup done"}, Box.ToArray)
        Assert.Single(Directory.GetFiles(Folder))

        Dim Count As Integer = Main.DataSet11.Account.Count
        ' This row exists only after the backup, so a working restore removes it and the count
        ' matches again.
        Main.DataSet11.Account.AddAccountRow("After backup", 0, 0)
        AnswerMsgBox(DialogResult.OK)
        Click(F.Form10.MenuItem2)
        Assert.Equal(Count, Main.DataSet11.Account.Count)
        F.Form10.TextBox1.Text = Main.GetDataFolder()
    End Sub

    <Fact>
    Public Sub AnUnreadableBackupLeavesTheDataAsTheyWere()
        Dim Main As DeviceApplication1.Form1 = Start()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Folder)
        ' A file with the data file's name but unreadable contents.
        File.WriteAllText(Path.Combine(Folder, Path.GetFileName(Main.GetDataFile())), "not a backup")
        Activate(F.Form10)
        F.Form10.TextBox1.Text = Folder
        Dim Acc As Integer = Main.DataSet11.Account.AddAccountRow("Unsaved", 0, 0).ID
        Dim Categories As Integer = Main.DataSet11.Category.Count
        Dim Box As List(Of String) = AnswerMsgBox(DialogResult.OK)
        Click(F.Form10.MenuItem2)
        Assert.Contains("Restore failed", Box(0))
        Assert.Equal("Unsaved", Main.DataSet11.Account.FindByID(Acc).s_Name)
        Assert.Equal(Categories, Main.DataSet11.Category.Count)
        F.Form10.TextBox1.Text = Main.GetDataFolder()
    End Sub

End Class
