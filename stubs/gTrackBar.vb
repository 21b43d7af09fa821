' Stand-in for the outside gTrackBar slider control, which no package serves: a small working
' slider with the members that Form1.Designer.vb sets. It paints a track and a knob at Value and
' sets Value from the left mouse button before the MouseDown/MouseUp events reach the form.
Namespace gTrackBar

    Public Class ColorLinearGradient
        Public Property ColorA As Color = Color.Silver
        Public Property ColorB As Color = Color.DarkGray
    End Class

    Public Class gTrackBar
        Inherits Control

        Public Enum eValueDivisor
            e1 = 1
            e10 = 10
            e100 = 100
            e1000 = 1000
        End Enum

        Private _value As Integer
        Private _maxValue As Integer = 100
        Private _orientation As Orientation = Orientation.Horizontal

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Public Property BorderColor As Color = Color.Transparent
        Public Property FloatValue As Boolean = True
        Public Property FloatValueFont As Font = New Font("Arial", 8.0!)
        Public Property JumpToMouse As Boolean
        Public Property Label As String
        Public Property LabelAlighnment As StringAlignment = StringAlignment.Near
        Public Property LabelShow As Boolean
        Public Property ShowFocus As Boolean = True
        Public Property SliderSize As Size = New Size(10, 20)
        Public Property SliderColorHigh As New ColorLinearGradient
        Public Property SliderColorLow As New ColorLinearGradient With {.ColorA = Color.DeepSkyBlue, .ColorB = Color.Aqua}
        Public Property SliderWidthHigh As Single = 1.0!
        Public Property SliderWidthLow As Single = 1.0!
        Public Property TickThickness As Single = 1.0!
        ''' <summary>
        ''' ValueAdjusted is only a stored value here, and setting Value never updates it, whereas
        ''' the real gTrackBar derives it from Value and ValueDivisor.
        ''' </summary>
        Public Property ValueAdjusted As Single
        Public Property ValueDivisor As eValueDivisor = eValueDivisor.e1
        Public Property ValueStrFormat As String

        Public Property MaxValue As Integer
            Get
                Return _maxValue
            End Get
            Set(ByVal value As Integer)
                _maxValue = Math.Max(0, value)
                Me.Value = _value
            End Set
        End Property

        Public Property Value As Integer
            Get
                Return _value
            End Get
            Set(ByVal value As Integer)
                ' Setting Value here only clamps it to the range 0 to MaxValue and repaints. The
                ' stub has no MinValue and raises no ValueChanged event, both of which the real
                ' control provides.
                _value = Math.Min(Math.Max(0, value), _maxValue)
                Invalidate()
            End Set
        End Property

        Public Property Orientation As Orientation
            Get
                Return _orientation
            End Get
            Set(ByVal value As Orientation)
                _orientation = value
                Invalidate()
            End Set
        End Property

        ' The track runs along the control, less a label line when one is shown.
        Private Function TrackArea() As Rectangle
            Dim r = ClientRectangle
            If LabelShow Then r = New Rectangle(r.X, r.Y + Font.Height, r.Width, r.Height - Font.Height)
            Return r
        End Function

        Private Function ValueAt(ByVal p As Point) As Integer
            Dim r = TrackArea()
            Dim fraction As Double
            If _orientation = Orientation.Vertical Then
                fraction = (r.Bottom - p.Y) / Math.Max(1, r.Height)
            Else
                fraction = (p.X - r.X) / Math.Max(1, r.Width)
            End If
            Return CInt(Math.Round(Math.Min(Math.Max(fraction, 0), 1) * _maxValue))
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then Value = ValueAt(e.Location)
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then Value = ValueAt(e.Location)
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then Value = ValueAt(e.Location)
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r = TrackArea()
            Dim fraction = If(_maxValue = 0, 0, _value / _maxValue)
            Dim knob, low, track As Rectangle
            If _orientation = Orientation.Vertical Then
                Dim y = r.Bottom - CInt(fraction * r.Height)
                track = New Rectangle(r.X + r.Width \ 2 - 2, r.Y, 4, r.Height)
                low = New Rectangle(r.X + r.Width \ 2 - 2, y, 4, r.Bottom - y)
                knob = New Rectangle(r.X + (r.Width - SliderSize.Height) \ 2, y - SliderSize.Width \ 2, SliderSize.Height, SliderSize.Width)
            Else
                Dim x = r.X + CInt(fraction * r.Width)
                track = New Rectangle(r.X, r.Y + r.Height \ 2 - 2, r.Width, 4)
                low = New Rectangle(r.X, r.Y + r.Height \ 2 - 2, x - r.X, 4)
                knob = New Rectangle(x - SliderSize.Width \ 2, r.Y + (r.Height - SliderSize.Height) \ 2, SliderSize.Width, SliderSize.Height)
            End If
            Using high As New SolidBrush(SliderColorHigh.ColorA), lowBrush As New SolidBrush(SliderColorLow.ColorA)
                e.Graphics.FillRectangle(high, track)
                e.Graphics.FillRectangle(lowBrush, low)
            End Using
            e.Graphics.FillRectangle(SystemBrushes.ControlDark, knob)
            If LabelShow AndAlso Label IsNot Nothing Then
                Using format As New StringFormat With {.Alignment = LabelAlighnment}
                    e.Graphics.DrawString(Label, Font, SystemBrushes.ControlText, New RectangleF(0, 0, Width, Font.Height), format)
                End Using
            End If
        End Sub
    End Class
End Namespace
