Option Explicit Off
Option Strict Off
Imports System.Globalization.DateTimeFormatInfo
Imports System.Globalization.CultureInfo
Imports System.globalization.dateTimeStyles
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Math
Public Class Form13

    'Page Resolution data holders
    Dim AddX As Integer = 13
    Dim AddY As Integer = 8
    Dim ColumnW As Integer
    Dim MaxX, MaxY As Integer 'Screen Resolution
    Dim CountY As Integer 'Row Count
    Dim CountYPlus As Integer 'if min in the below zero max is positive then Row Count represent the full range, countYPlus represents region above zero 
    Dim StartX, StartY, ZeroY, EndX, EndY As Integer

    'Variables regarding data handling 
    Dim DataArray(1) As Integer
    Dim MaxSum, MinSum As Integer
    Dim CountDays As Integer

    'Variables regarding elements of the page
    Dim GrayPen As New Pen(Color.LightGray, 1)
    Dim BlackPen As New Pen(Color.Black, 1)
    Dim GreenPen As New Pen(Color.Green, 1)
    Dim BluePen As New Pen(Color.Blue, 1)
    Dim RedPen As New Pen(Color.Red, 1)
    Dim OneRowHeight As Integer
    Dim Multiplier As Integer
    Dim GridFont As New Font("Tahoma", 7, FontStyle.Regular)
    'Variables regarding the selected account
    Dim AccID As Integer

    ''' <summary>
    ''' Width sets both sides of the filled square.
    ''' </summary>
    Private Sub DrawColorRectangle(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal MyColor As Color, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim MyBrush As New SolidBrush(MyColor)
        Dim p1, p2, p3, p4 As New Point
        p1 = New Point(x, y)
        p2 = New Point(x + width, y)
        p3 = New Point(x + width, y + width)
        p4 = New Point(x, y + width)
        Dim points As Point() = {p1, p2, p3, p4}
        e.Graphics.FillPolygon(MyBrush, points)
        MyBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Needs DataPrepare to have set CountY, CountYPlus and Multiplier, and must run before
    ''' ShowData, which reads the StartX, EndX, StartY, ZeroY and OneRowHeight set here. Y grows
    ''' downward, so StartY is the bottom of the grid and EndY the top.
    ''' </summary>
    Private Sub ShowGrid(ByVal e As System.Windows.Forms.PaintEventArgs)
        'this sub also determines the position of columns: StartX, EndX, StartY,EndY, and ZeroY 
        Dim points As Point() 'coordinates of the area where the grid will be drawn
        Dim BackBrush As SolidBrush 'Brush to draw the grid area (fill it with specific color)
        Dim GridColorBrush As SolidBrush 'Brush to draw the text inside the grid
        Dim GridColorPen As Pen
        Dim GrayPen As Pen
        Dim p1, p2, p3, p4 As Point 'set of temporary coordinates for drawing the grid area
        Dim TextLenght As Integer 'Holds the maximum width in pixel for the longest number on the grid
        Dim TextHeight As Integer 'Holds the maximum heght in pixel for the largest digit on the grid
        Dim TextString As String
        Dim StringWidth As SizeF
        Dim GLI As Integer 'Get Legend Interval
        Dim RowInterval As Integer

        'Check width 
        GridColorBrush = New SolidBrush(Color.Black)

        TextString = "-9999"
        StringWidth = e.Graphics.MeasureString(TextString, GridFont)
        TextLenght = StringWidth.Width * 1.1
        StartX = TextLenght + 5
        EndX = MaxX - (0.1 * MaxX)

        EndY = MaxY / 5
        ' Leaves room below the grid for two text lines and the date labels, with a larger gap on
        ' screens over 320 pixels in either direction.
        If MaxX > 320 Or MaxY > 320 Then StartY = MaxY - 10 - 2 * StringWidth.Height - 52 Else StartY = MaxY - 10 - 2 * StringWidth.Height - 26
        TextHeight = StringWidth.Height
        p1 = New Point(0, EndY)
        p2 = New Point(MaxX, EndY)
        p3 = New Point(MaxX, StartY)
        p4 = New Point(0, StartY)
        points = {p1, p2, p3, p4}
        BackBrush = New SolidBrush(Color.White)
        e.Graphics.FillPolygon(BackBrush, points)
        GrayPen = New Pen(Color.LightGray, 1)
        GridColorPen = New Pen(Color.Black)

        ' OneRowHeight is rounded to whole pixels, so EndY is recomputed to make the grid exactly
        ' CountY rows tall. Example: StartY 200, EndY 53, CountY 10 gives 14.7, rounded to 15, and
        ' EndY becomes 50.
        OneRowHeight = (StartY - EndY) / CountY
        EndY = StartY - OneRowHeight * CountY
        ZeroY = EndY + CountYPlus * OneRowHeight

        For i As Integer = 0 To CountY
            e.Graphics.DrawLine(GrayPen, StartX, StartY - i * OneRowHeight, EndX, StartY - i * OneRowHeight)
            e.Graphics.DrawLine(GridColorPen, StartX - 3, StartY - i * OneRowHeight, StartX, StartY - i * OneRowHeight)
        Next

        e.Graphics.DrawLine(GridColorPen, StartX, StartY, StartX, EndY)
        e.Graphics.DrawLine(GridColorPen, StartX, ZeroY, EndX, ZeroY)
        e.Graphics.DrawLine(GridColorPen, StartX, StartY, EndX, StartY)

        'Drawing the Numbers
        TextString = "00.00"
        StringWidth = e.Graphics.MeasureString(TextString, GridFont)
        TextLenght = StringWidth.Width * 1.1
        TextHeight = StringWidth.Height * 1.1

        'RowInterval=Show only every x line row
        RowInterval = Ceiling(TextHeight / OneRowHeight)
        GLI = 100
        TextString = ""
        ' 100000 and 100000000 are 1000 and 1000000 times the base divisor 100, matching the
        ' captions.
        If Multiplier >= 100000 And Multiplier < 100000000 Then
            GLI = 100000
            TextString = "In thousand"
        ElseIf Multiplier >= 100000000 Then
            GLI = 100000000
            TextString = "In million"
        End If
        If TextString <> "" Then
            StringWidth = e.Graphics.MeasureString(TextString, GridFont)
            TextHeight = StringWidth.Height
            Dim TextX As Integer = 10
            Dim TextY As Integer = ReportSet.Top
            e.Graphics.DrawString(TextString, GridFont, GridColorBrush, TextX, TextY)
        End If

        For i As Integer = CountYPlus - CountY To CountYPlus
            If (i Mod RowInterval) = 0 Then
                ' Example: i = 3, Multiplier 500, GLI 100 gives label 15; CInt rounds, so small
                ' multipliers can repeat a label.
                TextString = CInt((i * Multiplier) / GLI)
                StringWidth = e.Graphics.MeasureString(TextString, GridFont)
                TextLenght = StringWidth.Width * 1.1
                TextHeight = StringWidth.Height
                Dim TextX As Integer = StartX - TextLenght - 3
                Dim TextY As Integer = ZeroY - i * OneRowHeight - 0.5 * TextHeight
                ' With all balances zero, row 1 exists only because DataPrepare forced CountY to
                ' 1, so its label is left out.
                If MaxSum = 0 And MinSum = 0 And i = 1 Then 'If no data row found do not draw anything
                Else
                    e.Graphics.DrawString(TextString, GridFont, GridColorBrush, TextX, TextY)
                End If
            End If
        Next
        BackBrush.Dispose()
        GrayPen.Dispose()
        GridColorPen.Dispose()
        GridColorBrush.Dispose()

    End Sub

    Private Sub FinishDraw(ByVal e As System.Windows.Forms.PaintEventArgs)
        e.Graphics.DrawLine(BlackPen, StartX, ZeroY, EndX, ZeroY)
    End Sub

    Private Sub ShowData(ByVal e As System.Windows.Forms.PaintEventArgs)
        'Determine Label Intervalls
        Dim DayNum As Integer
        Dim DayCoor As Integer
        Dim DayNumLabel As Integer
        Dim CoorX As Integer
        Dim CoorY As Integer
        Dim CoorXLabel As Integer
        Dim TextLabel As String
        Dim TextLabelSize As SizeF
        Dim TextLenght, TextHeight As Integer
        Dim ColorBrush As SolidBrush
        Dim GridColor As Color
        Dim AxisLabelX, AxisLabelDate1, AxisLabelDate2 As DateTime
        Dim VerticalLines As Boolean
        Dim points() As Point
        GridColor = Nothing

        Dim LabelPrototype As String = "00.00.00"
        Dim RectangleLine As Pen
        Dim grid_far_right_boundary, previous_CoorY As Int32

        Dim GridInterval() = New Int32() {1, 2, 5, 10, 15, 30, 60, 90, 180, 360}
        Dim DateStart As DateTime
        Dim IntervalIndex As Int32
        DateStart = DateSerial(Year(ReportSet.Date1.Value), Month(ReportSet.Date1.Value), 1)
        'determine the grid line interval
        IntervalIndex = 0
        ' Picks the smallest step in days whose span is at least 4 pixels wide. Example: 200
        ' pixels and 366 days give 0.55, 1.09 and 2.7 pixels for 1, 2 and 5 days, so GridShow is
        ' 10.
        While (GridInterval(IntervalIndex) * (EndX - StartX)) / CountDays < 4
            IntervalIndex = IntervalIndex + 1
        End While

        Dim GridShow As Int32 = GridInterval(IntervalIndex)
        ' Holds pixels per GridShow days; the DayNum / GridShow division below turns it back into
        ' a per-day scale, so X stays proportional to the day number whatever step is used.
        Dim DistancePerDay As Double = ((EndX - StartX) * GridShow) / CountDays

        TextLabelSize = e.Graphics.MeasureString(LabelPrototype, GridFont)
        TextLenght = TextLabelSize.Width * 1.1
        TextHeight = TextLabelSize.Height * 1.1

        'DayNumLabel is the number of days when the labels are shown (Different on an yearly, monthly or daily basis)
        'Multiply labels is depending the number of days is shown.
        If CountDays < 40 Then DayNumLabel = 1 Else If CountDays < 100 Then DayNumLabel = 2 Else If CountDays < 370 Then DayNumLabel = 3 Else DayNumLabel = 4
        'DayNumLabel is usd to prevent overwriting of labels
        TextLenght = TextLabelSize.Width
        GridColor = Color.FromArgb(70, 185, 70)
        RectangleLine = New Pen(GridColor)
        grid_far_right_boundary = StartX
        ' -1 makes the first segment flat at the first point's height.
        previous_CoorY = -1

        DayNum = 0
        While DayNum <= CountDays 'For each data print a vertical and horizintal line with a point in the and of it

            ' OneRowHeight / Multiplier is floating-point division, so balances below one
            ' Multiplier still move the point.
            DayCoor = DataArray(DayNum) * (OneRowHeight / Multiplier) 'Calculate the distance of point from the 0 point on Y venue
            CoorY = ZeroY - DayCoor 'Calculate the Y coordinate of the point
            CoorX = StartX + Floor(DayNum / GridShow * DistancePerDay)
            If previous_CoorY = -1 Then previous_CoorY = CoorY

            ' Each step is a horizontal line at the old balance up to the new X, then a vertical
            ' jump to the new balance; every line is drawn twice one pixel apart for a two-pixel
            ' stroke.
            e.Graphics.DrawLine(RectangleLine, grid_far_right_boundary, previous_CoorY, CoorX, previous_CoorY)
            e.Graphics.DrawLine(RectangleLine, grid_far_right_boundary, previous_CoorY + 1, CoorX, previous_CoorY + 1)
            e.Graphics.DrawLine(RectangleLine, CoorX, previous_CoorY, CoorX, CoorY)
            e.Graphics.DrawLine(RectangleLine, CoorX + 1, previous_CoorY, CoorX + 1, CoorY)

            'Prepare for printing the label below the X Venue
            VerticalLines = False
            ' DayNumLabel came from CountDays: under 40 days a sampled DayNum divisible by 10 gets
            ' a long tick and label, under 100 each first of month, under 370 every third month
            ' counted from DateStart's month, otherwise every twelfth.
            If DayNumLabel = 1 Then 'Day Option
                If DayNum Mod 10 = 0 Then VerticalLines = True
            ElseIf DayNumLabel = 2 Then 'Month Option
                AxisLabelDate1 = DateStart.AddDays(DayNum)
                If AxisLabelDate1.Day = 1 Then VerticalLines = True
            ElseIf DayNumLabel = 3 Then 'Quarter Option
                AxisLabelDate1 = DateStart.AddDays(DayNum)
                If AxisLabelDate1.Day = 1 And ((AxisLabelDate1.Year * 12) + AxisLabelDate1.Month - (DateStart.Year * 12) - DateStart.Month) Mod 3 = 0 Then VerticalLines = True
            ElseIf DayNumLabel = 4 Then 'Year Option
                AxisLabelDate1 = DateStart.AddDays(DayNum)
                If AxisLabelDate1.Day = 1 And ((AxisLabelDate1.Year * 12) + AxisLabelDate1.Month - (DateStart.Year * 12) - DateStart.Month) Mod 12 = 0 Then VerticalLines = True
            End If

            'Vertical lines are drawn where needed
            points = New Point() {New Point(CoorX, StartY), New Point(CoorX, StartY + IIf(VerticalLines, 5, 3))}
            e.Graphics.DrawLines(BlackPen, points)

            'Print Labels 
            If VerticalLines Then
                CoorXLabel = CoorX
                ColorBrush = New SolidBrush(Color.Black)
                If GridShow <= 15 Then
                    TextLabel = DateStart.AddDays(DayNum) 'Day Option
                Else
                    TextLabel = Microsoft.VisualBasic.Strings.Format(DateStart.AddDays(DayNum), "MM/yyyy")
                End If
                CoorXLabel = CoorXLabel - (e.Graphics.MeasureString(TextLabel, GridFont).Width / 2)
                e.Graphics.DrawString(TextLabel, GridFont, ColorBrush, CoorXLabel, StartY + 3)
                ColorBrush.Dispose()
            End If
            '------------end of the printing ---------------

            grid_far_right_boundary = CoorX
            previous_CoorY = CoorY
            '--
            Select Case GridShow

                Case Is = 1
                    DayNum = DayNum + 1

                Case Is = 2
                    DayNum = DayNum + 2

                    ' A sample on the last day of a month moves on to the first of the next.
                    If Month(DateStart.AddDays(DayNum + 1)) <> Month(DateStart.AddDays(DayNum)) Then
                        DayNum = DayNum + 1
                    End If

                Case Is = 5
                    DayNum = DayNum + 5
                    ' When the next full step would cross into another month, the sample walks
                    ' forward to that month's first day, so month ticks land on a sample.
                    If Month(DateStart.AddDays(DayNum + 4)) <> Month(DateStart.AddDays(DayNum)) Then
                        Do While Month(DateStart.AddDays(DayNum - 1)) = Month(DateStart.AddDays(DayNum))
                            DayNum = DayNum + 1
                        Loop
                    End If


                Case Is = 10
                    DayNum = DayNum + 10
                    ' Example from 1 Mar: samples at 1, 11 and 21 Mar, then 1 Apr instead of 31
                    ' Mar.
                    If Month(DateStart.AddDays(DayNum + 9)) <> Month(DateStart.AddDays(DayNum)) Then
                        Do While Month(DateStart.AddDays(DayNum - 1)) = Month(DateStart.AddDays(DayNum))
                            DayNum = DayNum + 1
                        Loop
                    End If


                Case Is = 15
                    DayNum = DayNum + 15
                    If Month(DateStart.AddDays(DayNum + 14)) <> Month(DateStart.AddDays(DayNum)) Then
                        Do While Month(DateStart.AddDays(DayNum - 1)) = Month(DateStart.AddDays(DayNum))
                            DayNum = DayNum + 1
                        Loop
                    End If

                Case Is = 30
                    AxisLabelX = DateStart.AddDays(DayNum)
                    'if grid showing change is around 30 days whether at 2% or 15 days at 4% the next number will jump according the number of days in the month
                    AxisLabelDate2 = AxisLabelX.AddMonths(1)
                    DayNum = DayNum + DateDiff(DateInterval.Day, DateStart.AddDays(DayNum), AxisLabelDate2)

                Case Is = 60
                    AxisLabelX = DateStart.AddDays(DayNum)
                    AxisLabelDate2 = AxisLabelX.AddMonths(2)
                    DayNum = DayNum + DateDiff(DateInterval.Day, DateStart.AddDays(DayNum), AxisLabelDate2)

                Case Is = 90
                    AxisLabelX = DateStart.AddDays(DayNum)
                    AxisLabelDate2 = AxisLabelX.AddMonths(3)
                    DayNum = DayNum + DateDiff(DateInterval.Day, DateStart.AddDays(DayNum), AxisLabelDate2)

                Case Is = 180
                    AxisLabelX = DateStart.AddDays(DayNum)
                    AxisLabelDate2 = AxisLabelX.AddMonths(6)
                    DayNum = DayNum + DateDiff(DateInterval.Day, DateStart.AddDays(DayNum), AxisLabelDate2)

                Case Is = 360
                    AxisLabelX = DateStart.AddDays(DayNum)
                    AxisLabelDate2 = AxisLabelX.AddMonths(12)
                    DayNum = DayNum + DateDiff(DateInterval.Day, DateStart.AddDays(DayNum), AxisLabelDate2)
            End Select
        End While
        RectangleLine.Dispose()
    End Sub

    Private Sub Form13_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.WindowState = FormWindowState.Maximized
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi

        'Set Page Resolution Counters
        MaxX = Screen.PrimaryScreen.WorkingArea.Width
        MaxY = Screen.PrimaryScreen.WorkingArea.Height
        ' ShowGrid also places the scale caption at this Top.
        ReportSet.Left = (MaxX - ReportSet.Width) / 2
        ReportSet.Top = MaxY / 10

        Me.SuspendLayout()
        'Get Account Settings and General Solo Data
        Try
            ' Non-numeric account text gives -1, which DataPrepare then uses as the account
            ' filter.
            AccID = CInt(Form1.AccID.Text)
        Catch ex As Exception
            AccID = -1
        End Try

        AccReq.SetAccountReq(Form1.AccID.Text)
        CurrencySign.SetAccountCurrency(AccID)

        ' Every activation resets the range to the current calendar month, replacing a range
        ' chosen earlier.
        ReportSet.Date1.Value = DateSerial(Today.Year, Today.Month, 1)
        ReportSet.Date2.Value = DateSerial(Today.Year, Today.Month, 1).AddMonths(1).AddDays(-1)
        ReportSet.ComboBox1.SelectedIndex = 0
        Me.Invalidate()
        Me.ResumeLayout()


    End Sub

    ''' <summary>
    ''' Builds DataArray for the whole months spanned by Date1 and Date2: index 0 holds the opening
    ''' balance, index k the closing balance of the k-th day from the first of Date1's month. Also
    ''' sets CountDays, MaxSum, MinSum, Multiplier, CountY and CountYPlus for ShowGrid and ShowData.
    ''' </summary>
    Public Sub DataPrepare()
        'Data with no change between the days will be -1 and will be overwritten by the sub.
        'Go through each data stored that is in between the two dates and if there are more modification on the same date 
        'group then calculate which is the last modification (by dateDiff day count). This number will be stored.
        'Only in the end of the array overwriting can happen

        Dim j As Integer
        Dim Datum1, Datum0, Datum2 As DateTime
        Dim MoveID, InValue, Max0, Max1 As Integer

        Datum1 = DateSerial(Year(ReportSet.Date1.Value), Month(ReportSet.Date1.Value), 1)
        Datum2 = DateSerial(Year(ReportSet.Date2.Value), Month(ReportSet.Date2.Value), 1)
        Datum2 = Datum2.AddMonths(1)

        ' Datum2 is the first day after the range, so the +1 leaves one slot past the last day.
        ' Example: 1 Mar to 31 Mar gives DateDiff 31, CountDays 32, indexes 0 to 32.
        CountDays = Math.Max(DateDiff(DateInterval.Day, Datum1, Datum2) + 1, 1)
        ReDim DataArray(CountDays)

        ' -1 marks a day with no movement; it is replaced below by a movement ID or by the carried
        ' balance.
        For k As Integer = 0 To CountDays
            DataArray(k) = -1
        Next

        Dim Pointer As DataSet1.ArcMoveRow
        Dim DataCount As Integer
        Dim i As Integer

        i = 0
        DataCount = Form1.DataSet11.ArcMove.Count()
        Datum0 = DateSerial(1980, 1, 1)
        MoveID = -1

        For i = 0 To DataCount - 1
            Pointer = Form1.DataSet11.ArcMove(i)


            If Pointer.d_Date >= Datum1 And Pointer.d_Date < Datum2 And Pointer.i_Account = AccID Then
                ' The +1 keeps index 0 for the opening balance, so Datum1 itself lands at index 1.
                j = DateDiff(DateInterval.Day, Datum1, Pointer.d_Date) + 1
                ' With several movements on one day, the one with the highest ID supplies that
                ' day's balance.
                If DataArray(j) < Pointer.ID Then DataArray(j) = Pointer.ID
            End If
            ' The opening balance comes from the latest-dated movement before Datum1 and not
            ' before 1980, with the highest ID breaking ties on that date; with none it is 0.
            If Pointer.d_Date >= Datum0 And Pointer.d_Date < Datum1 And Pointer.i_Account = AccID Then
                If Pointer.d_Date = Datum0 Then
                    If Pointer.ID > MoveID Then MoveID = Pointer.ID
                Else
                    If Pointer.d_Date > Datum0 Then
                        Datum0 = Pointer.d_Date
                        MoveID = Pointer.ID
                    End If
                End If
            End If
        Next

        If MoveID >= 0 Then InValue = Form1.DataSet11.ArcMove.FindByID(MoveID).i_OutSaldo
        DataArray(0) = InValue
        ' Days without a movement repeat the previous balance, which draws the flat parts of the
        ' step line.
        For i = 1 To CountDays
            If Not DataArray(i) = -1 Then
                InValue = Form1.DataSet11.ArcMove.FindByID(DataArray(i)).i_OutSaldo
                DataArray(i) = InValue
            Else
                DataArray(i) = InValue
            End If
        Next

        ' Both start at 0, so the scaled range always includes the zero line even when every
        ' balance has the same sign.
        MaxSum = 0 : MinSum = 0
        For i = 0 To CountDays
            MinSum = System.Math.Min(MinSum, DataArray(i))
            MaxSum = System.Math.Max(MaxSum, DataArray(i))
        Next

        '------------------------------------------------------------------------------------------------------
        'Modify the Multiplier and recalculate current Sums to fit. Do not increase more than 10 Row (Lines)
        '------------------------------------------------------------------------------------------------------

        Max0 = MaxSum : Max1 = Abs(MinSum)
        ' j and i keep the unscaled top and bottom, so each pass rescales from the originals
        ' rather than from rounded values.
        j = Max0 : i = Max1 : Multiplier = 1
        ' Grows Multiplier by 2, 5 or 10, taking the first factor that brings the row count under
        ' 10. Example: MaxSum 3400, MinSum 0 gives x10 (340), x10 (34), then x5, so Multiplier is
        ' 500 and ceil(6.8) = 7 rows.
        While (Ceiling(Max0) + Ceiling(Max1)) >= 10
            If Ceiling(Max0 / 2) + Ceiling(Max1 / 2) < 10 Then
                Multiplier = Multiplier * 2
                Max0 = Ceiling(j / Multiplier)
                Max1 = Ceiling(i / Multiplier)
            ElseIf Ceiling(Max0 / 5) + Ceiling(Max1 / 5) < 10 Then
                Multiplier = Multiplier * 5
                Max0 = Ceiling(j / Multiplier)
                Max1 = Ceiling(i / Multiplier)
            Else
                Multiplier = Multiplier * 10
                Max0 = Ceiling(j / Multiplier)
                Max1 = Ceiling(i / Multiplier)
            End If
        End While
        CountY = Ceiling(Max0) + Ceiling(Max1)
        CountYPlus = Ceiling(Max0)
        ' All-zero data would give no rows and a division by zero in ShowGrid; one row above the
        ' zero line is kept instead.
        If CountY < 1 Then CountY = 1 : CountYPlus = 1

    End Sub

    Private Sub Form13_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' While the settings panel is open the previous DataArray and scale are reused; new dates
        ' take effect once LostFocus hides the panel and repaints. Otherwise every repaint rescans
        ' all ArcMove rows.
        If ReportSet.Visible = False Then
            Me.SuspendLayout()
            ShowHeader() 'Show report Heder
            DataPrepare() 'prepare the report 
            ShowGrid(e) 'Draw the Grid
            ShowData(e) 'Draw Data into Graph
            FinishDraw(e) 'Finishing the Draws
            Me.ResumeLayout()
        Else
            Me.SuspendLayout()
            ShowHeader() 'Show report Heder
            ShowGrid(e) 'Draw the Grid
            ShowData(e) 'Draw Data into Graph
            FinishDraw(e) 'Finishing the Draws
            Me.ResumeLayout()
        End If
    End Sub

    Private Sub ShowHeader()

        LinkLabel3.Text = ReportSet.Date1.Value.ToString("MMM yyyy")
        LinkLabel4.Text = ReportSet.Date2.Value.ToString("MMM yyyy")
    End Sub

    Private Sub Form13_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Drawing bounds follow the screen working area, not the client size.
        MaxX = Screen.PrimaryScreen.WorkingArea.Width
        MaxY = Screen.PrimaryScreen.WorkingArea.Height
        Me.Invalidate()

    End Sub
    'Handle Form close and keyboard input
    Private Sub Form13_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Closing only hides the form, so the instance and its fields persist for the next visit.
        e.Cancel = True
        Form11.Visible = True
        Me.Visible = False
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        'Go back to the main menu
        Form11.Visible = True
        Me.Visible = False
    End Sub

    Private Sub Form13_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ReportSet.Visible = False
    End Sub

    Private Sub ShowReportSet(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click, LinkLabel1.Click, LinkLabel2.Click, LinkLabel3.Click, LinkLabel4.Click

        ReportSet.Visible = True
    End Sub

    Private Sub ReportSet_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportSet.LostFocus
        ReportSet.Visible = False
        ShowHeader()
        Me.Refresh()
    End Sub

End Class
