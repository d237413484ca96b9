' Adds or edits a budget group, or edits the amount of one budget distribution entry, in Form1's
' shared DataSet11. Callers set BudgetID and/or BudgetDistrID before the form is activated, and
' Activated uses them to pick one of three modes, fill the controls and record the mode in
' FormType. ClickButtonOk then writes the entered values back according to that mode and hands
' control to Form16 for groups or Form3 for entries. The soft keyboard opens when the name box or
' sum control gets focus and closes when the combo box gets focus or the form is left.
Option Explicit On 

Public Class Form17
    ''' <summary>
    ''' Both -1 means add mode, only BudgetID set means group edit, only BudgetDistrID set means
    ''' entry edit; if both are set no branch matches and FormType keeps its previous value.
    ''' </summary>
    Public BudgetID As Integer = -1
    Public BudgetDistrID As Integer = -1
    Private InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel

    ''' <summary>
    ''' 0 = add group, 1 = edit group, 2 = edit entry; written by Activated and read by
    ''' ClickButtonOk.
    ''' </summary>
    Private FormType As Byte


    Private Sub ShowInputPanel()
        Try
            ' Errors are swallowed, for example when the panel could not be created in New and is
            ' still Nothing.
            If InputPanel1.Enabled = False Then
                InputPanel1.Enabled = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub HideInputPanel()
        Try
            InputPanel1.Enabled = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Show_Keyboard(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus, MySumControl.MyGotFocus
        ShowInputPanel()
    End Sub

    Private Sub Hide_Keyboard(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.GotFocus
        HideInputPanel()
    End Sub

    Private Sub Form17_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Me.SuspendLayout()
        Dim CategoryID As Integer
        ' Twice the gap between the sum control and the combo box is used as button spacing, e.g.
        ' ComboBox1.Top 100 and MySumControl.Bottom 90 give 20.
        Dim yIntervall As Integer = (ComboBox1.Top - MySumControl.Bottom) * 2

        If BudgetID = -1 And BudgetDistrID = -1 Then
            Me.Text = "Add Budget Group"

            TextBox1.Text = ""

            MySumControl.SetSum(0, False)
            ComboBox1.SelectedIndex = -1

            Label3.Visible = True
            ComboBox1.Visible = True
            TextBox1.Enabled = True

            ButtonOk.Top = ComboBox1.Bottom + yIntervall
            ButtonCancel.Top = ButtonOk.Top
            FormType = 0
        ElseIf BudgetID <> -1 And BudgetDistrID = -1 Then
            Me.Text = "Edit Budget Group"

            Dim c As DataSet1.BudgetRow
            c = Form1.DataSet11.Budget.FindByID(BudgetID)

            TextBox1.Text = c.s_Name

            MySumControl.SetSum(c.i_Saldo, False)
            ' The combo index is stored directly as the group's type.
            ComboBox1.SelectedIndex = c.i_Type

            ComboBox1.Visible = True
            Label3.Visible = True
            TextBox1.Enabled = True

            ButtonOk.Top = ComboBox1.Bottom + yIntervall
            ButtonCancel.Top = ButtonOk.Top
            FormType = 1

        ElseIf BudgetID = -1 And BudgetDistrID <> -1 Then
            Me.Text = "Edit Budget"

            Dim c As DataSet1.BudgetDistribRow
            c = Form1.DataSet11.BudgetDistrib.FindByID(BudgetDistrID)

            CategoryID = c.i_Category

            ' An entry shows its category's name, and the box is disabled because only the amount
            ' can change.
            TextBox1.Text = Form1.DataSet11.Category.FindByID(CategoryID).s_Name

            MySumControl.SetSum(c.i_Saldo, False)

            Label3.Visible = False
            ComboBox1.Visible = False
            TextBox1.Enabled = False

            ' With the combo box hidden, the buttons move up under the sum control.
            ButtonOk.Top = MySumControl.Bottom + yIntervall
            ButtonCancel.Top = ButtonOk.Top
            FormType = 2
        End If
        Me.ResumeLayout()

    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Try
            InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Catch ex As Exception
        End Try

    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' Clearing both IDs makes the next activation start in add mode unless the caller sets
        ' them again.
        BudgetID = -1
        BudgetDistrID = -1
        Form3.Visible = True
        Me.Visible = False
        HideInputPanel()
    End Sub

    Private Sub Form17_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Closing the form saves the same way as pressing OK.
        ClickButtonOk()
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        ClickButtonOk()
    End Sub

    Private Sub ClickButtonOk()

        Dim s_Name As String = TextBox1.Text
        Dim i_Sum As Integer = MySumControl.GetSum

        Dim c1 As DataSet1.BudgetRow
        Dim c2 As DataSet1.BudgetDistribRow

        Dim i_Type As Integer
        Try
            i_Type = ComboBox1.SelectedIndex
            ' No selection is stored as type 0.
            If i_Type < 0 Then
                i_Type = 0
            End If
        Catch ex As Exception
            i_Type = 0
        End Try
        HideInputPanel()

        If FormType = 0 Then
            ' The generated ID of the new row is kept and passed to Form16.
            BudgetID = Form1.DataSet11.Budget.AddBudgetRow(s_Name, i_Sum, i_Type, "").ID
            Form16.BudgetID = BudgetID
            Form16.Visible = True
            Me.Visible = False
        ElseIf FormType = 1 Then

            Try
                ' A missing row or failed assignment is ignored, and navigation to Form16 still
                ' happens.
                c1 = Form1.DataSet11.Budget.FindByID(BudgetID)
                c1.s_Name = s_Name
                c1.i_Saldo = i_Sum
                c1.i_Type = i_Type
            Catch ex As Exception

            End Try
            Form16.BudgetID = BudgetID
            Form16.Visible = True
            Me.Visible = False
        ElseIf FormType = 2 Then

            Try
                c2 = Form1.DataSet11.BudgetDistrib.FindByID(BudgetDistrID)
                c2.i_Saldo = i_Sum
            Catch ex As Exception

            End Try

            Form3.Visible = True
            Me.Visible = False
        End If

    End Sub
End Class
