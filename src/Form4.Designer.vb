<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form4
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
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel
        Me.CurrencySign = New DeviceApplication1.CurrencySign
        Me.AccReq = New DeviceApplication1.AccountReq
        Me.ReportSet = New DeviceApplication1.ReportSetting
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem2)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "Settings"
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "Return"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Underline)
        Me.LinkLabel1.ForeColor = System.Drawing.Color.Black
        Me.LinkLabel1.Location = New System.Drawing.Point(151, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(34, 14)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.Text = "From"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Underline)
        Me.LinkLabel2.ForeColor = System.Drawing.Color.Black
        Me.LinkLabel2.Location = New System.Drawing.Point(151, 15)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(34, 14)
        Me.LinkLabel2.TabIndex = 3
        Me.LinkLabel2.Text = "to"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Underline)
        Me.LinkLabel3.ForeColor = System.Drawing.Color.Black
        Me.LinkLabel3.Location = New System.Drawing.Point(186, 0)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(52, 14)
        Me.LinkLabel3.TabIndex = 0
        Me.LinkLabel3.TabStop = False
        '
        'LinkLabel4
        '
        Me.LinkLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Underline)
        Me.LinkLabel4.ForeColor = System.Drawing.Color.Black
        Me.LinkLabel4.Location = New System.Drawing.Point(186, 15)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(52, 14)
        Me.LinkLabel4.TabIndex = 2
        Me.LinkLabel4.TabStop = False
        '
        'CurrencySign
        '
        Me.CurrencySign.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CurrencySign.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.CurrencySign.Location = New System.Drawing.Point(-1, 248)
        Me.CurrencySign.Name = "CurrencySign"
        Me.CurrencySign.Size = New System.Drawing.Size(20, 20)
        Me.CurrencySign.TabIndex = 29
        '
        'AccReq
        '
        Me.AccReq.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.AccReq.Location = New System.Drawing.Point(0, 0)
        Me.AccReq.Name = "AccReq"
        Me.AccReq.Size = New System.Drawing.Size(150, 21)
        Me.AccReq.TabIndex = 28
        '
        'ReportSet
        '
        Me.ReportSet.BackColor = System.Drawing.Color.White
        Me.ReportSet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ReportSet.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.ReportSet.Location = New System.Drawing.Point(35, 51)
        Me.ReportSet.Name = "ReportSet"
        Me.ReportSet.Size = New System.Drawing.Size(148, 124)
        Me.ReportSet.TabIndex = 14
        Me.ReportSet.Visible = False
        '
        'Form4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.CurrencySign)
        Me.Controls.Add(Me.AccReq)
        Me.Controls.Add(Me.ReportSet)
        Me.Controls.Add(Me.LinkLabel4)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "Form4"
        Me.Text = "Monthly Report"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents ReportSet As DeviceApplication1.ReportSetting
    Friend WithEvents AccReq As DeviceApplication1.AccountReq
    Friend WithEvents CurrencySign As DeviceApplication1.CurrencySign

End Class
