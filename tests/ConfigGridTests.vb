Imports Xunit

''' <summary>
''' Jobs 1 to 4 and 6: the settings grid at start, adding, deleting and clearing device rows, and
''' its save on close and reload at the next start.
''' </summary>
Public Class ConfigGridTests
    <Fact>
    Public Sub StartBuildsTheSettingsGrid()
        Using form As Form1 = StartForm()
            Dim grid As FlexCell.Grid = form.Grid_config
            ' Row 0 is the title row, and rows 1 and 2 hold the start and end times, so device
            ' rows are appended from row 3.
            Assert.Equal(3, grid.Rows)
            Assert.Equal({"属性", "属性值", "开始时间", "结束时间"}, {grid.Cell(0, 1).Text, grid.Cell(0, 2).Text, grid.Cell(1, 1).Text, grid.Cell(2, 1).Text})
        End Using
    End Sub

    <Fact>
    Public Sub AddDeviceAppendsADeviceRow()
        Using form As Form1 = StartForm()
            ' ToolStripButton1 appends a device row whose column 1 the form labels 機型. The test
            ' types the device name into column 2.
            form.ToolStripButton1.PerformClick()
            form.Grid_config.Cell(3, 2).Text = "dev-1"
            Assert.Equal(4, form.Grid_config.Rows)
            Assert.Equal("机型", form.Grid_config.Cell(3, 1).Text)
            Assert.Equal("dev-1", form.Grid_config.Cell(3, 2).Text)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesOnlyTheSelectedDeviceRow()
        Using form As Form1 = StartForm()
            ' The grid's first child is its DataGridView, so setting CurrentCell on it picks the
            ' row that ToolStripButton3 acts on.
            Dim view As DataGridView = CType(form.Grid_config.Controls(0), DataGridView)
            For Each device As String In {"dev-1", "dev-2"}
                form.ToolStripButton1.PerformClick()
                form.Grid_config.Cell(form.Grid_config.Rows - 1, 2).Text = device
            Next
            ' Row 3 is dev-1, so deleting it moves dev-2 up into row 3 and drops the count from 5
            ' to 4.
            view.CurrentCell = view.Rows(3).Cells(2)
            form.ToolStripButton3.PerformClick()
            Assert.Equal(4, form.Grid_config.Rows)
            Assert.Equal("dev-2", form.Grid_config.Cell(3, 2).Text)

            ' A time row is no device row: it stays.
            view.CurrentCell = view.Rows(1).Cells(2)
            form.ToolStripButton3.PerformClick()
            Assert.Equal(4, form.Grid_config.Rows)
            Assert.Equal("开始时间", form.Grid_config.Cell(1, 1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub ClearKeepsOnlyTheFixedRows()
        Using form As Form1 = StartForm()
            form.ToolStripButton1.PerformClick()
            form.ToolStripButton1.PerformClick()
            ' Two device rows are added and ToolStripButton2 clears them, which leaves the three
            ' fixed rows with their labels intact.
            form.ToolStripButton2.PerformClick()
            Assert.Equal(3, form.Grid_config.Rows)
            Assert.Equal("结束时间", form.Grid_config.Cell(2, 1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingSavesTheGridAndTheNextStartLoadsIt()
        Using form As Form1 = StartForm()
            ' The start time goes in the value column of row 1, so the reload can be checked
            ' against this exact text.
            form.Grid_config.Cell(1, 2).Text = "2024-01-10 02:00:00"
            form.ToolStripButton1.PerformClick()
            form.Grid_config.Cell(3, 2).Text = "dev-1"
            form.Close()
        End Using
        ' keepConfig keeps the config.flx written when the first form closed, so this start loads
        ' those rows instead of building a fresh grid.
        Using form As Form1 = StartForm(keepConfig:=True)
            Assert.Equal(4, form.Grid_config.Rows)
            Assert.Equal("2024-01-10 02:00:00", form.Grid_config.Cell(1, 2).Text)
            Assert.Equal("机型", form.Grid_config.Cell(3, 1).Text)
            Assert.Equal("dev-1", form.Grid_config.Cell(3, 2).Text)
        End Using
    End Sub
End Class
