' Stand-in for the Steema TeeChart drawing settings, which no package registry serves: pens,
' brushes and fonts are held; TChart draws with the pens' colour, width and style.
Namespace Drawing
    Public Class ChartPen
        Public Property Color As Color = Color.Black
        Public Property Width As Integer = 1
        Public Property Style As Drawing2D.DashStyle
        Public Property Visible As Boolean = True
        Public Property Transparency As Integer
    End Class

    Public Class ChartBrush
        Public Property Color As Color = Color.White
        Public Property Visible As Boolean = True
        Public ReadOnly Property Gradient As New ChartElement
    End Class

    Public Class ChartFont
        Public ReadOnly Property Brush As New ChartBrush
        Public Property Size As Integer = 8
        Public Property SizeFloat As Single = 8
    End Class
End Namespace
