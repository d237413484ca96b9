''' <summary>
''' Draws a pseudo‑3D monthly bar chart for one account: for each month in the range chosen on the
''' ReportSet panel, it shows the summed negative amounts, the summed positive amounts and their
''' difference. Painting runs DataPrepare, then ShowGrid, ShowData and FinishDraw, and they must run
''' in that order. DataPrepare fills DataArray and picks the scale (Multiplier, CountY, CountYPlus).
''' ShowGrid turns that scale into the pixel fields StartX, EndX, StartY, EndY, ZeroY and
''' OneRowHeight, which ShowData then reads to place the columns. While ReportSet is visible,
''' repaints skip DataPrepare and reuse the last data and scale. Closing the form only hides it and
''' shows Form11 instead, so the same instance and its fields are reused.
''' </summary>
Public Class Form4
    ''' <summary>
    ''' Horizontal and vertical pixel offsets of the receding top and side faces; DrawColumn, the
    ''' grid's back lines and FinishDraw all use the same pair, so changing them keeps the 3D look
    ''' consistent.
    ''' </summary>
    Dim AddX As Int32 = 13 'How much out of sides will be bar diagram
    Dim AddY As Int32 = 8 	'Additional to AddX hight for vertical part of column
    Dim ColumnW As Int32 	  'Weigth of each column
    Dim MaxX As Int32 	      'Max X (Width) for form
    Dim MaxY As Int32
    Dim CountY As Int32
    Dim CountYPlus As Int32
    Dim StartX As Int32
    Dim StartY As Int32
    Dim ZeroY As Int32
    Dim EndX As Int32
    Dim EndY As Int32
    ''' <summary>
    ''' Row per month from the range start; column 0 sums the absolute values of negative amounts,
    ''' column 1 sums positive amounts. DataPrepare re-dimensions it on every recalculation.
    ''' </summary>
    Dim DataArray(1, 2) As Int32 ' Array for save data
    Dim MaxSum As Int32
    Dim MinSum As Int32
    Dim CountMonth As Int32
    Dim GrayPen As New Pen(Color.LightGray, 1)
    Dim BlackPen As New Pen(Color.Black, 1)
    Dim GreenPen As New Pen(Color.Green, 1)
    Dim BluePen As New Pen(Color.Blue, 1)
    Dim RedPen As New Pen(Color.Red, 1)
    ''' <summary>
    ''' Pixels per grid row, set in ShowGrid and used by ShowData to convert sums to column heights.
    ''' </summary>
    Dim OneRowHeight As Int32
    ''' <summary>
    ''' Amount represented by one grid row, chosen in DataPrepare from 1 multiplied by factors of 2,
    ''' 5 or 10.
    ''' </summary>
    Dim Multiplier As Int32
    Dim GridFont As New Font("Tahoma", 7, FontStyle.Regular)
    Dim AccID As Int32

