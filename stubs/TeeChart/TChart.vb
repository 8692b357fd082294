' Stand-in for the Steema TeeChart chart control, which no package registry serves. It keeps the
' series, axes and tools it is given, draws each series as a line (stairs where set) over the
' bottom axis and its own vertical axis band, and each active cursor as a vertical line. A click
' near a line raises that series' Click, a cursor that follows the mouse takes the bottom axis
' value under it, and a left drag zooms the bottom axis. Looks (fonts, colours, theme, walls,
' panel, legend, header) are only held.
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Tools

Public Enum ScrollModes
    Vertical
End Enum

Public Enum ThemeType
    Ocean
End Enum

Public Class TChart
    Inherits Control

    Public ReadOnly Property Axes As New Axes
    Public ReadOnly Property Series As New SeriesCollection(Me)
    Public ReadOnly Property Tools As New List(Of Tool)
    Public ReadOnly Property Zoom As New Zoom(Me)
    Public ReadOnly Property Panning As New Panning
    Public ReadOnly Property Header As New Title
    Public ReadOnly Property Legend As New Legend
    Public ReadOnly Property Aspect As New Aspect
    Public ReadOnly Property Walls As New Walls
    Public ReadOnly Property Panel As New ChartPanel
    Public Property CurrentTheme As ThemeType
    Public Property AutoRepaint As Boolean = True

    Private _dragStart As Integer = -1

    Public Sub New()
        DoubleBuffered = True
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Private ReadOnly Property PlotArea As Rectangle
        Get
            Return New Rectangle(40, 10, Math.Max(1, Width - 140), Math.Max(1, Height - 40))
        End Get
    End Property

    ' The pixel where the axis starts and its length: horizontal axes run left to right across the
    ' plot, vertical ones top down over their StartPosition to EndPosition percent of its height.
    Private Sub Span(axis As Axis, ByRef start As Double, ByRef length As Double)
        Dim plot As Rectangle = PlotArea
        If axis.Horizontal Then
            start = plot.Left
            length = plot.Width
        Else
            start = plot.Top + plot.Height * axis.StartPosition / 100
            length = plot.Height * (axis.EndPosition - axis.StartPosition) / 100
        End If
    End Sub

    Private Shared Function Range(axis As Axis) As Double
        Return If(axis.Maximum = axis.Minimum, 1, axis.Maximum - axis.Minimum)
    End Function

    Friend Function ValueToScreen(axis As Axis, value As Double) As Single
        Dim start, length As Double
        Span(axis, start, length)
        Dim fraction As Double = (value - axis.Minimum) / Range(axis)
        Return CSng(If(axis.Horizontal, start + fraction * length, start + (1 - fraction) * length))
    End Function

    Friend Function ScreenToValue(axis As Axis, pixel As Integer) As Double
        Dim start, length As Double
        Span(axis, start, length)
        Dim fraction As Double = (pixel - start) / length
        Return axis.Minimum + If(axis.Horizontal, fraction, 1 - fraction) * Range(axis)
    End Function

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        If Not AutoRepaint Then Return
        Dim g As Graphics = e.Graphics
        Dim plot As Rectangle = PlotArea
        g.Clear(Panel.Brush.Color)
        g.DrawRectangle(Pens.Gray, plot)
        g.SetClip(plot)
        For Each line As Series In Series
            Dim axis As Axis = line.VerticalAxis
            Dim points As New List(Of PointF)
            For i As Integer = 0 To line.XValues.Count - 1
                Dim point As New PointF(ValueToScreen(Axes.Bottom, line.XValues(i)), ValueToScreen(axis, line.YValues(i)))
                If line.Stairs AndAlso points.Count > 0 Then points.Add(New PointF(point.X, points(points.Count - 1).Y))
                points.Add(point)
            Next
            If points.Count > 1 Then
                Using pen As New Pen(line.LinePen.Color, line.LinePen.Width)
                    g.DrawLines(pen, points.ToArray())
                End Using
            End If
        Next
        For Each cursor As CursorTool In Tools.OfType(Of CursorTool)().Where(Function(c) c.Active)
            Dim x As Single = ValueToScreen(Axes.Bottom, cursor.XValue)
            Using pen As New Pen(cursor.Pen.Color, cursor.Pen.Width) With {.DashStyle = cursor.Pen.Style}
                g.DrawLine(pen, x, plot.Top, x, plot.Bottom)
            End Using
        Next
        g.ResetClip()
        For Each axis As Axis In Axes.Custom
            Dim start, length As Double
            Span(axis, start, length)
            g.DrawString(axis.Title.Caption, Font, Brushes.Gray, plot.Right + 4, CSng(start))
        Next
        Dim bottom As Axis = Axes.Bottom
        ' The end labels are always read as OLE dates, whatever XValues.DateTime says, unlike
        ' TeeChart, which shows plain numbers on an axis whose values are not date-times.
        g.DrawString(Date.FromOADate(bottom.Minimum).ToString(bottom.Labels.DateTimeFormat), Font, Brushes.Gray, plot.Left, plot.Bottom + 4)
        g.DrawString(Date.FromOADate(bottom.Maximum).ToString(bottom.Labels.DateTimeFormat), Font, Brushes.Gray, plot.Right - 80, plot.Bottom + 4)
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then _dragStart = e.X
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        ' Any left drag wider than 4 pixels zooms, in either direction, and only the bottom axis
        ' changes. TeeChart by default zooms both axes and undoes the zoom when the drag goes up
        ' and to the left.
        If e.Button = MouseButtons.Left AndAlso _dragStart >= 0 AndAlso Math.Abs(e.X - _dragStart) > 4 Then
            Zoom.ZoomTo(ScreenToValue(Axes.Bottom, Math.Min(e.X, _dragStart)), ScreenToValue(Axes.Bottom, Math.Max(e.X, _dragStart)))
        End If
        _dragStart = -1
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        For Each cursor As CursorTool In Tools.OfType(Of CursorTool)().Where(Function(c) c.Active AndAlso c.FollowMouse)
            cursor.MoveTo(ScreenToValue(Axes.Bottom, e.X))
            Invalidate()
        Next
        MyBase.OnMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
        For Each line As Series In Series.Where(Function(s) s.IsNear(e.X, e.Y)).ToList()
            line.OnClick(e)
        Next
        MyBase.OnMouseClick(e)
    End Sub
