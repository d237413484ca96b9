''' <summary>
''' The way between the main screens: 1 Accounts (Form5), 2 Transactions (Form1), 3 Reports
''' (Form11), 4 Settings (Form10) and 7 Budget (Form3). SelectItem marks the screen that holds it.
''' </summary>
Public Class MyHeader
    Inherits UserControl

    ''' <summary>
    ''' Only AddLink adds to this panel, so every child is a LinkLabel, as SelectItem's loop
    ''' requires.
    ''' </summary>
    Private Links As New FlowLayoutPanel

    Public Sub New()
        Links.Dock = DockStyle.Fill
        Me.Controls.Add(Links)
        AddLink("Accounts", 1)
        AddLink("Transactions", 2)
        ' Budget has ID 7 but sits third, because the IDs name screens, not positions.
        AddLink("Budget", 7)
        AddLink("Reports", 3)
        AddLink("Settings", 4)
    End Sub

    Private Sub AddLink(ByVal Text As String, ByVal ID As Integer)
        Dim Link As New LinkLabel
        Link.Text = Text
        ' Tag holds the screen ID that SelectItem and Link_Click compare.
        Link.Tag = ID
        Link.AutoSize = True
        AddHandler Link.Click, AddressOf Link_Click
        Links.Controls.Add(Link)
    End Sub

    Public Sub SelectItem(ByVal ID As Integer)
        For Each Link As LinkLabel In Links.Controls
            If CInt(Link.Tag) = ID Then
                Link.LinkBehavior = LinkBehavior.NeverUnderline
                Link.LinkColor = Color.Black
                ' The current screen's link gets a new bold Font built from the control's font on
                ' each call.
                Link.Font = New Font(Me.Font, FontStyle.Bold)
            Else
                Link.LinkBehavior = LinkBehavior.AlwaysUnderline
                Link.LinkColor = Color.Blue
                Link.Font = Me.Font
            End If
        Next
    End Sub

    Private Sub Link_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim Target As Form = Nothing
        Select Case CInt(CType(sender, Control).Tag)
            Case 1 : Target = Form5
            Case 2 : Target = Form1
            Case 3 : Target = Form11
            Case 4 : Target = Form10
            Case 7 : Target = Form3
        End Select
        ' A click on the current screen's own link does nothing.
        If Target Is Me.FindForm() Then
            Exit Sub
        End If
        ' The flag is set before this screen hides, so a Deactivate handler that checks it, as
        ' Form5's does, treats the hide as a screen change.
        Form1.ChangeForm = True
        Target.Visible = True
        Me.FindForm().Visible = False
    End Sub

End Class
