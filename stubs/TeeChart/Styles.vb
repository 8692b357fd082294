' Stand-in for the Steema TeeChart series, which no package registry serves: a series keeps the
' points given to Add and converts pixels back to values through the bottom axis and its own
' vertical axis; TChart draws it and raises its Click.
Imports Steema.TeeChart.Drawing

Namespace Styles
    Public Enum TreatNullsStyle
        DoNotPaint
    End Enum

    Public Class ValueList
        Inherits List(Of Double)
        Public Property DateTime As Boolean
    End Class

    Public Class Series
        Friend Chart As TChart
        Friend ReadOnly YValues As New List(Of Double)
        Public ReadOnly Property XValues As New ValueList
        Public ReadOnly Property LinePen As New ChartPen
        Public ReadOnly Property Legend As New Legend
        Public Property Title As String = ""
        Public Property Stairs As Boolean
        Public Property CustomVertAxis As Axis
        Public Property TreatNulls As TreatNullsStyle
        Public Property Transparency As Integer
        Public Event Click As MouseEventHandler

        Public Sub Add(x As Double, y As Double)
            XValues.Add(x)
            YValues.Add(y)
            Chart?.Invalidate()
        End Sub

        Public Sub Add(point As PointF)
            Add(point.X, point.Y)
        End Sub

        Friend ReadOnly Property VerticalAxis As Axis
            Get
                Return If(CustomVertAxis, Chart.Axes.Left)
            End Get
        End Property

        Public Function XScreenToValue(x As Integer) As Double
            Return Chart.ScreenToValue(Chart.Axes.Bottom, x)
        End Function

        Public Function YScreenToValue(y As Integer) As Double
            Return Chart.ScreenToValue(VerticalAxis, y)
        End Function

        ''' <summary>
        ''' True when the pixel lies within 4 pixels of the line as drawn at that x: the value of the
        ''' last point at or before it.
        ''' </summary>
        Friend Function IsNear(x As Integer, y As Integer) As Boolean
            Dim value As Double = XScreenToValue(x)
            Dim index As Integer = XValues.FindLastIndex(Function(v) v <= value)
            Return index >= 0 AndAlso Math.Abs(Chart.ValueToScreen(VerticalAxis, YValues(index)) - y) <= 4
        End Function

        Friend Sub OnClick(e As MouseEventArgs)
            RaiseEvent Click(Me, e)
        End Sub
    End Class

    Public Class Line
        Inherits Series
    End Class

    Public Class FastLine
        Inherits Series
    End Class
End Namespace
