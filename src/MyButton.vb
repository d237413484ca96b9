''' <summary>
''' A drawn button: ButtonText centred in a frame, on grey when GrayBackground is set.
''' </summary>
Public Class MyButton
    Inherits Control

    ''' <summary>
    ''' Starts empty, so a button with no text set draws only its frame.
    ''' </summary>
    Private MyButtonText As String = ""
    Private MyGrayBackground As Boolean

    Public Property ButtonText() As String
        Get
            Return MyButtonText
        End Get
        Set(ByVal value As String)
            MyButtonText = value
            ' Invalidate queues a repaint, so the new value shows at once.
            Me.Invalidate()
        End Set
    End Property

    Public Property GrayBackground() As Boolean
        Get
            Return MyGrayBackground
        End Get
        Set(ByVal value As Boolean)
            MyGrayBackground = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim Fill As Color = Color.White
        If MyGrayBackground Then
            Fill = Color.LightGray
        End If
        e.Graphics.Clear(Fill)
        ' Width - 1 and Height - 1 keep the frame's right and bottom edges inside the control.
        e.Graphics.DrawRectangle(Pens.Black, 0, 0, Me.Width - 1, Me.Height - 1)
        Dim TextSize As SizeF = e.Graphics.MeasureString(MyButtonText, Me.Font)
        Using TextBrush As New SolidBrush(Me.ForeColor)
            ' Halving the spare space centres the text: on a 70 by 23 button with text 30 by 13,
            ' it is drawn at (20, 5).
            e.Graphics.DrawString(MyButtonText, Me.Font, TextBrush, _
                (Me.Width - TextSize.Width) / 2, (Me.Height - TextSize.Height) / 2)
        End Using
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        ' The button takes focus on a press before MouseDown is raised.
        Me.Focus()
        MyBase.OnMouseDown(e)
    End Sub

End Class
