<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.AccID = New System.Windows.Forms.TextBox
        Me.DataSet11 = New DeviceApplication1.DataSet1
        Me.SumIncLabel = New System.Windows.Forms.Label
        Me.SumExpLabel = New System.Windows.Forms.Label
        Me.SumBalLabel = New System.Windows.Forms.Label
        Me.SumIncome = New System.Windows.Forms.Label
        Me.SumExpense = New System.Windows.Forms.Label
        Me.SumBalance = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.UnregisteredText = New System.Windows.Forms.LinkLabel
        Me.MyContextMenu = New System.Windows.Forms.ContextMenu
        Me.ContextMenuItem1 = New System.Windows.Forms.MenuItem
        Me.ContextMenuItem3 = New System.Windows.Forms.MenuItem
        Me.ContextMenuItem2 = New System.Windows.Forms.MenuItem
        Me.ContextMenuItem4 = New System.Windows.Forms.MenuItem
        Me.ButtonOk = New DeviceApplication1.MyButton
        Me.CurrencySign = New DeviceApplication1.CurrencySign
        Me.MyListBox = New DeviceApplication1.FontListBox
        Me.MyHeader1 = New DeviceApplication1.MyHeader
        Me.AccReq = New DeviceApplication1.AccountReq
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem3)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "New"
        '
        'MenuItem3
        '
        Me.MenuItem3.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem7)
        Me.MenuItem3.Text = "Actions"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "Modify"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "Copy"
        '
        'MenuItem7
        '
        Me.MenuItem7.Text = "Delete"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateTimePicker1.CustomFormat = "MMM, yyyy"
        Me.DateTimePicker1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(163, 35)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(74, 20)
        Me.DateTimePicker1.TabIndex = 2
        '
        'AccID
        '
        Me.AccID.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.AccID.Location = New System.Drawing.Point(155, 247)
        Me.AccID.Name = "AccID"
        Me.AccID.Size = New System.Drawing.Size(26, 18)
        Me.AccID.TabIndex = 1
        Me.AccID.Text = "AccID"
        Me.AccID.Visible = False
        '
        'DataSet11
        '
        Me.DataSet11.DataSetName = "DataSet1"
        Me.DataSet11.Prefix = ""
        Me.DataSet11.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'SumIncLabel
        '
        Me.SumIncLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SumIncLabel.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.SumIncLabel.Location = New System.Drawing.Point(18, 244)
        Me.SumIncLabel.Name = "SumIncLabel"
        Me.SumIncLabel.Size = New System.Drawing.Size(70, 12)
        Me.SumIncLabel.Text = "Total Income"
        Me.SumIncLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SumExpLabel
        '
        Me.SumExpLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SumExpLabel.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.SumExpLabel.Location = New System.Drawing.Point(94, 244)
        Me.SumExpLabel.Name = "SumExpLabel"
        Me.SumExpLabel.Size = New System.Drawing.Size(70, 12)
        Me.SumExpLabel.Text = "Total Expense"
        Me.SumExpLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SumBalLabel
        '
        Me.SumBalLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SumBalLabel.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.SumBalLabel.Location = New System.Drawing.Point(167, 244)
        Me.SumBalLabel.Name = "SumBalLabel"
        Me.SumBalLabel.Size = New System.Drawing.Size(70, 12)
        Me.SumBalLabel.Text = "Total Balance"
        Me.SumBalLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SumIncome
        '
        Me.SumIncome.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SumIncome.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.SumIncome.ForeColor = System.Drawing.Color.Green
        Me.SumIncome.Location = New System.Drawing.Point(18, 254)
        Me.SumIncome.Name = "SumIncome"
        Me.SumIncome.Size = New System.Drawing.Size(70, 13)
        Me.SumIncome.Text = "0.00"
        Me.SumIncome.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SumExpense
        '
        Me.SumExpense.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SumExpense.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.SumExpense.ForeColor = System.Drawing.Color.Blue
        Me.SumExpense.Location = New System.Drawing.Point(94, 254)
        Me.SumExpense.Name = "SumExpense"
        Me.SumExpense.Size = New System.Drawing.Size(70, 13)
        Me.SumExpense.Text = "0.00"
        Me.SumExpense.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SumBalance
        '
        Me.SumBalance.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SumBalance.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.SumBalance.ForeColor = System.Drawing.Color.Magenta
        Me.SumBalance.Location = New System.Drawing.Point(167, 254)
        Me.SumBalance.Name = "SumBalance"
        Me.SumBalance.Size = New System.Drawing.Size(70, 13)
        Me.SumBalance.Text = "0.00"
        Me.SumBalance.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel2.Controls.Add(Me.ButtonOk)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.UnregisteredText)
        Me.Panel2.Location = New System.Drawing.Point(3, 62)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(228, 163)
        Me.Panel2.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label1.Location = New System.Drawing.Point(0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(228, 20)
        Me.Label1.Text = "Pocket Finance Diary"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'UnregisteredText
        '
        Me.UnregisteredText.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.UnregisteredText.ForeColor = System.Drawing.Color.Black
        Me.UnregisteredText.Location = New System.Drawing.Point(3, 21)
        Me.UnregisteredText.Name = "UnregisteredText"
        Me.UnregisteredText.Size = New System.Drawing.Size(222, 114)
        Me.UnregisteredText.TabIndex = 0
        Me.UnregisteredText.Text = "LinkLabel1"
        Me.UnregisteredText.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MyContextMenu
        '
        Me.MyContextMenu.MenuItems.Add(Me.ContextMenuItem1)
        Me.MyContextMenu.MenuItems.Add(Me.ContextMenuItem3)
        Me.MyContextMenu.MenuItems.Add(Me.ContextMenuItem2)
        Me.MyContextMenu.MenuItems.Add(Me.ContextMenuItem4)
        '
        'ContextMenuItem1
        '
        Me.ContextMenuItem1.Text = "New"
        '
        'ContextMenuItem3
        '
        Me.ContextMenuItem3.Text = "Copy"
        '
        'ContextMenuItem2
        '
        Me.ContextMenuItem2.Text = "Modify"
        '
        'ContextMenuItem4
        '
        Me.ContextMenuItem4.Text = "Delete"
        '
        'ButtonOk
        '
        Me.ButtonOk.ButtonText = "Ok"
        Me.ButtonOk.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.ButtonOk.GrayBackground = True
        Me.ButtonOk.Location = New System.Drawing.Point(79, 138)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(70, 23)
        Me.ButtonOk.TabIndex = 1
        '
        'CurrencySign
        '
        Me.CurrencySign.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CurrencySign.BackColor = System.Drawing.SystemColors.Window
        Me.CurrencySign.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CurrencySign.Location = New System.Drawing.Point(3, 246)
        Me.CurrencySign.Name = "CurrencySign"
        Me.CurrencySign.Size = New System.Drawing.Size(20, 20)
        Me.CurrencySign.TabIndex = 9
        '
        'MyListBox
        '
        Me.MyListBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MyListBox.ContextMenu = Me.MyContextMenu
        Me.MyListBox.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.MyListBox.Location = New System.Drawing.Point(3, 56)
        Me.MyListBox.Name = "MyListBox"
        Me.MyListBox.Size = New System.Drawing.Size(234, 188)
        Me.MyListBox.TabIndex = 1
        Me.MyListBox.Text = "FontListBox1"
        '
        'MyHeader1
        '
        Me.MyHeader1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MyHeader1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.MyHeader1.Location = New System.Drawing.Point(1, 1)
        Me.MyHeader1.Name = "MyHeader1"
        Me.MyHeader1.Size = New System.Drawing.Size(238, 34)
        Me.MyHeader1.TabIndex = 0
        '
        'AccReq
        '
        Me.AccReq.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.AccReq.Location = New System.Drawing.Point(1, 35)
        Me.AccReq.Name = "AccReq"
        Me.AccReq.Size = New System.Drawing.Size(150, 21)
        Me.AccReq.TabIndex = 0
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.CurrencySign)
        Me.Controls.Add(Me.AccID)
        Me.Controls.Add(Me.MyListBox)
        Me.Controls.Add(Me.SumBalance)
        Me.Controls.Add(Me.SumExpense)
        Me.Controls.Add(Me.SumIncome)
        Me.Controls.Add(Me.SumBalLabel)
        Me.Controls.Add(Me.SumExpLabel)
        Me.Controls.Add(Me.SumIncLabel)
        Me.Controls.Add(Me.MyHeader1)
        Me.Controls.Add(Me.AccReq)
        Me.KeyPreview = True
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.Text = "Pocket Finance Diary"
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Public WithEvents DataSet11 As DeviceApplication1.DataSet1
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MyHeader1 As DeviceApplication1.MyHeader
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents AccID As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents AccReq As DeviceApplication1.AccountReq
    Friend WithEvents SumIncLabel As System.Windows.Forms.Label
    Friend WithEvents SumExpLabel As System.Windows.Forms.Label
    Friend WithEvents SumBalLabel As System.Windows.Forms.Label
    Friend WithEvents SumIncome As System.Windows.Forms.Label
    Friend WithEvents SumExpense As System.Windows.Forms.Label
    Friend WithEvents SumBalance As System.Windows.Forms.Label
    Friend WithEvents MyListBox As DeviceApplication1.FontListBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents UnregisteredText As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonOk As DeviceApplication1.MyButton
    Friend WithEvents CurrencySign As DeviceApplication1.CurrencySign
    Friend WithEvents MyContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents ContextMenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenuItem3 As System.Windows.Forms.MenuItem

End Class