End Class

Public Class SeriesCollection
    Inherits ObjectModel.Collection(Of Series)

    Private ReadOnly _chart As TChart

    Friend Sub New(chart As TChart)
        _chart = chart
    End Sub

    Protected Overrides Sub InsertItem(index As Integer, item As Series)
        item.Chart = _chart
        MyBase.InsertItem(index, item)
    End Sub
End Class

''' <summary>
''' A left drag sets the bottom axis to the dragged range; Undo gives back the range before the
''' first zoom.
''' </summary>
Public Class Zoom
    Private ReadOnly _chart As TChart
    Private _saved() As Double

    Friend Sub New(chart As TChart)
        _chart = chart
    End Sub

    Friend Sub ZoomTo(minimum As Double, maximum As Double)
        If _saved Is Nothing Then _saved = {_chart.Axes.Bottom.Minimum, _chart.Axes.Bottom.Maximum}
        _chart.Axes.Bottom.Minimum = minimum
        _chart.Axes.Bottom.Maximum = maximum
        _chart.Invalidate()
    End Sub

    Public Sub Undo()
        If _saved Is Nothing Then Return
        _chart.Axes.Bottom.Minimum = _saved(0)
        _chart.Axes.Bottom.Maximum = _saved(1)
        _saved = Nothing
        _chart.Invalidate()
    End Sub
End Class

Public Class Axes
    Public ReadOnly Property Left As New Axis
    Public ReadOnly Property Right As New Axis
    Public ReadOnly Property Top As New Axis With {.Horizontal = True}
    Public ReadOnly Property Bottom As New Axis With {.Horizontal = True}
    Public ReadOnly Property Custom As New List(Of Axis)
    Public Property Automatic As Boolean
End Class

Public Class Axis
    Friend Horizontal As Boolean
    Public ReadOnly Property Title As New Title
    Public ReadOnly Property Labels As New AxisLabels
    Public ReadOnly Property Grid As New AxisGrid
    Public ReadOnly Property Ticks As New AxisTicks
    Public ReadOnly Property AxisPen As New ChartPen
    Public Property Minimum As Double
    Public Property Maximum As Double
    Public Property StartPosition As Double
    Public Property EndPosition As Double = 100
    ''' <summary>
    ''' Automatic is only held here: Minimum and Maximum stay where they were set, and no axis range
    ''' is taken from the series, unlike TeeChart, which scales an automatic axis to fit its series'
    ''' values.
    ''' </summary>
    Public Property Automatic As Boolean = True
    Public Property AutomaticMinimum As Boolean = True
    Public Property AutomaticMaximum As Boolean = True
    Public Property Increment As Double
    Public Property MinimumOffset As Integer
    Public Property MaximumOffset As Integer
    ''' <summary>
    ''' Logarithmic is only held here: ValueToScreen and ScreenToValue always map linearly, unlike
    ''' TeeChart, which scales a logarithmic axis by the logarithm of its values.
    ''' </summary>
    Public Property Logarithmic As Boolean
    Public Property OtherSide As Boolean
End Class

Public Class AxisLabels
    Public ReadOnly Property Font As New ChartFont
    Public Property ValueFormat As String
    Public Property DateTimeFormat As String = "yyyy-MM-dd"
    Public Property Align As Integer
    Public Property Angle As Integer
    Public Property MultiLine As Boolean

    ''' <summary>
    ''' The height in pixels, at 96 dots an inch, of a label in the labels' font.
    ''' </summary>
    Public Function LabelHeight(value As Double) As Integer
        Return CInt(Math.Ceiling(Font.SizeFloat * 96 / 72))
    End Function
End Class

Public Class AxisGrid
    Inherits ChartPen
    Public Property DrawEvery As Integer
End Class

Public Class AxisTicks
    Inherits ChartPen
    Public Property Length As Integer
End Class

Public Class Title
    Public ReadOnly Property Font As New ChartFont
    Public Property Text As String = ""
    Public Property Caption As String = ""
    Public Property Lines As String()
    Public Property Visible As Boolean = True
    Public Property Angle As Integer
End Class

Public Class ChartElement
    Public Property Visible As Boolean = True
End Class

Public Class Legend
    Inherits ChartElement
    Public ReadOnly Property Font As New ChartFont
    Public ReadOnly Property Shadow As New ChartElement
    Public Property Transparent As Boolean
End Class

Public Class Aspect
    Public Property View3D As Boolean
    Public Property ColorPaletteIndex As Integer
End Class

Public Class Wall
    Inherits ChartElement
    Public ReadOnly Property Brush As New ChartBrush
    Public Property Transparent As Boolean
End Class

Public Class Walls
    Inherits ChartElement
    Public ReadOnly Property Back As New Wall
End Class

Public Class ChartPanel
    Public ReadOnly Property Brush As New ChartBrush
    Public Property MarginRight As Double
End Class

Public Class Panning
    Public Property InsideBounds As Boolean
    Public Property Allow As ScrollModes
End Class