#Region "Other Routine"

    ''' <summary>
    ''' Fills an axis-aligned square whose top-left corner is at (x, y) and whose side is width
    ''' pixels; used for the legend swatches.
    ''' </summary>
    Private Sub DrawColorRectangle(ByVal x As Int32, ByVal y As Int32, ByVal width As Int32, ByVal MyColor As Color, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim p1 As Point = New Point(x, y)
        Dim p2 As Point = New Point(x + width, y)
        Dim p3 As Point = New Point(x + width, y + width)
        Dim p4 As Point = New Point(x, y + width)
        Dim pointsRec() As Point = New Point() {p1, p2, p3, p4}
        Dim b As SolidBrush = New SolidBrush(MyColor)
        e.Graphics.FillPolygon(b, pointsRec)
        b.Dispose()
    End Sub

    ''' <summary>
    ''' Lays out the plot area from the screen size and the scale chosen in DataPrepare, and draws
    ''' the legend, the white background, the grid, the axes and the Y labels. Its layout fields
    ''' must be set before ShowData and FinishDraw run.
    ''' </summary>
    Private Sub ShowGrid(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim sRec As New SizeF
        Dim sStr As String
        Dim StepY As Int32
        Dim rec As Int32
        Dim TextBrush As SolidBrush = New SolidBrush(Color.Black)
        sStr = "-9999"
        sRec = e.Graphics.MeasureString(sStr, GridFont)
        ' The left margin is sized to fit a five-character value such as "-9999" plus 10%, so the
        ' Y labels fit left of the axis.
        rec = CInt(sRec.Width * 1.1)
        StartX = rec + 5
        EndX = CInt(MaxX - (0.1 * MaxX))
        EndY = CInt(MaxY / 5)
        ' The bottom edge leaves room for month labels and the legend; larger screens reserve 52
        ' extra pixels instead of 26.
        If MaxX > 320 Or MaxY > 320 Then
            StartY = CInt(MaxY - 10 - (2 * sRec.Height) - 52)
        Else
            StartY = CInt(MaxY - 10 - (2 * sRec.Height) - 26)
        End If

        Dim countymax As Int32

        Dim SmallRectWidth As Int32
        Dim dr As SolidBrush

        'Draw Legend Small Rectangle
        SmallRectWidth = CInt(sRec.Height)
        dr = New SolidBrush(Color.Black)
        Dim x1 As Int32
        Dim y1 As Int32
        x1 = CInt(5 + CurrencySign.Width)
        y1 = CInt(StartY + 5 + (SmallRectWidth))
        DrawColorRectangle(x1, y1, SmallRectWidth, Color.FromArgb(70, 183, 70), e)
        e.Graphics.DrawString("Income", GridFont, dr, x1 + SmallRectWidth + 3, y1)
        x1 = CInt(8 + CurrencySign.Width + sRec.Width / 5 * 11)
        DrawColorRectangle(x1, y1, SmallRectWidth, Color.FromArgb(108, 151, 255), e)
        e.Graphics.DrawString("Expense", GridFont, dr, x1 + SmallRectWidth + 3, y1)
        x1 = CInt(11 + CurrencySign.Width + sRec.Width / 5 * 23)
        DrawColorRectangle(x1, y1, SmallRectWidth, Color.FromArgb(255, 60, 60), e)
        e.Graphics.DrawString("Difference", GridFont, dr, x1 + SmallRectWidth + 3, y1)

        'Draw Background
        Dim p1 As Point = New Point(0, EndY)
        Dim p2 As Point = New Point(MaxX, EndY)
        Dim p3 As Point = New Point(MaxX, StartY)
        Dim p4 As Point = New Point(0, StartY)
        Dim pointsRec() As Point = New Point() {p1, p2, p3, p4}
        Dim b As SolidBrush = New SolidBrush(Color.White)
        e.Graphics.FillPolygon(b, pointsRec)

        Dim p As Pen = New Pen(Color.LightGray, 1)
        Dim penBlack As Pen = New Pen(Color.Black)
        Dim i As Int32
        'Calculation of the gridstep
        OneRowHeight = CInt((StartY - EndY) / CountY)
        EndY = StartY - (OneRowHeight * CountY)
        ' The zero line sits CountYPlus rows below the top, so positive values get CountYPlus rows
        ' and negative differences get the remaining CountY - CountYPlus rows.
        ZeroY = EndY + (CountYPlus * OneRowHeight)
        'Horizontals lines grid
        For i = 0 To CountY
            e.Graphics.DrawLine(p, StartX + AddX, StartY - (i * OneRowHeight) - AddY, EndX + AddX, StartY - (i * OneRowHeight) - AddY)
            e.Graphics.DrawLine(p, StartX, StartY - (i * OneRowHeight), StartX + AddX, StartY - (i * OneRowHeight) - AddY)
            e.Graphics.DrawLine(penBlack, StartX - 3, StartY - (i * OneRowHeight), StartX, StartY - (i * OneRowHeight))
        Next i
        'Vertical Lines Grid
        e.Graphics.DrawLine(p, EndX, StartY, EndX + AddX, StartY - AddY) 'Vertical lines right side
        e.Graphics.DrawLine(p, EndX, StartY, EndX + AddX, StartY - AddY)
        e.Graphics.DrawLine(p, StartX + AddX, StartY - AddY, StartX + AddX, EndY - AddY)
        e.Graphics.DrawLine(p, EndX + AddX, StartY - AddY, EndX + AddX, EndY - AddY)

        'BLACK Left Y axis 
        e.Graphics.DrawLine(penBlack, StartX, StartY, StartX, EndY)
        'Horizontal Axes Grid values on left Y axes
        e.Graphics.DrawLine(penBlack, StartX, ZeroY, EndX, ZeroY)
        e.Graphics.DrawLine(penBlack, StartX, StartY, EndX, StartY)

        'Figure out StepY of grid
        'Size of the grid
        sStr = "00.00"
        sRec = e.Graphics.MeasureString(sStr, GridFont)
        rec = CInt(sRec.Width * 1.1)  'Length of value
        countymax = CInt(sRec.Height * 1.1) 'Length of value
        ' Labels go on every StepY-th row so they don't overlap. Example: a label 12 px high gives
        ' countymax 13; with 5 px rows StepY is ceiling(2.6) = 3.
        StepY = CInt(Math.Ceiling(countymax / OneRowHeight))
        Dim Mul As Int32 = 100
        Dim ThousandsPot As String = ""
        ' Label values are i*Multiplier divided by Mul. At large multipliers the divisor grows and
        ' a caption above the panel says so.
        If Multiplier >= 100000 And Multiplier < 100000000 Then
            Mul = 100000
            ThousandsPot = "In thousand"

        ElseIf Multiplier >= 100000000 Then
            Mul = 100000000
            ThousandsPot = "In million"
        End If

        If ThousandsPot <> "" Then
            Dim xIndic, yIndic As Int32
            sRec = e.Graphics.MeasureString(ThousandsPot, GridFont)
            SmallRectWidth = CInt(sRec.Height)
            xIndic = 10
            yIndic = ReportSet.Top
            e.Graphics.DrawString(ThousandsPot, GridFont, TextBrush, xIndic, yIndic)
        End If

        Dim txt As String
        Dim wdh As Int32
        Dim hgt As Int32
        Dim strStart As Int32
        ' i runs from the lowest negative row up to the top row, and each row's label is placed at
        ' ZeroY - i*OneRowHeight, so negative values appear below the zero line.
        For i = CountYPlus - CountY To CountYPlus
            strStart = ZeroY - (i * OneRowHeight)
            If (i Mod StepY) = 0 Then
                txt = CStr(CInt((i * Multiplier) / Mul))
                sRec = e.Graphics.MeasureString(txt, GridFont)
                wdh = CInt(sRec.Width * 1.1)
                hgt = CInt(sRec.Height)
                Dim xText As Int32 = StartX - wdh - 3
                Dim yText As Int32 = CInt(strStart - (0.5 * hgt))
                ' With no data DataPrepare forces one row above zero, so the top label would
                ' compute to CInt(1/100) = 0 and repeat the zero-line label; that label is
                ' skipped.
                If (MaxSum = 0 And MinSum = 0) And i = 1 Then
                Else
                    e.Graphics.DrawString(txt, GridFont, TextBrush, xText, yText)
                End If
            End If
        Next i
        TextBrush.Dispose()
        dr.Dispose()
        b.Dispose()
        p.Dispose()
        penBlack.Dispose()
    End Sub

    ''' <summary>
    ''' Draws one bar as three filled polygons: the front rectangle spanning y to y+ColHeight, the
    ''' top face shifted right AddX and up AddY, and the right side face, each in its own colour.
    ''' ColHeight is expected to be non-negative.
    ''' </summary>
    Private Sub DrawColumn(ByVal e As System.Windows.Forms.PaintEventArgs, _
    ByVal x As Int32, ByVal y As Int32, ByVal ColWidth As Int32, _
    ByVal ColHeight As Int32, ByVal Color1 As Color, ByVal Color2 As Color, ByVal Color3 As Color)
        Dim p11 As Point = New Point(x, y)
        Dim p12 As Point = New Point(x + ColWidth, y)
        Dim p13 As Point = New Point(x + ColWidth, y + ColHeight)
        Dim p14 As Point = New Point(x, y + ColHeight)
        Dim ptsFace() As Point = New Point() {p11, p12, p13, p14}
        Dim p21 As Point = New Point(x + AddX, y - AddY)
        Dim p23 As Point = New Point(x + ColWidth + AddX, y - AddY)
        Dim p24 As Point = New Point(x + ColWidth + AddX, y + ColHeight - AddY)
        Dim ptsTop() As Point = New Point() {p11, p12, p23, p21}
        Dim ptsSide() As Point = New Point() {p12, p23, p24, p13}
        Dim b1 As SolidBrush = New SolidBrush(Color1)
        Dim b2 As SolidBrush = New SolidBrush(Color2)
        Dim b3 As SolidBrush = New SolidBrush(Color3)
        e.Graphics.FillPolygon(b1, ptsFace)
        e.Graphics.FillPolygon(b2, ptsTop)
        e.Graphics.FillPolygon(b3, ptsSide)
        b1.Dispose()
        b2.Dispose()
        b3.Dispose()
    End Sub

    ''' <summary>
    ''' Redraws the zero line and its receding stub after the columns, so bars starting at ZeroY
    ''' don't cover it.
    ''' </summary>
    Private Sub FinishDraw(ByVal e As System.Windows.Forms.PaintEventArgs)
        e.Graphics.DrawLine(GrayPen, EndX, ZeroY, EndX + AddX, ZeroY - AddY)
        e.Graphics.DrawLine(BlackPen, StartX, ZeroY, EndX, ZeroY)
    End Sub

    ''' <summary>
    ''' Places three bars per month and month labels below the axis, using the layout and scale
    ''' fields set by ShowGrid and DataPrepare.
    ''' </summary>
    Private Sub ShowData(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Sum1 As Int32
        Dim Sum1Color1 As Color
        Dim Sum1Color2 As Color
        Dim Sum1Color3 As Color
        Dim Sum2 As Int32
        Dim Sum2Color1 As Color
        Dim Sum2Color2 As Color
        Dim Sum2Color3 As Color
        Dim Difference As Int32
        Dim DifColor1 As Color
        Dim DifColor2 As Color
        Dim DifColor3 As Color

        'Show Summs
        Dim i As Int32
        Dim txt As String = "00.00"
        Dim xPosn As Int32
        Dim MonthStep As Int32
        Dim ShowMonth As Int32
        Dim ColumnWidth As Double
        Dim sRec As New SizeF
        Dim wdth As Int32
        Dim hgt As Int32

        ' Each month takes four column widths (three bars plus a gap), plus two spare widths for
        ' margins. Example: 600 px and 12 months give 600/50 = 12 px.
        ColumnWidth = (EndX - StartX) / ((CountMonth * 4) + 2)
        sRec = e.Graphics.MeasureString(txt, GridFont)
        wdth = CInt(sRec.Width * 1.1)
        hgt = CInt(sRec.Height * 1.1)
        ' Chooses how often to label months: every month, quarterly, half-yearly or yearly,
        ' depending on whether 1, 3, 6 or 12 months of width hold one label. If none fits,
        ' MonthStep stays 0 and no month labels are drawn.
        If (ColumnWidth * 1 * 4) / (wdth) >= 1 Then
            MonthStep = 1
        ElseIf (ColumnWidth * 3 * 4) / (wdth) >= 1 Then
            MonthStep = 2
        ElseIf (ColumnWidth * 6 * 4) / (wdth) >= 1 Then
            MonthStep = 3
        ElseIf (ColumnWidth * 12 * 4) / (wdth) >= 1 Then
            MonthStep = 4
        End If

        wdth = CInt(sRec.Width)

        Sum1Color1 = Color.FromArgb(70, 185, 70)
        Sum1Color2 = Color.FromArgb(70, 165, 70)
        Sum1Color3 = Color.FromArgb(70, 155, 70)
        Sum2Color1 = Color.FromArgb(110, 155, 255)
        Sum2Color2 = Color.FromArgb(100, 115, 255)
        Sum2Color3 = Color.FromArgb(110, 100, 255)
        DifColor1 = Color.FromArgb(255, 60, 60)
        DifColor2 = Color.FromArgb(235, 50, 50)
        DifColor3 = Color.FromArgb(215, 40, 40)
        For i = 0 To CountMonth - 1
            ' Scales a sum to pixels by rows: a sum of 37 with Multiplier 10 and 40 px rows gives
            ' 148 px (3.7 rows).
            Sum1 = CInt(DataArray(i, 0) * (OneRowHeight / Multiplier))
            Sum2 = CInt(DataArray(i, 1) * (OneRowHeight / Multiplier))
            Difference = Sum2 - Sum1
            ' Starts the month's group 1.5 widths into its four-width slot, which centres the
            ' three bars.
            xPosn = CInt(StartX + Math.Floor(((i * 4) + 1.5) * ColumnWidth))
            ' The green bar shows column 1 (positive sums) and the blue bar column 0 (negative
            ' sums), matching the legend's Income and Expense.
            DrawColumn(e, CInt(xPosn + (Math.Floor(ColumnWidth) * 0)), ZeroY - Sum2, CInt(ColumnWidth), Sum2, Sum1Color1, Sum1Color2, Sum1Color3)
            DrawColumn(e, CInt(xPosn + (Math.Floor(ColumnWidth) * 1)), ZeroY - Sum1, CInt(ColumnWidth), Sum1, Sum2Color1, Sum2Color2, Sum2Color3)
            ' A negative difference is drawn as a bar hanging down from ZeroY with its absolute
            ' height; otherwise it rises from ZeroY.
            If Difference >= 0 Then
                DrawColumn(e, CInt(xPosn + (Math.Floor(ColumnWidth) * 2)), ZeroY - Difference, CInt(ColumnWidth), Difference, DifColor1, DifColor2, DifColor3)
            Else
                DrawColumn(e, CInt(xPosn + (Math.Floor(ColumnWidth) * 2)), ZeroY, CInt(ColumnWidth), Math.Abs(Difference), DifColor1, DifColor2, DifColor3)
            End If

            e.Graphics.DrawLines(BlackPen, New Point() {New Point(CInt(xPosn + Math.Floor(ColumnWidth) * 1.5), StartY), _
            New Point(CInt(xPosn + Math.Floor(ColumnWidth) * 1.5), StartY + 3)})
            Dim ds As Boolean = False
            If MonthStep = 1 Then
                ds = True
            ElseIf MonthStep = 2 Then
                ' Labels are limited to calendar-aligned months: (month-1) Mod 3 = 0 selects
                ' months 1, 4, 7 and 10; Mod 6 selects 1 and 7; Mod 12 selects only 1.
                If (Month(ReportSet.Date1.Value.AddMonths(i)) - 1) Mod 3 = 0 Then ds = True
            ElseIf MonthStep = 3 Then
                If (Month(ReportSet.Date1.Value.AddMonths(i)) - 1) Mod 6 = 0 Then ds = True
            ElseIf MonthStep = 4 Then
                If (Month(ReportSet.Date1.Value.AddMonths(i)) - 1) Mod 12 = 0 Then ds = True
            End If

            If ds Then
                ShowMonth = CInt(xPosn + Math.Floor(ColumnWidth * 1.5))
                ShowMonth = CInt(ShowMonth - (wdth / 2))
                Dim ndr As SolidBrush = New SolidBrush(Color.Black)
                e.Graphics.DrawString(Format(ReportSet.Date1.Value.AddMonths(i), "MM/yy"), GridFont, ndr, ShowMonth, StartY + 3)
                ndr.Dispose()
            End If

        Next i

    End Sub
#End Region

    ''' <summary>
    ''' Runs on every activation, not only once: it maximizes the form, takes the plot size from the
    ''' primary screen's working area, centres ReportSet, reloads the account and resets both dates
    ''' to today.
    ''' </summary>
    Private Sub Form4_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.WindowState = FormWindowState.Maximized
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        MaxX = Screen.PrimaryScreen.WorkingArea.Width
        MaxY = Screen.PrimaryScreen.WorkingArea.Height
        ReportSet.Left = CInt((MaxX - ReportSet.Width) / 2)
        ReportSet.Top = CInt(MaxY / 10)

        Me.SuspendLayout()
        Try
            ' A non-numeric account text becomes -1 here, which DataPrepare then uses when
            ' filtering rows.
            AccID = CInt(Form1.AccID.Text)
        Catch ex As Exception
            AccID = -1
        End Try
        AccReq.SetAccountReq(Form1.AccID.Text)
        Me.CurrencySign.SetAccountCurrency(AccID)

        ReportSet.Date1.Value = Today
        ReportSet.Date2.Value = Today
        ReportSet.ComboBox1.SelectedIndex = 0
        ' Schedules a Paint; when ReportSet is hidden, that Paint recalculates the data with the
        ' reset dates.
        Me.Invalidate()
        Me.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Aggregates account rows into monthly sums and picks a scale of at most 9 grid rows.
    ''' </summary>
    Sub DataPrepare()
        Dim MonthCount As Int32
        Dim MonthCount1 As Int32
        ' Both ends are snapped to the first of their month, and the end is then moved one month
        ' on so it acts as an exclusive bound. Example: months 11 to 2 of the next year give 12*1
        ' + 3 - 11 = 4 months, and the count is at least 1.
        Dim Date1 As DateTime = DateSerial(Year(ReportSet.Date1.Value), Month(ReportSet.Date1.Value), 1)
        Dim Date2 As DateTime = DateSerial(Year(ReportSet.Date2.Value), Month(ReportSet.Date2.Value), 1)
        Date2 = Date2.AddMonths(1)
        CountMonth = Math.Max(12 * (Year(Date2) - Year(Date1)) + Month(Date2) - Month(Date1), 1)
        ReDim DataArray(CountMonth, 2)


        'For Sum1 
        MonthCount = 0
        Dim MonthDifferent As Int32
        Dim SessDet As DataSet1.ArcMoveRow
        While MonthCount < Form1.DataSet11.ArcMove.Count
            SessDet = Form1.DataSet11.ArcMove.Item(MonthCount)
            If SessDet.d_Date >= Date1 And SessDet.d_Date < Date2 And SessDet.i_Account = AccID Then
                ' Month index relative to Date1. The date filter above keeps it between 0 and
                ' CountMonth-1.
                MonthDifferent = 12 * (Year(SessDet.d_Date) - Year(Date1)) + Month(SessDet.d_Date) - Month(Date1)
                If SessDet.i_Sum < 0 Then
                    DataArray(MonthDifferent, 0) += Math.Abs(SessDet.i_Sum)
                Else
                    DataArray(MonthDifferent, 1) += SessDet.i_Sum
                End If
            End If
            MonthCount = MonthCount + 1
        End While

        'Search Max value
        MaxSum = 0
        MinSum = 0
        For MonthCount1 = 0 To CountMonth - 1
            ' MaxSum is the largest monthly total of either kind; MinSum is the most negative
            ' (positive minus negative), capped at 0.
            MinSum = Math.Min(MinSum, DataArray(MonthCount1, 1) - DataArray(MonthCount1, 0))
            MaxSum = Math.Max(MaxSum, Math.Max(DataArray(MonthCount1, 0), DataArray(MonthCount1, 1)))
        Next MonthCount1
        'Calculate max sum
        Dim x1 As Int32 = MaxSum
        Dim y1 As Int32 = Math.Abs(MinSum)
        Dim x2 As Int32 = x1
        Dim y2 As Int32 = y1

        Multiplier = 1
        ' Increases Multiplier by a factor of 2, 5 or 10 until the rows above and below zero total
        ' under 10. Example: MaxSum 37, MinSum -12: halving gives 19+6, fifths 8+3, so ×10 gives
        ' 4+2, and CountY=6 and CountYPlus=4.
        While Math.Ceiling(CDbl(x1)) + Math.Ceiling(CDbl(y1)) >= 10
            If Math.Ceiling(x1 / 2) + Math.Ceiling(y1 / 2) < 10 Then
                Multiplier *= 2
                x1 = CInt(Math.Ceiling(x2 / Multiplier))
                y1 = CInt(Math.Ceiling(y2 / Multiplier))
            ElseIf Math.Ceiling(x1 / 5) + Math.Ceiling(y1 / 5) < 10 Then
                Multiplier *= 5
                x1 = CInt(Math.Ceiling(x2 / Multiplier))
                y1 = CInt(Math.Ceiling(y2 / Multiplier))
            Else
                Multiplier *= 10
                x1 = CInt(Math.Ceiling(x2 / Multiplier))
                y1 = CInt(Math.Ceiling(y2 / Multiplier))
            End If
        End While

        'Calculate Count Y for Grid 
        CountY = CInt(Math.Ceiling(CDbl(x1)) + Math.Ceiling(CDbl(y1)))
        CountYPlus = CInt(Math.Ceiling(CDbl(x1)))
        ' When all sums are zero, this still gives one row above zero, so ShowGrid never divides
        ' by zero.
        If CountY < 1 Then
            CountY = 1
            CountYPlus = 1
        End If

    End Sub

    Private Sub Form4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        ' The data is recomputed only while the settings panel is hidden; repaints during editing
        ' reuse the previous data and scale.
        If ReportSet.Visible = False Then
            Me.SuspendLayout()
            ShowHeader()
            DataPrepare()
            ShowGrid(e)
            ShowData(e)
            FinishDraw(e)
            Me.ResumeLayout()
        Else
            Me.SuspendLayout()
            ShowHeader()
            ShowGrid(e)
            ShowData(e)
            FinishDraw(e)
            Me.ResumeLayout()
        End If
    End Sub
    Private Sub ShowHeader()
        LinkLabel3.Text = ReportSet.Date1.Value.ToString("MMM yyyy")
        LinkLabel4.Text = ReportSet.Date2.Value.ToString("MMM yyyy")
    End Sub
    ''' <summary>
    ''' Uses the screen's working area rather than the client size, so the layout follows the
    ''' screen, not the window.
    ''' </summary>
    Private Sub Form4_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        MaxX = Screen.PrimaryScreen.WorkingArea.Width
        MaxY = Screen.PrimaryScreen.WorkingArea.Height
        Invalidate()
    End Sub

    ''' <summary>
    ''' Cancels the close so the form instance survives, and hands control back to Form11.
    ''' </summary>
    Private Sub Form4_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = True
        Form11.Visible = True
        Me.Visible = False
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Form11.Visible = True
        Me.Visible = False
    End Sub

    Private Sub Form4_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        ReportSet.Visible = False
    End Sub

    Private Sub ShowReportSet(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click, LinkLabel2.Click, LinkLabel3.Click, LinkLabel4.Click, MenuItem2.Click
        ReportSet.Visible = True
    End Sub

    ''' <summary>
    ''' Hides the panel and calls Refresh, which repaints at once; because ReportSet is now hidden,
    ''' that Paint reruns DataPrepare with the edited dates.
    ''' </summary>
    Private Sub ReportSet_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportSet.LostFocus
        ReportSet.Visible = False
        ShowHeader()
        Me.Refresh()
    End Sub
End Class
