<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Form3
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MyListBox = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.MyContextMenu = New System.Windows.Forms.ContextMenu
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.MyHeader1 = New DeviceApplication1.MyHeader
        Me.ContextMenuItem1 = New System.Windows.Forms.MenuItem
        Me.ContextMenuItem2 = New System.Windows.Forms.MenuItem
        Me.ContextMenuItem3 = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem2)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "New"
        '
        'MenuItem2
        '
        Me.MenuItem2.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem2.Text = "Actions"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Modify"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "Delete"
        '
        'MyListBox
        '
        Me.MyListBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MyListBox.Columns.Add(Me.ColumnHeader1)
        Me.MyListBox.Columns.Add(Me.ColumnHeader2)
        Me.MyListBox.Columns.Add(Me.ColumnHeader3)
        Me.MyListBox.Columns.Add(Me.ColumnHeader4)
        Me.MyListBox.ContextMenu = Me.MyContextMenu
        Me.MyListBox.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.MyListBox.FullRowSelect = True
        Me.MyListBox.Location = New System.Drawing.Point(3, 57)
        Me.MyListBox.Name = "MyListBox"
        Me.MyListBox.Size = New System.Drawing.Size(234, 208)
        Me.MyListBox.TabIndex = 3
        Me.MyListBox.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Description"
        Me.ColumnHeader1.Width = 96
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "%"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 37
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Actual"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 46
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Budget"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 42
        '
        'MyContextMenu
        '
        Me.MyContextMenu.MenuItems.Add(Me.ContextMenuItem1)
        Me.MyContextMenu.MenuItems.Add(Me.ContextMenuItem2)
        Me.MyContextMenu.MenuItems.Add(Me.ContextMenuItem3)
        '
        'ComboBox1
        '
        Me.ComboBox1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.ComboBox1.Items.Add("Last Month")
        Me.ComboBox1.Items.Add("Last Quarter")
        Me.ComboBox1.Items.Add("Last Year")
        Me.ComboBox1.Items.Add("Current Month")
        Me.ComboBox1.Items.Add("Current Quarter")
        Me.ComboBox1.Items.Add("Current Year")
        Me.ComboBox1.Items.Add("Next Month")
        Me.ComboBox1.Items.Add("Next Quarter")
        Me.ComboBox1.Items.Add("Next Year")
        Me.ComboBox1.Location = New System.Drawing.Point(3, 36)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(100, 20)
        Me.ComboBox1.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.Location = New System.Drawing.Point(106, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 16)
        Me.Label1.Text = "From"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'MyHeader1
        '
        Me.MyHeader1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MyHeader1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.MyHeader1.Location = New System.Drawing.Point(1, 1)
        Me.MyHeader1.Name = "MyHeader1"
        Me.MyHeader1.Size = New System.Drawing.Size(238, 34)
        Me.MyHeader1.TabIndex = 2
        '
        'ContextMenuItem1
        '
        Me.ContextMenuItem1.Text = "New"
        '
        'ContextMenuItem2
        '
        Me.ContextMenuItem2.Text = "Modify"
        '
        'ContextMenuItem3
        '
        Me.ContextMenuItem3.Text = "Delete"
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.MyListBox)
        Me.Controls.Add(Me.MyHeader1)
        Me.Menu = Me.mainMenu1
        Me.Name = "Form3"
        Me.Text = "Pocket Finance Diary"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MyHeader1 As DeviceApplication1.MyHeader
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MyListBox As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MyContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents ContextMenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenuItem3 As System.Windows.Forms.MenuItem
End Class
