' Stand-in for the FlexCell grid control, which no package registry serves. A DataGridView inside
' shows the cells: row 0 holds the column titles and column 0 the row numbers, both read-only.
' SaveFile and OpenFile use the stand-in's own format, one line a row, cells split by tabs.
' Settings that only change looks (fonts, colours, images) are only held.

Public Enum AlignmentEnum
    CenterCenter = DataGridViewContentAlignment.MiddleCenter
End Enum

Public Enum CellTypeEnum
    TextBox = 0
End Enum

Public Class Grid
    Inherits UserControl

    Private ReadOnly _view As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False,
        .AllowUserToDeleteRows = False, .ColumnHeadersVisible = False, .RowHeadersVisible = False}

    Public Property DisplayRowNumber As Boolean
    Public Property AutoRedraw As Boolean = True
    Public Shadows Property DefaultFont As Font
    Public Property GridColor As Color
    Public Property CheckedImage As Image
    Public Property UncheckedImage As Image

    Public Sub New()
        Controls.Add(_view)
        Cols = 5
        Rows = 10
        AddHandler _view.CellFormatting, AddressOf FormatFixedCell
        AddHandler _view.CellBeginEdit, Sub(sender, e) e.Cancel = e.RowIndex = 0 OrElse e.ColumnIndex = 0
    End Sub

    Public Property Cols As Integer
        Get
            Return _view.ColumnCount
        End Get
        Set(value As Integer)
            _view.ColumnCount = value
        End Set
    End Property

    Public Property Rows As Integer
        Get
            Return _view.RowCount
        End Get
        Set(value As Integer)
            _view.RowCount = value
        End Set
    End Property

    Public Function Cell(row As Integer, col As Integer) As Cell
        Return New Cell(_view.Rows(row).Cells(col))
    End Function

    Public Function Column(col As Integer) As Column
        Return New Column(_view.Columns(col))
    End Function

    Public Function Row(index As Integer) As Row
        Return New Row(_view.Rows(index))
    End Function

    Public ReadOnly Property ActiveCell As Cell
        Get
            Return New Cell(If(_view.CurrentCell, _view.Rows(0).Cells(0)))
        End Get
    End Property

    ''' <summary>
    ''' Appends a row whose cells, from column 1 on, take the tab-separated parts of item.
    ''' </summary>
    Public Sub AddItem(item As String, redraw As Boolean)
        Rows += 1
        Dim parts() As String = item.Split(ControlChars.Tab)
        For c As Integer = 1 To Math.Min(parts.Length, Cols - 1)
            Cell(Rows - 1, c).Text = parts(c - 1)
        Next
    End Sub

    Public Sub NewFile()
        _view.Rows.Clear()
        _view.Columns.Clear()
    End Sub

    Public Sub SaveFile(path As String)
        _view.EndEdit()
        Dim lines As New List(Of String)
        For Each viewRow As DataGridViewRow In _view.Rows
            lines.Add(String.Join(ControlChars.Tab, viewRow.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value))))
        Next
        IO.File.WriteAllLines(path, lines)
    End Sub

    Public Sub OpenFile(path As String)
        Dim lines() As String = IO.File.ReadAllLines(path)
        Cols = lines(0).Split(ControlChars.Tab).Length
        Rows = lines.Length
        For r As Integer = 0 To lines.Length - 1
            Dim parts() As String = lines(r).Split(ControlChars.Tab)
            For c As Integer = 0 To parts.Length - 1
                Cell(r, c).Text = parts(c)
            Next
        Next
    End Sub

    ' Row 0 and column 0 look like headers; with DisplayRowNumber column 0 shows each row's number.
    Private Sub FormatFixedCell(sender As Object, e As DataGridViewCellFormattingEventArgs)
        If e.RowIndex = 0 OrElse e.ColumnIndex = 0 Then
            e.CellStyle.BackColor = SystemColors.Control
        End If
        If DisplayRowNumber AndAlso e.ColumnIndex = 0 AndAlso e.RowIndex > 0 Then
            e.Value = e.RowIndex
        End If
    End Sub
End Class

Public Class Cell
    Private ReadOnly _cell As DataGridViewCell

    Friend Sub New(cell As DataGridViewCell)
        _cell = cell
    End Sub

    Public Property Text As String
        Get
            ' A value still being typed counts, as when a toolbar button is clicked straight after.
            If _cell.IsInEditMode Then _cell.DataGridView.EndEdit()
            Return Convert.ToString(_cell.Value)
        End Get
        Set(value As String)
            _cell.Value = value
        End Set
    End Property

    Public ReadOnly Property Row As Integer
        Get
            Return _cell.RowIndex
        End Get
    End Property

    Public WriteOnly Property CellType As CellTypeEnum
        Set(value As CellTypeEnum)
            _cell.Tag = value
        End Set
    End Property
End Class

Public Class Column
    Private ReadOnly _column As DataGridViewColumn

    Friend Sub New(column As DataGridViewColumn)
        _column = column
    End Sub

    ''' <summary>
    ''' A width of 0 hides the column.
    ''' </summary>
    Public WriteOnly Property Width As Integer
        Set(value As Integer)
            _column.Visible = value > 0
            If value > 0 Then _column.Width = value
        End Set
    End Property

    Public WriteOnly Property Locked As Boolean
        Set(value As Boolean)
            _column.ReadOnly = value
        End Set
    End Property

    Public WriteOnly Property Alignment As AlignmentEnum
        Set(value As AlignmentEnum)
            _column.DefaultCellStyle.Alignment = value
        End Set
    End Property
End Class

Public Class Row
    Private ReadOnly _row As DataGridViewRow

    Friend Sub New(row As DataGridViewRow)
        _row = row
    End Sub

    Public Sub Delete()
        _row.DataGridView.Rows.Remove(_row)
    End Sub
End Class
