' Draws a pie chart of one account's archived moves within a month range, grouped by top-level
' category, by category or by payee according to ReportType. Activation reads the account, resets
' the ReportSet dates to today and invalidates the form. Paint then runs DataPrepare (only while
' ReportSet is hidden), ShowGrid and ShowData in that order. DataPrepare fills DataArray and
' RecordsCount, and ShowGrid sets StartX, StartY and EndY, which ShowData needs to size and place
' the pie.
Imports System.ComponentModel
Imports System.Drawing
Public Class Form12
    ''' <summary>
    ''' MaxX comes from the screen working area, not the form. ShowGrid recomputes StartX, StartY
    ''' and EndY on each paint, with StartY as the lower edge of the band and EndY as the upper.
    ''' </summary>
    Dim MaxX, MaxY, StartX, StartY, ZeroY, EndX, EndY As Integer
    ''' <summary>
    ''' Columns per row: 0 is the ID or a special key, 1 is the signed summed amount, 2 is the share
    ''' in hundredths of a percent, and 3 is the slice angle in degrees. DataPrepare redimensions
    ''' it.
    ''' </summary>
    Dim DataArray(1, 4) As Integer
    ''' <summary>
    ''' After DataPrepare this holds the index of the last filled row, not a count, so it is -1 when
    ''' no moves match.
    ''' </summary>
    Dim RecordsCount As Integer
    Dim BlackPen As Pen = New Pen(Color.Black, 1)
    ''' <summary>
    ''' Set to -1 when the account text cannot be converted.
    ''' </summary>
    Dim AccID As Integer
    Public ReportType As Integer

    ''' <summary>
    ''' Paints a white band across the full width between EndY and StartY and centres StartX, the
    ''' pie's horizontal centre.
    ''' </summary>
    Private Sub ShowGrid(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim BackBrush As SolidBrush
        StartX = MaxX / 2
        StartY = ListView1.Top - 10
        EndY = LinkLabel2.Bottom + 10

        Dim MyPoint0 As New Point(0, EndY)
        Dim MyPoint1 As New Point(MaxX, EndY)
        Dim MyPoint2 As New Point(MaxX, StartY)
        Dim MyPoint3 As New Point(0, StartY)
        Dim MyPointArr As Point() = {MyPoint0, MyPoint1, MyPoint2, MyPoint3}
        BackBrush = New SolidBrush(Color.White)
        e.Graphics.FillPolygon(BackBrush, MyPointArr)
        BackBrush.Dispose()

    End Sub
    ''' <summary>
    ''' Draws the pie of rows 0 to RecordsCount, slice by slice from the angles in column 3, and
    ''' lists them with a square of the slice's colour. With RecordsCount -1 only the circle shows.
    ''' </summary>
    Private Sub ShowData(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Colors() As Color = {Color.Red, Color.Blue, Color.Green, Color.Orange, Color.Purple, Color.Gold, Color.Cyan, Color.Magenta, Color.Brown, Color.Gray}
        ' The pie fits the band height or the screen width, less a 10 pixel margin. For example,
        ' StartY 600, EndY 100 and MaxX 1280 give 490, and a top edge of (600+100-490)/2 = 105.
        Dim Diam As Integer = Math.Min(StartY - EndY, MaxX) - 10
        Dim PieRect As New Rectangle(StartX - Diam / 2, (StartY + EndY - Diam) / 2, Diam, Diam)
        ' GDI+ angles run clockwise from three o'clock, so -90 starts the first slice at twelve
        ' o'clock.
        Dim Angle As Integer = -90
        Dim Item As ListViewItem
        Dim ItemName As String
        ListView1.Items.Clear()
        ' Both lists are rebuilt together, so image index i matches row i.
        ImageList1.Images.Clear()
        For i As Integer = 0 To RecordsCount
            Using Slice As New SolidBrush(Colors(i Mod 10))
                e.Graphics.FillPie(Slice, PieRect, Angle, DataArray(i, 3))
            End Using
            Angle += DataArray(i, 3)
            ImageList1.Images.Add(CreateBitmap(16, Colors(i Mod 10)))
            ' The two keys DataPrepare gives to moves with no known category or payee.
            If DataArray(i, 0) = 999999 Then
                ItemName = "Other expense"
            ElseIf DataArray(i, 0) = 888888 Then
                ItemName = "Other income"
            ElseIf ReportType = 2 Then
                ItemName = Form1.DataSet11.Payee.FindByID(DataArray(i, 0)).s_Name
            Else
                ItemName = Form1.GetCategoryName(DataArray(i, 0))
            End If
            Item = New ListViewItem(ItemName)
            Item.ImageIndex = i
            ' Column 1 is in hundredths of a currency unit. It is formatted as currency, and then
            ' the account's symbol is removed.
            Item.SubItems.Add(Replace((DataArray(i, 1) / 100).ToString("C"), Form1.CurrencySymb, ""))
            ' Column 2 is in hundredths of a percent.
            Item.SubItems.Add((DataArray(i, 2) / 100).ToString("N2") & "%")
            ListView1.Items.Add(Item)
        Next
        e.Graphics.DrawEllipse(BlackPen, PieRect)
    End Sub
    ''' <summary>
    ''' Returns an i by i square filled with MyColor, used as a legend icon.
    ''' </summary>
    Public Function CreateBitmap(ByVal i As Integer, ByVal MyColor As Color) As Bitmap
        Dim Bmp As New Bitmap(i, i)
        Dim GrObj As Graphics = Graphics.FromImage(Bmp)
        GrObj.FillRectangle(New SolidBrush(MyColor), 0, 0, i, i)
        GrObj.Dispose()
        Return Bmp
    End Function
    ''' <summary>
    ''' Sums each matching move into Temp by ID, merges those sums into DataArray rows, sorts the
    ''' rows, and derives shares and angles whose total is forced to 360.
    ''' </summary>
    Sub DataPrepare()
        Dim i1, PayeeCount, CatCount, RecordsCount2 As Integer
        Dim DateIN As Date
        Dim i, j, i2, LastIndex As Integer
        Dim DateOUT As Date
        Dim CatID As Integer
        Dim ArcRec As DataSet1.ArcMoveRow
        Dim bSearchOK As Boolean
        Dim Temp(1) As Integer
        ' The range runs from the first day of Date1's month up to, but not including, the first
        ' day after Date2's month. For example, 15 Mar to 3 May covers 1 Mar to 1 Jun.
        DateIN = DateSerial(Year(ReportSet.Date1.Value), Month(ReportSet.Date1.Value), 1)
        DateOUT = DateSerial(Year(ReportSet.Date2.Value), Month(ReportSet.Date2.Value), 1)
        DateOUT = DateOUT.AddMonths(1)
        CatCount = Form1.DataSet11.Category.Count
        PayeeCount = Form1.DataSet11.Payee.Count
        RecordsCount = 0
        LastIndex = 0
        ' LastIndex becomes the highest ID, so Temp can be indexed directly by ID.
        If ReportType = 0 Or ReportType = 1 Then
            For i = 0 To CatCount - 1
                If Form1.DataSet11.Category(i).i_HiCat = -1 Then RecordsCount += 1
                If Form1.DataSet11.Category(i).ID > LastIndex Then LastIndex = Form1.DataSet11.Category(i).ID
            Next
        ElseIf ReportType = 2 Then
            RecordsCount = PayeeCount
            For i = 0 To PayeeCount - 1
                If Form1.DataSet11.Payee(i).ID > LastIndex Then LastIndex = Form1.DataSet11.Payee(i).ID
            Next
        End If
        If ReportType = 1 Then
            RecordsCount = CatCount
        End If
        ' Two rows beyond the counted records leave room for the unknown-expense and
        ' unknown-income rows.
        ReDim DataArray(RecordsCount + 2, 4)
        ' Slot LastIndex+1 collects negative sums whose ID is not found, and LastIndex+2 collects
        ' non-negative ones.
        ReDim Temp(LastIndex + 2)
        For i = 0 To LastIndex + 2
            Temp(i) = 0
        Next
        RecordsCount2 = Form1.DataSet11.ArcMove.Count
        For i = 0 To RecordsCount2 - 1
            ArcRec = Form1.DataSet11.ArcMove(i)
            If ArcRec.d_Date >= DateIN And ArcRec.d_Date < DateOUT And ArcRec.i_Account = AccID Then
                If ReportType = 0 Or ReportType = 1 Then
                    CatID = ArcRec.i_Category
                    ' If the lookup throws, the move goes to an unknown slot chosen by the sign of
                    ' its amount.
                    Try
                        i2 = Form1.DataSet11.Category.FindByID(CatID).ID
                    Catch ex As Exception
                        If ArcRec.i_Sum < 0 Then CatID = LastIndex + 1 Else CatID = LastIndex + 2
                    End Try
                ElseIf ReportType = 2 Then
                    CatID = ArcRec.i_Payee
                    Try
                        i2 = Form1.DataSet11.Payee.FindByID(CatID).ID
                    Catch ex As Exception
                        If ArcRec.i_Sum < 0 Then CatID = LastIndex + 1 Else CatID = LastIndex + 2
                    End Try
                End If
                ' Sums keep their sign, so income and expense under one ID offset each other.
                Temp(CatID) += ArcRec.i_Sum
            End If
        Next


        Dim RootID As Integer
        Dim ExtSum As Integer = -1

        ' The two unknown slots are excluded here and appended separately below.
        For i = 0 To LastIndex
            If Temp(i) <> 0 Then
                ' Type 0 folds a subcategory into its direct parent. A category whose i_HiCat is
                ' -1 is its own root.
                If ReportType = 0 Then
                    CatID = Form1.DataSet11.Category.FindByID(i).i_HiCat
                    If CatID = -1 Then RootID = Form1.DataSet11.Category.FindByID(i).ID Else RootID = Form1.DataSet11.Category.FindByID(i).i_HiCat
                ElseIf ReportType = 1 Then
                    RootID = i
                ElseIf ReportType = 2 Then
                    RootID = i
                End If

                bSearchOK = False
                If RootID >= 0 Then
                    Dim ii As Integer = 0
                    ' Linear search of the filled rows, so each root gets one row however many IDs
                    ' map to it.
                    While ii <= ExtSum And Not bSearchOK
                        If DataArray(ii, 0) = RootID Then
                            bSearchOK = True
                            DataArray(ii, 1) = DataArray(ii, 1) + Temp(i)
                        End If
                        ii += 1
                    End While

                    If Not bSearchOK Then
                        ExtSum = ExtSum + 1
                        DataArray(ExtSum, 0) = RootID
                        DataArray(ExtSum, 1) = Temp(i)
                    End If
                End If
            End If
        Next

        ' The unknown rows go after the known ones and are then sorted with them.
        If Temp(LastIndex + 1) <> 0 Then
            ExtSum = ExtSum + 1
            DataArray(ExtSum, 0) = 999999
            DataArray(ExtSum, 1) = Temp(LastIndex + 1)
        End If

        If Temp(LastIndex + 2) <> 0 Then
            ExtSum = ExtSum + 1
            DataArray(ExtSum, 0) = 888888
            DataArray(ExtSum, 1) = Temp(LastIndex + 2)
        End If

        ' Sorts rows by absolute amount, largest first, swapping columns 0 and 1 together. CatID
        ' serves only as the swap temporary here.
        For i = 0 To ExtSum
            For j = i + 1 To ExtSum
                If Math.Abs(DataArray(i, 1)) < Math.Abs(DataArray(j, 1)) Then
                    CatID = DataArray(i, 1)
                    DataArray(i, 1) = DataArray(j, 1)
                    DataArray(j, 1) = CatID

                    CatID = DataArray(i, 0)
                    DataArray(i, 0) = DataArray(j, 0)
                    DataArray(j, 0) = CatID
                End If
            Next
        Next

        RecordsCount = ExtSum

        ' CatID is reused as the total of absolute amounts, so each share is relative to all
        ' movement in either direction.
        CatID = 0
        For i = 0 To RecordsCount
            CatID = CatID + Math.Abs(DataArray(i, 1))
        Next

        For i = 0 To RecordsCount
            ' For example, 250 of 1000 gives 2500, which ShowData displays as 25.00%.
            DataArray(i, 2) = Math.Abs(DataArray(i, 1)) / CatID * 10000
            ' The angle is rounded up, with a minimum of 1 so tiny slices stay visible. For
            ' example, 1 of 1000 gives 0.36, so 1, and 250 of 1000 gives 90.
            DataArray(i, 3) = Math.Max(Math.Ceiling((Math.Abs(DataArray(i, 1)) / CatID) * 360), 1)
        Next

        LastIndex = 0
        For i = 0 To RecordsCount
            LastIndex = LastIndex + DataArray(i, 3)
        Next

        ' A shortfall goes entirely to the largest slice in row 0. An excess is removed one degree
        ' at a time in widening passes over rows 0..j, never touching the last row. For example,
        ' three rows of 121 (excess 3) become 119, 120, 121.
        If LastIndex < 360 Then
            DataArray(0, 3) = DataArray(0, 3) + 360 - LastIndex
        Else
            i1 = LastIndex - 360
            j = 0
            While i1 > 0
                For i = 0 To j
                    If i1 > 0 And i < RecordsCount Then
                        DataArray(i, 3) = DataArray(i, 3) - 1
                        i1 -= 1
                    End If
                Next
                j = j + 1
            End While
        End If

    End Sub

    ''' <summary>
    ''' Shows the chosen start and end months, such as "Mar 2024", on the header links.
    ''' </summary>
    Private Sub ShowHeader()
        LinkLabel3.Text = ReportSet.Date1.Value.ToString("MMM yyyy")
        LinkLabel4.Text = ReportSet.Date2.Value.ToString("MMM yyyy")
    End Sub
    ''' <summary>
    ''' While ReportSet is open, the chart is redrawn from the previous DataArray. DataPrepare runs
    ''' again only once it is hidden.
    ''' </summary>
    Private Sub Form12_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If Not ReportSet.Visible Then
            Me.SuspendLayout()
            ShowHeader()
            DataPrepare()
            ShowGrid(e)
            ShowData(e)
            Me.ResumeLayout()
        Else
            Me.SuspendLayout()
            ShowHeader()
            ShowGrid(e)
            ShowData(e)
            Me.ResumeLayout()
        End If
    End Sub

    ''' <summary>
    ''' Runs on each activation, so the dates and the combo box selection reset to today and 0 every
    ''' time the form regains activation.
    ''' </summary>
    Private Sub Form12_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.WindowState = FormWindowState.Maximized
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        MaxX = Screen.PrimaryScreen.WorkingArea.Width
        MaxY = Screen.PrimaryScreen.WorkingArea.Height
        ReportSet.Left = (MaxX - ReportSet.Width) / 2
        ReportSet.Top = MaxY / 10
        Me.SuspendLayout()
        Try
            ' The text converts implicitly to Integer. Non-numeric text throws and falls back to
            ' -1.
            AccID = Form1.AccID.Text
        Catch ex As Exception
            AccID = -1
        End Try
        AccReq.SetAccountReq(Form1.AccID.Text)
        CurrencySign.SetAccountCurrency(AccID)
        ReportSet.Date1.Value = Today
        ReportSet.Date2.Value = Today
        ReportSet.ComboBox1.SelectedIndex = 0
        Me.Invalidate()
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Reads the screen size, not the client size, then repaints.
    ''' </summary>
    Private Sub Form12_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        MaxX = Screen.PrimaryScreen.WorkingArea.Width
        MaxY = Screen.PrimaryScreen.WorkingArea.Height
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Closing is cancelled and the form is hidden instead, so the same instance is shown again
    ''' later.
    ''' </summary>
    Private Sub Form12_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        e.Cancel = True
        Form11.Visible = True
        Me.Visible = False
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Form11.Visible = True
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Every link label and MenuItem1 open the report settings.
    ''' </summary>
    Private Sub ShowReportSet(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click, LinkLabel4.Click, LinkLabel3.Click, LinkLabel2.Click, LinkLabel1.Click
        ReportSet.Visible = True
    End Sub

    ''' <summary>
    ''' Refresh repaints at once. With ReportSet now hidden, that paint runs DataPrepare with the
    ''' new dates.
    ''' </summary>
    Private Sub ReportSet_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportSet.LostFocus
        ReportSet.Visible = False
        ShowHeader()
        Me.Refresh()
    End Sub
End Class
