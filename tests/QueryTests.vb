Imports Xunit

''' <summary>
''' Job 5, the query and its error messages, and jobs 7 to 9 on the chart that it draws.
''' </summary>
Public Class QueryTests
    <Fact>
    Public Sub QueryFillsTheTableAndTheChart()
        Using form As Form1 = StartForm()
            ' Query stores four events for two devices and queries with both device rows entered,
            ' and no message box is expected.
            Assert.Empty(Query(form))
            Dim table As FlexCell.Grid = form.Grid_Mysqldate
            ' There is one title row plus one row per stored event. The columns are the row
            ' numbers, the local time, the seconds, and one column per device.
            Assert.Equal(5, table.Rows)
            Assert.Equal(5, table.Cols)
            ' Newest event first; the device columns follow in the order the devices first appear.
            Assert.Equal({"test-dev-b", "test-dev-a"}, {table.Cell(0, 3).Text, table.Cell(0, 4).Text})
            ' Row 1 is the newest event, test-dev-b online at T0 + 150 s. Its seconds go in column
            ' 2 and a 1 under its own column 3, and test-dev-a's column stays empty.
            Assert.Equal({(T0 + 150).ToString(), "1", ""}, {table.Cell(1, 2).Text, table.Cell(1, 3).Text, table.Cell(1, 4).Text})
            ' Row 4 is the oldest event, test-dev-a online at T0, shown as local wall-clock text
            ' the same way FormDriver.Time formats it.
            Assert.Equal({Time(T0), T0.ToString(), "1"}, {table.Cell(4, 1).Text, table.Cell(4, 2).Text, table.Cell(4, 4).Text})

            ' Each device gets its own custom vertical axis, so each series is drawn in its own
            ' band, and the series follow the table's column order.
            Assert.Equal(2, form.ChartBar.Axes.Custom.Count)
            Assert.Equal({"test-dev-b", "test-dev-a"}, form.ChartBar.Series.Select(Function(s) s.Title))
            ' One point a second over the 151 seconds, from T0 in local time as in the table.
            Assert.Equal({151, 151}, form.ChartBar.Series.Select(Function(s) s.XValues.Count))
            ' The expected value is the OADate of the local time text, so a chart that used UTC or
            ' UTC+8 would fail under StartForm's New York zone.
            Assert.Equal({Date.Parse(Time(T0)).ToOADate(), Date.Parse(Time(T0)).ToOADate()}, {form.ChartBar.Axes.Bottom.Minimum, form.ChartBar.Series(0).XValues(0)})
            ' test-dev-b is online until its offline event at T0 + 50 s, then offline until T0 + 150 s.
            Dim states As List(Of Double) = form.ChartBar.Series(0).YValues
            ' states(i) is the state at T0 + i seconds, so indices 49 and 50, and 149 and 150,
            ' fall on either side of the two events.
            Assert.Equal({1.0, 1.0, 0.0, 0.0, 1.0}, {states(0), states(49), states(50), states(149), states(150)})
        End Using
    End Sub

    <Fact>
    Public Sub QueryWithoutDeviceRowsChartsEveryDeviceAndEvent()
        Using form As Form1 = StartForm()
            ' Twenty-six devices, the newest with an event that is neither online nor offline.
            Store(form, Enumerable.Range(0, 26).Select(Function(i) (String.Format("test-dev-{0:00}", i), If(i = 25, "EV_RESTART", "EV_ONLINE"), i)).ToArray())
            ' No device rows are entered, so every device with events in the range is queried and
            ' charted.
            Assert.Empty(QueryRange(form))
            ' 26 devices with one event each give 26 rows under the title row.
            Assert.Equal(27, form.Grid_Mysqldate.Rows)
            Assert.Equal(26, form.ChartBar.Axes.Custom.Count)
            ' The bands are stacked down the plot, so the last device's band ends near the bottom.
            Assert.InRange(form.ChartBar.Axes.Custom(25).EndPosition, 90, 100)
            Assert.Equal("test-dev-25", form.ChartBar.Series(0).Title)
            ' test-dev-25's EV_RESTART falls at T0 + 25 s, index 25, and is charted as 0.5,
            ' between online at 1 and offline at 0.
            Assert.Equal(0.5, form.ChartBar.Series(0).YValues(25))
        End Using
    End Sub

    <Fact>
    Public Sub QueryReportsBadTimesEmptyResultsAndServerErrors()
        Using form As Form1 = StartForm()
            form.Grid_config.Cell(1, 2).Text = "not a time"
            ' An unparsable start time is reported in a message box before any query runs.
            Assert.Contains("日期输入错误", ClickClosingMessages(form.ToolStripButton4).First())

            form.ToolStripButton1.PerformClick()
            form.Grid_config.Cell(3, 2).Text = "no-such-device"
            ' A listed device with no events in the range is named in the message.
            Assert.Contains("no-such-device", QueryRange(form).First())

            ' Nothing listens on port 1, so the driver's connection error comes back as the only
            ' message and the table keeps just its title row.
            form.GdbConnString = "Server=127.0.0.1;Port=1;Database=mqqtmysql;Uid=app_user;Pwd=YOUR_PASSWORD;"
            Assert.Contains("Unable to connect", ClickClosingMessages(form.ToolStripButton4).Single())
            Assert.Equal(1, form.Grid_Mysqldate.Rows)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickAndRightClickMoveTheCursorsInTurn()
        Using form As Form1 = StartForm()
            Query(form)
            Dim chart As Steema.TeeChart.TChart = form.ChartBar
            ' After a double-click, the next mouse move places a cursor, and labY1 shows its date
            ' within the data's time span.
            Mouse(chart, "MouseDoubleClick", MouseButtons.Left, 300, 100)
            Mouse(chart, "MouseMove", MouseButtons.None, 300, 100)
            Dim x1 As String = form.labY1.Text
            Assert.InRange(Date.Parse(x1), Date.Parse(Time(T0)), Date.Parse(Time(T0 + 150)))
            ' After a right-click, moving the mouse leaves labY1 unchanged and labY2 still reads
            ' 0.
            Mouse(chart, "MouseClick", MouseButtons.Right, 300, 100)
            Mouse(chart, "MouseMove", MouseButtons.None, 800, 100)
            Assert.Equal(x1, form.labY1.Text)
            Assert.Equal("0", form.labY2.Text)

            Mouse(chart, "MouseDoubleClick", MouseButtons.Left, 800, 100)
            Mouse(chart, "MouseMove", MouseButtons.None, 800, 100)
            Assert.Equal(x1, form.labY1.Text)
            Assert.True(Date.Parse(form.labY2.Text) > Date.Parse(x1))
            ' OADate values count days, so the difference times 86400 is the number of seconds
            ' between the pixels 300 and 800, which lab1_2 shows to within 1 s.
            Dim expected As Double = (chart.Series(0).XScreenToValue(800) - chart.Series(0).XScreenToValue(300)) * 86400
            Assert.InRange(TimeSpan.Parse(form.lab1_2.Text).TotalSeconds, expected - 1, expected + 1)

            Mouse(chart, "MouseClick", MouseButtons.Right, 800, 100)
            ' After a further right-click and double-click, moving the mouse changes labY1 again,
            ' so the two cursors take turns.
            Mouse(chart, "MouseDoubleClick", MouseButtons.Left, 500, 100)
            Mouse(chart, "MouseMove", MouseButtons.None, 500, 100)
            Assert.NotEqual(x1, form.labY1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ClickOnALineShowsItsDeviceValueAndDate()
        Using form As Form1 = StartForm()
            Query(form)
            Dim chart As Steema.TeeChart.TChart = form.ChartBar
            Dim line As Steema.TeeChart.Styles.Series = chart.Series(1)
            ' test-dev-a is online 30 seconds after T0; its band is the second one from the top.
            Dim x As Integer = Enumerable.Range(0, chart.Width).First(Function(px) line.XScreenToValue(px) >= line.XValues(30))
            ' This is the pixel whose value on test-dev-a's own axis lies nearest 1, its online
            ' level, so the click lands within the 4 pixels that IsNear allows.
            Dim y As Integer = Enumerable.Range(0, chart.Height).OrderBy(Function(py) Math.Abs(line.YScreenToValue(py) - 1)).First()
            Mouse(chart, "MouseClick", MouseButtons.Left, x, y)
            Assert.Equal("test-dev-a", form.labdevanme.Text)
            Assert.Equal("1", form.labval.Text)
            Assert.Equal(Time(T0 + 30), form.labDate.Text)
        End Using
    End Sub

    <Fact>
    Public Sub MiddleClickUndoesADragZoom()
        Using form As Form1 = StartForm()
            Query(form)
            Dim bottom As Steema.TeeChart.Axis = form.ChartBar.Axes.Bottom
            Dim range() As Double = {bottom.Minimum, bottom.Maximum}
            For Each undo As String In {"MouseClick", "MouseDoubleClick"}
                Mouse(form.ChartBar, "MouseDown", MouseButtons.Left, 300, 100)
                ' A 300-pixel left drag zooms the bottom axis to the values under pixels 300 and
                ' 600, which lie inside the first range.
                Mouse(form.ChartBar, "MouseUp", MouseButtons.Left, 600, 100)
                Assert.True(bottom.Minimum > range(0) AndAlso bottom.Maximum < range(1))
                Mouse(form.ChartBar, undo, MouseButtons.Middle, 300, 100)
                ' Undo puts back the exact saved values, so the doubles compare equal. The second
                ' pass checks that a fresh zoom can be undone again.
                Assert.Equal(range, {bottom.Minimum, bottom.Maximum})
            Next
        End Using
    End Sub
End Class
