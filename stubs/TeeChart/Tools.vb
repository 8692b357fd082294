' Stand-in for the Steema TeeChart tools, which no package registry serves: a cursor that follows
' the mouse takes the bottom axis value under it and raises Change; the scroll pager is only held.
Imports Steema.TeeChart.Drawing

Namespace Tools
    Public Enum CursorToolStyles
        Vertical
    End Enum

    Public Class CursorChangeEventArgs
        Inherits EventArgs
    End Class

    Public Class Tool
        Public Property Active As Boolean = True
        Public Property Tag As Object
    End Class

    Public Class CursorTool
        Inherits Tool
        Public ReadOnly Property Pen As New ChartPen
        Public Property Style As CursorToolStyles
        Public Property OriginalCursor As Cursor
        Public Property FollowMouse As Boolean
        Public Property XValue As Double
        Public Event Change As EventHandler(Of CursorChangeEventArgs)

        Friend Sub MoveTo(value As Double)
            XValue = value
            RaiseEvent Change(Me, New CursorChangeEventArgs)
        End Sub
    End Class

    Public Class ScrollPager
        Inherits Tool
        Public Property StartValue As Double
        Public Property EndValue As Double
    End Class
End Namespace
