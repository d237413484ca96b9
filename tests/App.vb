Imports System.IO
Imports System.Reflection

''' <summary>
''' Drives the program as its user and the window manager would: the start, activations, clicks on
''' controls and menu items, answers to message boxes, and a restart.
''' </summary>
Friend Module App

    Public Function F() As DeviceApplication1.My.MyProject.MyForms
        Return DeviceApplication1.My.MyProject.Forms
    End Function

    ''' <summary>
    ''' Shows the main window as the program's start does, and activates it.
    ''' </summary>
    Public Function Start() As DeviceApplication1.Form1
        F.Form1.Visible = True
        Activate(F.Form1)
        Return F.Form1
    End Function

    ''' <summary>
    ''' Closes the program as its main window does, then starts it again. Fresh removes the data
    ''' file and the registry values first, so the start is a first one; Data replaces the data file.
    ''' </summary>
    Public Function Restart(Optional ByVal Fresh As Boolean = False, Optional ByVal Data() As Byte = Nothing) As DeviceApplication1.Form1
        Dim DataFile As String = F.Form1.GetDataFile()
        Dim Key As String = F.Form1.RegistryPath
        Dim Main As DeviceApplication1.Form1 = F.Form1
        ' The other screens go first, so that their closing handlers do not act on a closed
        ' Form1 and make a new one.
        For Each p As PropertyInfo In F.GetType.GetProperties
            If p.Name <> "Form1" Then p.SetValue(F, Nothing, Nothing)
        Next
        Main.CloseApplication()
        ' Takes in the quit message of Application.Exit, which would end the next message box.
        For i As Integer = 1 To 10
            Threading.Thread.Sleep(20)
            Application.DoEvents()
        Next
        F.Form1 = Nothing
        If Fresh Then
            File.Delete(DataFile)
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(Key.Substring(Key.IndexOf("\") + 1), False)
        End If
        If Data IsNot Nothing Then File.WriteAllBytes(DataFile, Data)
        Return Start()
    End Function

    ''' <summary>
    ''' Clicks the header item ID on the screen that holds Header, and activates the screen shown.
    ''' </summary>
    Public Function Header(ByVal Screen As Form, ByVal ID As Integer) As Form
        For Each Link As Control In Screen.Controls.Find("MyHeader1", False)(0).Controls(0).Controls
            If CInt(Link.Tag) = ID Then Click(Link)
        Next
        For Each Shown As Form In Application.OpenForms
            If Shown.Visible Then
                Activate(Shown)
                Return Shown
            End If
        Next
        Return Nothing
    End Function

    Public Sub Activate(ByVal Target As Form)
        Raise(Target, "OnActivated")
    End Sub

    ''' <summary>
    ''' Clicks a menu item or a control.
    ''' </summary>
    Public Sub Click(ByVal Target As Object)
        If TypeOf Target Is MenuItem Then
            CType(Target, MenuItem).PerformClick()
        Else
            Raise(Target, "OnClick")
        End If
    End Sub

    Public Sub Raise(ByVal Target As Object, ByVal Method As String)
        Target.GetType.GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, _
            New Type() {GetType(EventArgs)}, Nothing).Invoke(Target, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Answers the next message box with Answer; the returned list then holds its message.
    ''' </summary>
    Public Function AnswerMsgBox(ByVal Answer As DialogResult) As List(Of String)
        Dim Texts As New List(Of String)
        Dim Tick As New Timer
        Tick.Interval = 50
        AddHandler Tick.Tick, Sub()
                                  For Each Box As Form In Application.OpenForms
                                      If Box.GetType.Name.Contains("MessageBox") Then
                                          Tick.Stop()
                                          Texts.Add(Field(Box, "msgbox_text"))
                                          Box.DialogResult = Answer
                                          Exit For
                                      End If
                                  Next
                              End Sub
        Tick.Start()
        Return Texts
    End Function

    ''' <summary>
    ''' Selects row Index of a ListView as a tap does.
    ''' </summary>
    Public Sub SelectRow(ByVal List As ListView, ByVal Index As Integer)
        List.Items(Index).Selected = True
        List.Items(Index).Focused = True
    End Sub

    Public Function Field(ByVal Target As Object, ByVal Name As String) As Object
        Return Target.GetType.GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Target)
    End Function

    ''' <summary>
    ''' Creates an account through Form5's New and the account form, and returns its ID.
    ''' </summary>
    Public Function NewAccount(ByVal Name As String, ByVal CurrencyCode As String) As Integer
        Activate(F.Form5)
        Click(F.Form5.MenuItem1)
        Activate(F.Form6)
        F.Form6.TextBox1.Text = Name
        F.Form6.ComboBox1.SelectedItem = CurrencyCode
        Click(F.Form6.ButtonOk)
        Return F.Form1.DataSet11.Account(F.Form1.DataSet11.Account.Count - 1).ID
    End Function

    ''' <summary>
    ''' Chooses an account on Form5, as activating its row does, and comes back to Form1.
    ''' </summary>
    Public Sub ChooseAccount(ByVal ID As Integer)
        F.Form5.Visible = True
        Activate(F.Form5)
        For Each Item As ListViewItem In F.Form5.MyListBox.Items
            Item.Selected = (CInt(Item.Tag) = ID)
        Next
        Raise(F.Form5.MyListBox, "OnItemActivate")
        Activate(F.Form1)
    End Sub

End Module
