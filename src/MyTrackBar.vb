Imports System.Drawing.Drawing2D

' A drawn slider: a rounded border, a rounded thumb and its Text and Value.
Public Class MyTrackBar
    Inherits Control

    Public Event ValueChanged As EventHandler

    ''' <summary>
    ''' Kept between _Minimum and _Maximum by the Value setter, which the Minimum and Maximum
    ''' setters also call.
    ''' </summary>
    Private _Value As Integer
    Private _Minimum As Integer
    Private _Maximum As Integer = 10
    Private MouseIsOver As Boolean

    Public Property BorderRoundRectSize As New Size(8, 8)
    Public Property ThumbRoundRectSize As New Size(12, 12)
    Public Property TextColor As Color = Color.Black
    Public Property ShowTextAlways As Boolean
    Public Property DefaultValue As Integer
    Public Property SmallChange As UInteger = 1
    Public Property LargeChange As UInteger = 5
    ' 1 is a linear scale; larger values give more room to the low end.
    Public Property Logaritmicity As Single = 1
    Public Property TickStyle As TickStyle

    Public Sub New()
        ' All drawing is done in OnPaint, double-buffered; ResizeRedraw repaints on every resize
        ' and Selectable lets the bar take focus for keys.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer Or
                 ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
    End Sub

    Public Property Minimum As Integer
        Get
            Return _Minimum
        End Get
        Set(value As Integer)
            _Minimum = value
            ' The range never inverts: with 0..10, setting Minimum to 15 makes Maximum 15 too, and
            ' the reassignment below moves Value from 0 to 15 and raises ValueChanged.
            If _Maximum < value Then _Maximum = value
            Me.Value = _Value
        End Set
    End Property

    Public Property Maximum As Integer
        Get
            Return _Maximum
        End Get
        Set(value As Integer)
            _Maximum = value
            If _Minimum > value Then _Minimum = value
            Me.Value = _Value
        End Set
    End Property

    Public Property Value As Integer
        Get
            Return _Value
        End Get
        Set(value As Integer)
            value = Math.Max(_Minimum, Math.Min(_Maximum, value))
            ' An unchanged value raises nothing, so a ValueChanged handler that sets the same
            ' Value does not recurse.
            If value = _Value Then Exit Property
            _Value = value
            Invalidate()
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Set
    End Property

    ' The track runs between the thumb's half widths at each end.
    Private Function TrackLeft() As Integer
        ' For the default 12-wide thumb this is 12\2+2 = 8 pixels.
        Return ThumbRoundRectSize.Width \ 2 + 2
    End Function
    Private Function TrackWidth() As Integer
        ' At least 1, so XToValue never divides by zero on a very narrow bar; a width of 100 gives
        ' 84.
        Return Math.Max(1, Width - 2 * TrackLeft())
    End Function

    Private Function ValueToX(v As Integer) As Integer
        If _Maximum = _Minimum Then Return TrackLeft()
        Dim f As Double = (v - _Minimum) / (_Maximum - _Minimum)
        ' With range 0..100, Logaritmicity 2 and TrackWidth 84: v=25 gives f=0.25, f^0.5=0.5,
        ' x=8+42=50, so the first quarter of the values takes half the track.
        Return TrackLeft() + CInt(TrackWidth() * f ^ (1 / Logaritmicity))
    End Function

    Private Function XToValue(x As Integer) As Integer
        Dim f As Double = Math.Max(0, Math.Min(1, (x - TrackLeft()) / TrackWidth()))
        ' The inverse of ValueToX: x=50 gives f=0.5, 0.5^2=0.25, value 25; f is clamped, so a drag
        ' past either end gives Minimum or Maximum.
        Return _Minimum + CInt(Math.Round((_Maximum - _Minimum) * f ^ Logaritmicity))
    End Function

    Private Shared Function RoundRect(r As Rectangle, corner As Size) As GraphicsPath
        Dim p As New GraphicsPath
        ' Corners are limited to the rectangle and kept at least 1 pixel, so a thin thumb still
        ' yields valid arcs.
        Dim w As Integer = Math.Max(1, Math.Min(corner.Width, r.Width))
        Dim h As Integer = Math.Max(1, Math.Min(corner.Height, r.Height))
        p.AddArc(r.Left, r.Top, w, h, 180, 90)
        p.AddArc(r.Right - w, r.Top, w, h, 270, 90)
        p.AddArc(r.Right - w, r.Bottom - h, w, h, 0, 90)
        p.AddArc(r.Left, r.Bottom - h, w, h, 90, 90)
        p.CloseFigure()
        Return p
    End Function

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = SmoothingMode.AntiAlias
        ' Filled with the parent's color so the area outside the rounded corners matches the
        ' surroundings.
        g.Clear(If(Parent IsNot Nothing, Parent.BackColor, SystemColors.Control))
        ' One pixel smaller than the control so the pen's right and bottom edges are not clipped.
        Using border As GraphicsPath = RoundRect(New Rectangle(0, 0, Width - 1, Height - 1), BorderRoundRectSize),
              back As New SolidBrush(BackColor), pen As New Pen(ForeColor)
            g.FillPath(back, border)
            g.DrawPath(pen, border)
        End Using
        Dim tw As Integer = ThumbRoundRectSize.Width
        ' The thumb is centered on ValueToX and inset 3 pixels at the top and 4 at the bottom.
        Dim thumb As New Rectangle(ValueToX(_Value) - tw \ 2, 3, tw, Height - 7)
        Using p As GraphicsPath = RoundRect(thumb, ThumbRoundRectSize), b As New SolidBrush(ControlPaint.Dark(BackColor))
            g.FillPath(b, p)
        End Using
        If ShowTextAlways Or MouseIsOver Then
            ' Shows the caption and then the value, for example "Speed  5".
            TextRenderer.DrawText(g, Text & "  " & _Value, Font, ClientRectangle, TextColor,
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End If
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        Focus()
        If e.Button = MouseButtons.Left Then Value = XToValue(e.X)
        ' A right click resets to DefaultValue, clamped by the Value setter.
        If e.Button = MouseButtons.Right Then Value = DefaultValue
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If e.Button = MouseButtons.Left Then Value = XToValue(e.X)
    End Sub

    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        ' One SmallChange per wheel event whatever the size of Delta; Sign only gives the
        ' direction.
        Value += Math.Sign(e.Delta) * CInt(SmallChange)
    End Sub

    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        MyBase.OnMouseEnter(e)
        MouseIsOver = True
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        MyBase.OnMouseLeave(e)
        MouseIsOver = False
        Invalidate()
    End Sub

    Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
        Select Case keyData
            ' Arrows are claimed as input keys so they reach OnKeyDown instead of moving focus to
            ' another control.
            Case Keys.Left, Keys.Right, Keys.Up, Keys.Down : Return True
        End Select
        Return MyBase.IsInputKey(keyData)
    End Function

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        Select Case e.KeyCode
            Case Keys.Right, Keys.Up : Value += CInt(SmallChange)
            Case Keys.Left, Keys.Down : Value -= CInt(SmallChange)
            Case Keys.PageUp : Value += CInt(LargeChange)
            Case Keys.PageDown : Value -= CInt(LargeChange)
        End Select
    End Sub

End Class
