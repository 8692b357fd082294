' Lets the user enter a time range and device-name filters in Grid_config, reads matching device
' events from MySQL, lists them in Grid_Mysqldate and plots each device as a step line in its own
' band of ChartBar. Grid_config is loaded from config.flx when the form loads and saved back to it
' when the form closes. A query runs ToolStripButton4 → MysqlDataDispose → initGrid_Mysqldate →
' InitLineChart → InitTeeChart. That path rebuilds _axis and _fastLine, both indexed in deviceDic
' key order. _curSor and _curTool are shared by the mouse handlers and CursorChangeDataDisplay,
' which measures the time between two cursors. Form1_Load must run before any query, because it
' creates _axis and _fastLine.
Imports FlexCell
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports Steema.TeeChart
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Functions
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Tools

Public Class Form1
    ''' <summary>
    ''' Form1_Load points this at config.flx in the startup folder; FileTo_Grid_config reads it and
    ''' Grid_config_FileTo writes it.
    ''' </summary>
    Public filepath As String
    ''' <summary>
    ''' Handed to DbExecutor by MysqlDataDispose for every query.
    ''' </summary>
    Public GdbConnString As String
    Public lineList As Dictionary(Of String, Steema.TeeChart.Styles.Line)

    ''' <summary>
    ''' The grid is built with defaults before the file is read, so a missing config.flx still
    ''' leaves the header row and the two time rows.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        filepath = String.Format("{0}\config.flx", System.Windows.Forms.Application.StartupPath)
        GdbConnString = "Server=db-server.example;Port=3307;Database=mqqtmysql;Uid=app_user;Pwd=YOUR_PASSWORD;charset=utf8;"
        _axis = New List(Of Steema.TeeChart.Axis)
        _fastLine = New Dictionary(Of String, FastLine)
        init_Grid_config()
        FileTo_Grid_config()
        lineList = New Dictionary(Of String, Steema.TeeChart.Styles.Line)
    End Sub

    ''' <summary>
    ''' Expands each device type's sparse event map into one point per second from starttime to
    ''' stoptime, so a day-long range gives 86,401 points per line. Every filled-in second is also
    ''' stored back into the caller's inner dictionaries. Only those grow, because adding to deviceDic
    ''' itself inside the For Each would throw.
    ''' </summary>
    Private Sub InitLineChart(deviceDic As Dictionary(Of String, Dictionary(Of Long, Double)), starttime As Long, stoptime As Long)
        ' Rebuilds axes, lines and cursors first, so _fastLine holds one FastLine per deviceDic
        ' key and the lookup _fastLine(kv.Key) below finds it.
        InitTeeChart(deviceDic, starttime, stoptime)
        Dim curLine As FastLine
        Dim keyVs As Dictionary(Of Long, Double)
        '日期
        Dim timeStamp As New DateTimeOffset(New DateTime(1970, 1, 1, 0, 0, 0), TimeSpan.Zero)
        Dim pointTime As DateTime
        '逐秒补全每条折线的状态点
        For t As Long = starttime To stoptime
            For Each kv As KeyValuePair(Of String, Dictionary(Of Long, Double)) In deviceDic
                curLine = _fastLine(kv.Key)
                keyVs = kv.Value
                ' Epoch plus t seconds, shown as local time, is the same conversion InitCustomAxes
                ' uses for the bottom-axis bounds, so the first and last points sit on the axis
                ' edges.
                pointTime = timeStamp.AddSeconds(t).LocalDateTime
                If keyVs.ContainsKey(t) Then
                    ' The t <> starttime guard is needed because starttime, as initGrid_Mysqldate
                    ' passes it, is the smallest second over all rows, so no key below it exists
                    ' and keyVs(t - 1) would throw KeyNotFoundException. When the recorded value
                    ' repeats the previous second's, the same value is added twice at this x.
                    If t <> starttime AndAlso keyVs(t) = keyVs(t - 1) Then
                        curLine.Add(pointTime.ToOADate, keyVs(t - 1))
                    End If
                    curLine.Add(pointTime.ToOADate, keyVs(t))
                Else
                    ' Only the first second has no t - 1. Up to the device's earliest event the
                    ' seconds take the opposite of its state: a first value of 1 fills with 0, a
                    ' first value of 0 fills with 1, and anything else fills with 0.5.
                    If Not keyVs.ContainsKey(t - 1) Then
                        ' Keys.Min() scans every key, but this branch is reached once per device
                        ' per call, at t = starttime.
                        If keyVs(keyVs.Keys.Min()) = 1 Then
                            curLine.Add(pointTime.ToOADate, 0.0)
                            keyVs.Add(t, 0.0)
                        ElseIf keyVs(keyVs.Keys.Min()) = 0 Then
                            curLine.Add(pointTime.ToOADate, 1.0)
                            keyVs.Add(t, 1.0)
                        Else
                            curLine.Add(pointTime.ToOADate, 0.5)
                            keyVs.Add(t, 0.5)
                        End If
                    Else
                        ' Carries the previous second's state forward, which every earlier pass
                        ' stores in keyVs.
                        If keyVs(t - 1) = 1 Then
                            curLine.Add(pointTime.ToOADate, 1.0)
                            keyVs.Add(t, 1.0)
                        ElseIf keyVs(t - 1) = 0 Then
                            curLine.Add(pointTime.ToOADate, 0.0)
                            keyVs.Add(t, 0.0)
                        Else
                            curLine.Add(pointTime.ToOADate, 0.5)
                            keyVs.Add(t, 0.5)
                        End If
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Fixes the bottom axis to starttime..stoptime exactly as passed, with no date conversion, and
    ''' the left axis to 0..tCount. Left.Automatic is switched on first and the fixed Maximum and
    ''' Minimum are set after it.
    ''' </summary>
    Public Sub initChartBar(tCount As Integer, starttime As Double, stoptime As Double)
        Me.ChartBar.Header.Text = ""
        Me.ChartBar.Header.Visible = True '显示 Chart 标题文字

        Me.ChartBar.Legend.Transparent = False '设置不透明

        Me.ChartBar.Aspect.View3D = False

        Me.ChartBar.Axes.Left.Automatic = True
        Me.ChartBar.Axes.Left.AutomaticMaximum = True
        Me.ChartBar.Axes.Left.AutomaticMinimum = True
        Me.ChartBar.Axes.Left.Labels.ValueFormat = "0.0" '刻度值的格式
        Me.ChartBar.Axes.Left.Increment = 0.5 '增量
        Me.ChartBar.Axes.Left.Labels.LabelHeight(10)

        Me.ChartBar.Axes.Bottom.AutomaticMaximum = False '可以最大自动
        Me.ChartBar.Axes.Bottom.AutomaticMinimum = False '可以最小自动
        Me.ChartBar.Axes.Bottom.Automatic = False
        Me.ChartBar.Axes.Bottom.Increment = 1 '增量
        Me.ChartBar.Axes.Bottom.Maximum = stoptime '最大值
        Me.ChartBar.Axes.Bottom.Minimum = starttime '最小值
        Me.ChartBar.Axes.Left.Maximum = tCount '最大值
        Me.ChartBar.Axes.Left.Minimum = 0 '最小值

        Me.ChartBar.Axes.Bottom.Labels.Align = -45 '设置文本角度

        Me.ChartBar.Axes.Bottom.Labels.MultiLine = True
    End Sub

    ''' <summary>
    ''' Gives ChartBar a left axis of 0 to 10 in steps of 0.5 and a bottom range between two fixed
    ''' Unix seconds shown as local time, 1164 seconds apart. Series(0) is indexed, so ChartBar
    ''' needs at least one series first.
    ''' </summary>
    Public Sub Testfunction()
        '设置图表标题
        Me.ChartBar.Header.Text = "" ' 设置标题文本
        Me.ChartBar.Header.Visible = True '显示 Chart 标题文字

        '设置为2D显示
        Me.ChartBar.Aspect.View3D = False

        Me.ChartBar.Axes.Left.Automatic = False
        Me.ChartBar.Axes.Left.AutomaticMaximum = False
        Me.ChartBar.Axes.Left.AutomaticMinimum = False
        Me.ChartBar.Axes.Left.Labels.ValueFormat = "0.0" '刻度值的格式
        Me.ChartBar.Axes.Left.Increment = 0.5 '增量
        Me.ChartBar.Axes.Left.Maximum = 10 '最大值
        Me.ChartBar.Axes.Left.Minimum = 0 '最小值

        Me.ChartBar.Axes.Bottom.AutomaticMaximum = False '可以最大自动
        Me.ChartBar.Axes.Bottom.AutomaticMinimum = False '可以最小自动
        Me.ChartBar.Axes.Bottom.Automatic = False

        Me.ChartBar.Axes.Bottom.Labels.Align = -45 '设置文本角度

        Me.ChartBar.Axes.Bottom.Labels.MultiLine = True

        Me.ChartBar.Axes.Bottom.Labels.DateTimeFormat = "yyyy-MM-dd"
        Me.ChartBar.Series(0).XValues.DateTime = True

        Dim timeStamp1 As Long = 1704822366
        Dim timeStamp As New DateTimeOffset(New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc))
        Dim dateTimelong1 As DateTime = (timeStamp + TimeSpan.FromSeconds(timeStamp1)).LocalDateTime
        ' Rebuilding from its parts keeps only whole seconds and yields a DateTime of Unspecified
        ' kind before ToOADate.
        Dim dateTime1 As New DateTime(dateTimelong1.Year, dateTimelong1.Month, dateTimelong1.Day, dateTimelong1.Hour, dateTimelong1.Minute, dateTimelong1.Second)

        Dim timeStamp2 As Long = 1704823530
        Dim dateTimelong2 As DateTime = (timeStamp + TimeSpan.FromSeconds(timeStamp2)).LocalDateTime
        Dim dateTime2 As New DateTime(dateTimelong2.Year, dateTimelong2.Month, dateTimelong2.Day, dateTimelong2.Hour, dateTimelong2.Minute, dateTimelong2.Second)


        Me.ChartBar.Axes.Bottom.Maximum = dateTime2.ToOADate
        Me.ChartBar.Axes.Bottom.Minimum = dateTime1.ToOADate
    End Sub

    ''' <summary>
    ''' Adds a new Line series to ChartBar and feeds it one PointF per entry of the coordinate
    ''' arrays.
    ''' </summary>
    Public Sub AddSampleLine()
        Dim ff As New Steema.TeeChart.Styles.Line()

        ChartBar.Series.Add(ff)
        Dim xcoordinates() As Double = {10, 20, 30, 40}
        Dim ycoordinates() As Double = {50, 60, 70, 80}
        Dim labels() As String = {"Label1", "Label2", "Label3", "Label4"}

        For i As Integer = 0 To xcoordinates.Length - 1
            Dim ppx As New PointF(xcoordinates(i), ycoordinates(i))
            ppx.X = labels(i)
            ff.Add(ppx)
        Next
    End Sub
    ''' <summary>
    ''' The series is already added to ChartBar, so the caller fills the returned object directly.
    ''' </summary>
    Public Function AddTeeChartStylesLine() As Steema.TeeChart.Styles.Line
        Dim ff As New Steema.TeeChart.Styles.Line()

        ChartBar.Series.Add(ff)

        Return ff
    End Function

    ''' <summary>
    ''' Resets Grid_config to a header row plus row 1 (start time) and row 2 (end time).
    ''' MysqlDataDispose reads these two rows by position and treats every later row as a device
    ''' filter.
    ''' </summary>
    Public Sub init_Grid_config()
        With Me.Grid_config
            .NewFile()
            .Cols = 3
            .Rows = 3
            .DisplayRowNumber = False '不显示行号
            .Cell(0, 0).Text = "序号"
            .Cell(0, 1).Text = "属性"
            .Cell(0, 2).Text = "属性值"
            ' Width 0 hides the numbering column. Locking column 1 keeps the property names, which
            ' Grid_configDeleteRow tests, from being edited.
            .Column(0).Width = 0
            .Column(1).Width = 150
            .Column(1).Locked = True
            .Column(2).Width = 200
            .Column(1).Alignment = FlexCell.AlignmentEnum.CenterCenter
            .Column(2).Alignment = FlexCell.AlignmentEnum.CenterCenter
            .Cell(1, 1).Text = "开始时间"
            .Cell(2, 1).Text = "结束时间"

            ' Both value cells get cell type 8; their text is what MysqlDataDispose parses with
            ' DateTime.Parse.
            .Cell(1, 2).CellType = CType(8, FlexCell.CellTypeEnum)
            .Cell(2, 2).CellType = CType(8, FlexCell.CellTypeEnum)

        End With
    End Sub

    ''' <summary>
    ''' A present file replaces the whole grid, including any 机型 rows saved earlier.
    ''' </summary>
    Public Sub FileTo_Grid_config()
        If System.IO.File.Exists(filepath) Then
            Me.Grid_config.OpenFile(filepath)
        End If
    End Sub

    Public Sub Grid_config_FileTo()
        Me.Grid_config.SaveFile(filepath)
    End Sub

    ''' <summary>
    ''' Saving here keeps the time range and device rows for the next start.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '========================================================================================================
        ' 【函数名】 Form1_FormClosing
        ' 【函数功能】 保存临时执行的信息
        '========================================================================================================
        Grid_config_FileTo()
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        '添加机型
        Me.Grid_config.AddItem("", True)
        ' "机型" in column 1 marks the row as deletable by Grid_configDeleteRow; column 2 then holds
        ' the name fragment used in a LIKE filter.
        Me.Grid_config.Cell(Grid_config.Rows - 1, 1).Text = "机型"
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        '删除选中机型
        Grid_configDeleteRow(Me.Grid_config.ActiveCell.Row)
    End Sub
    ''' <summary>
    ''' Only rows labelled 机型 are removed, so the two time rows, which the query reads at positions
    ''' 1 and 2, can't be deleted this way.
    ''' </summary>
    Public Sub Grid_configDeleteRow(erow As Integer)
        Dim as_text As String = Me.Grid_config.Cell(erow, 1).Text
        If as_text.Equals("机型") Then
            Me.Grid_config.Row(erow).Delete()
        End If
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        '清空机型
        init_Grid_config()
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        '查询
        MysqlDataDispose()
    End Sub

    ''' <summary>
    ''' Builds a query from Grid_config and groups the result into rowdic, keyed by the timemills
    ''' text. Each value maps one device name to "1" for EV_ONLINE, "0" for EV_OFFLINE and an empty
    ''' string for any other event. A "columndic" entry maps each distinct device name to the index
    ''' of its first row and later supplies the grid columns. rowdic then goes to
    ''' initGrid_Mysqldate.
    ''' </summary>
    Public Sub MysqlDataDispose()
        '日期
        Dim timeStamp As New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        '设备
        Dim selectstr As String = "SELECT `deviceName`,`eventName`,`timestamp`,`timemills`FROM `mqqtmysql`.`devicestate` WHERE"
        Dim selectstrv As String = String.Empty

        '获取开始时间
        Dim starttime As DateTime

        '获取结束时间
        Dim stoptime As DateTime
        '获取日期
        Try
            ' DateTime.Parse reads the text in the current culture. Any parse failure lands in the
            ' Catch, shows the message and ends the query.
            starttime = DateTime.Parse(Grid_config.Cell(1, 2).Text.Trim)
            stoptime = DateTime.Parse(Grid_config.Cell(2, 2).Text.Trim)
            If IsNothing(starttime) OrElse IsNothing(stoptime) Then
                MsgBox(String.Format("数据查询失败！！！{0}原因:{1}日期输入错误", vbCrLf, vbCrLf))
            End If
        Catch ex As Exception
            MsgBox(String.Format("数据查询失败！！！{0}原因:{1}日期输入错误", vbCrLf, vbCrLf))
            Exit Sub
        End Try
        ' Row 1 adds the lower bound and row 2 the upper bound, each followed by And. Every row
        ' from 3 on adds one OR'd name condition, so the device filters join each other by OR and
        ' the time range by AND.
        For i As Integer = 1 To Grid_config.Rows - 1
            If i = 1 Then
                ' The entered time is local wall-clock time, turned into UTC before it is counted
                ' from the epoch. TotalSeconds may carry a fraction, which goes into the quoted
                ' literal unchanged.
                selectstr = String.Format("{0}`timestamp`>='{1}' And ", selectstr, (starttime.ToUniversalTime().Subtract(timeStamp)).TotalSeconds)
            ElseIf i = 2 Then
                selectstr = String.Format("{0}`timestamp`<='{1}' And ", selectstr, (stoptime.ToUniversalTime().Subtract(timeStamp)).TotalSeconds)
            Else
                ' Each fragment is passed through MySqlHelper.EscapeString and wrapped in %
                ' wildcards, so a row holding ab matches any device name containing ab. An empty
                ' row gives '%%', which matches any non-null name.
                selectstrv = String.Format("{0}OR deviceName LIKE '%{1}%'{2}", selectstrv, MySqlHelper.EscapeString(Grid_config.Cell(i, 2).Text.Trim), vbCrLf)
            End If
        Next
        If Not String.IsNullOrEmpty(selectstrv) Then
            ' Remove(0, 2) drops the leading "OR" of the first fragment. With rows a and b the
            ' condition becomes "(deviceName LIKE '%a%' OR deviceName LIKE '%b%')", with a line
            ' break before the second OR, once Trim strips the final line break.
            selectstrv = selectstrv.Remove(0, 2)
            selectstr = String.Format("{0}({1})   ORDER BY (`timemills`) DESC", selectstr, selectstrv.Trim)
        Else
            ' With no device rows every device in the time range is read.
            selectstr = String.Format("{0}1 = 1   ORDER BY (`timemills`) DESC", selectstr)
        End If

        '返回数据
        Dim rowdic As New Dictionary(Of String, Dictionary(Of String, String))

        ' Values are strings, so the row index i is stored here through implicit conversion to
        ' text.
        Dim columndic As New Dictionary(Of String, String)

        Try
            Using sqldbe As New DbExecutor(DbExecutor.DbTypeEnum.Mysql, GdbConnString)
                sqldbe.Open()
                Dim dtr As DataTable = sqldbe.ExecuteDataTable(selectstr, True)
                If IsNothing(dtr) OrElse dtr.Rows.Count = 0 OrElse dtr.Columns.Count = 0 Then
                    MsgBox(String.Format("数据查询失败！！！{0}原因:{1}数据查询语句异常:{2}", vbCrLf, vbCrLf, selectstr))
                Else
                    ' The "columndic" entry shares rowdic with the timestamp keys;
                    ' initGrid_Mysqldate finds it and skips it by that key.
                    rowdic.Add("columndic", columndic)
                    For i As Integer = 0 To dtr.Rows.Count - 1
                        Dim celldic As New Dictionary(Of String, String)
                        Dim eventvalue As String = String.Empty
                        ' Column 1 is eventName. eventvalue is a String, so the numbers are stored
                        ' as "1" and "0", and any other event leaves it empty.
                        If dtr.AsEnumerable()(i).Item(1).ToString().Trim.Equals("EV_ONLINE") Then
                            eventvalue = 1
                        ElseIf dtr.AsEnumerable()(i).Item(1).ToString().Trim.Equals("EV_OFFLINE") Then
                            eventvalue = 0
                        End If
                        If Not columndic.ContainsKey(dtr.AsEnumerable()(i).Item(0).ToString().Trim) Then
                            columndic.Add(dtr.AsEnumerable()(i).Item(0).ToString().Trim, i)
                        End If
                        celldic.Add(dtr.AsEnumerable()(i).Item(0).ToString().Trim, eventvalue)
                        ' Column 3 is timemills. Rows sharing a millisecond keep only the first
                        ' one in descending order; the others are written to the console and
                        ' dropped, even when they belong to another device.
                        If Not rowdic.ContainsKey(dtr.AsEnumerable()(i).Item(3).ToString().Trim) Then
                            rowdic.Add(dtr.AsEnumerable()(i).Item(3).ToString().Trim, celldic)
                        Else
                            Console.WriteLine(String.Format("重复字段:{0}", dtr.AsEnumerable()(i).Item(3).ToString().Trim))
                        End If
                    Next
                End If
            End Using
            ' Runs after the Using block has closed the connection. Exceptions thrown while the
            ' grid or the chart is built also reach the Catch below.
            initGrid_Mysqldate(rowdic)
        Catch ex As Exception
            MsgBox(String.Format("数据查询失败！！！{0}原因:{1}{2}", vbCrLf, vbCrLf, ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Lists one grid row per timestamp in rowdic. It also gathers, per device, a map of Unix
    ''' second to state, along with the earliest and latest second overall, and hands all of it to
    ''' InitLineChart.
    ''' </summary>
    Public Sub initGrid_Mysqldate(rowdic As Dictionary(Of String, Dictionary(Of String, String)))
        If IsNothing(rowdic) OrElse rowdic.Count = 0 OrElse Not rowdic.ContainsKey("columndic") Then
            MsgBox("数据加载失败！！数据为空或未检测到列信息。")
            Return
        End If

        Dim starttime As Long = 0
        Dim stoptime As Long = 0

        Dim deviceDic As New Dictionary(Of String, Dictionary(Of Long, Double))
        Dim columndic As Dictionary(Of String, String) = rowdic("columndic")

        With Me.Grid_Mysqldate
            .NewFile()
            .AutoRedraw = False
            ' Column 0 holds the row number, 1 the local time text, 2 the Unix seconds, and 3
            ' onward one column per device in columndic key order.
            .Cols = columndic.Count + 3
            .Rows = 1
            .DisplayRowNumber = True '显示行号
            .Cell(0, 0).Text = "序号"
            .Cell(0, 1).Text = "时间"
            .Cell(0, 2).Text = "时间戳"

            .Column(0).Width = 20
            .Column(1).Width = 150
            .Column(1).Alignment = FlexCell.AlignmentEnum.CenterCenter

            For i As Integer = 0 To columndic.Count - 1
                .Cell(0, i + 3).Text = columndic.Keys(i)
                .Column(i + 3).Alignment = FlexCell.AlignmentEnum.CenterCenter
            Next

            '日期
            Dim timeStamp As New DateTimeOffset(New DateTime(1970, 1, 1), TimeSpan.Zero)

            For Each keyv As KeyValuePair(Of String, Dictionary(Of String, String)) In rowdic
                If keyv.Key.Equals("columndic") Then
                    Continue For
                End If
                .AddItem("", True)
                ' A key that is not numeric makes Long.Parse throw, which ends in
                ' MysqlDataDispose's Catch.
                Dim timeStampLong As Long = Long.Parse(keyv.Key)
                ' "/" yields a Double that is turned back into a Long by rounding to the nearest
                ' value, ties to even: 1400 ms gives 1, 1500 gives 2, 2500 gives 2.
                timeStampLong = timeStampLong / 1000
                Dim dateTimelong As DateTime = (timeStamp + TimeSpan.FromSeconds(timeStampLong)).LocalDateTime
                ' 0 serves as "not yet set". After the loop the two values span the rows of all
                ' devices, not of each device alone.
                If starttime = 0 OrElse timeStampLong < starttime Then
                    starttime = timeStampLong
                End If
                If stoptime = 0 OrElse timeStampLong > stoptime Then
                    stoptime = timeStampLong
                End If
                .Cell(.Rows - 1, 1).Text = dateTimelong.ToString("yyyy-MM-dd HH:mm:ss")
                .Cell(.Rows - 1, 2).Text = timeStampLong.ToString
                ' keyv.Value holds one device, so this writes only the cell under the header equal
                ' to that device name.
                For Each ss As KeyValuePair(Of String, String) In keyv.Value
                    For coli As Integer = 0 To columndic.Count - 1
                        If .Cell(0, coli + 3).Text.Equals(ss.Key) Then
                            .Cell(.Rows - 1, coli + 3).Text = ss.Value
                        End If
                    Next
                Next

                '保存数据
                Dim keyVs As Dictionary(Of Long, Double)
                ' Values(0) is "1", "0" or an empty string, which is stored as 0.5. Two millisecond
                ' keys that round to the same second overwrite each other, and the later row in
                ' enumeration wins.
                Dim eventvalue As Double = If(keyv.Value.Values(0) = "", 0.5, CDbl(keyv.Value.Values(0)))
                ' Keys(0) is the row's only device name.
                If deviceDic.ContainsKey(keyv.Value.Keys(0)) Then
                    keyVs = deviceDic.Item(keyv.Value.Keys(0))
                    If keyVs.ContainsKey(timeStampLong) Then
                        keyVs(timeStampLong) = eventvalue
                    Else
                        keyVs.Add(timeStampLong, eventvalue)
                    End If
                Else
                    keyVs = New Dictionary(Of Long, Double)
                    keyVs.Add(timeStampLong, eventvalue)
                    deviceDic.Add(keyv.Value.Keys(0), keyVs)
                End If
            Next
        End With
        ' Redraw stays off while rows are added and is restored here, followed by one Refresh.
        Me.Grid_Mysqldate.AutoRedraw = True
        Me.Grid_Mysqldate.Refresh()
        InitLineChart(deviceDic, starttime, stoptime)

    End Sub
    ''' <summary>
    ''' One custom vertical axis per device, in deviceDic key order, rebuilt by InitCustomAxes on
    ''' each query.
    ''' </summary>
    Private _axis As List(Of Steema.TeeChart.Axis)
    ''' <summary>
    ''' Device name to its step line; InitLineChart fills the lines and FastLine1_Click searches
    ''' them.
    ''' </summary>
    Private _fastLine As Dictionary(Of String, FastLine)

    ''' <summary>
    ''' Bound (1) gives two slots, 0 and 1, which match the two Cases in CursorChangeDataDisplay.
    ''' </summary>
    Private _curSor(1) As CursorTool
    Private Sub InitTeeChart(deviceDic As Dictionary(Of String, Dictionary(Of Long, Double)), starttime As Long, stoptime As Long)
        ' Repainting is held off until axes, lines and cursors are all set, then one Refresh draws
        ' them.
        Me.ChartBar.AutoRepaint = False

        Me.ChartBar.Header.Lines = New String() {""}
        Me.ChartBar.Panning.InsideBounds = True
        ' Only vertical panning is allowed, so the time range set in InitCustomAxes stays in
        ' place.
        Me.ChartBar.Panning.Allow = ScrollModes.Vertical

        ' Axes must be built before the lines, since InitFastLine binds line i to _axis(i) by
        ' position in deviceDic.
        InitCustomAxes(deviceDic, starttime, stoptime)
        InitFastLine(deviceDic)
        InitCursor()
        Me.ChartBar.AutoRepaint = True
        Me.ChartBar.Refresh()
    End Sub

    ''' <summary>
    ''' 初始化坐标轴
    ''' </summary>
    Private Sub InitCustomAxes(deviceDic As Dictionary(Of String, Dictionary(Of Long, Double)), starttime As Long, stoptime As Long)

        ' Clearing both lists makes a repeated query replace the previous devices' axes instead of
        ' adding to them.
        _axis.Clear()
        Me.ChartBar.Axes.Custom.Clear()
        Me.ChartBar.Walls.Visible = False


        '横坐标轴
        Me.ChartBar.Axes.Bottom.Title.Caption = "时间轴"
        Me.ChartBar.Axes.Bottom.Title.Visible = False
        Me.ChartBar.Axes.Bottom.MaximumOffset = 4
        Me.ChartBar.Axes.Bottom.MinimumOffset = 4
        Me.ChartBar.Axes.Bottom.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dash
        Me.ChartBar.Axes.Bottom.Grid.Width = 2
        Me.ChartBar.Axes.Bottom.Ticks.Color = Color.FromArgb(0, 255, 255)
        Me.ChartBar.Axes.Bottom.Ticks.Length = 4
        Me.ChartBar.Axes.Bottom.Ticks.Width = 4
        Me.ChartBar.Axes.Bottom.Grid.Transparency = 60
        '设置X最大最小值
        Me.ChartBar.Axes.Bottom.Automatic = False
        '日期
        Dim timeStamp As New DateTimeOffset(New DateTime(1970, 1, 1, 0, 0, 0), TimeSpan.Zero)
        Dim dateTime As DateTime = timeStamp.AddSeconds(stoptime).LocalDateTime
        Me.ChartBar.Axes.Bottom.Maximum = dateTime.ToOADate

        dateTime = timeStamp.AddSeconds(starttime).LocalDateTime
        Me.ChartBar.Axes.Bottom.Minimum = dateTime.ToOADate

        Me.ChartBar.Axes.Bottom.Logarithmic = False
        Me.ChartBar.Axes.Bottom.Labels.DateTimeFormat = "yyyy-MM-dd HH"

        '纵坐标轴
        Me.ChartBar.Axes.Left.Title.Caption = "电流-电压轴"
        Me.ChartBar.Axes.Left.Title.Visible = False
        Me.ChartBar.Axes.Left.MaximumOffset = 4
        Me.ChartBar.Axes.Left.MinimumOffset = 4
        Me.ChartBar.Axes.Left.Grid.Style = System.Drawing.Drawing2D.DashStyle.Dash
        Me.ChartBar.Axes.Left.Grid.Width = 2
        Me.ChartBar.Axes.Left.Ticks.Color = Color.FromArgb(0, 255, 255)
        Me.ChartBar.Axes.Left.Ticks.Length = 2
        Me.ChartBar.Axes.Left.Ticks.Width = 2
        Me.ChartBar.Axes.Left.Grid.Transparency = 60
        '设置Y最大最小值
        Me.ChartBar.Axes.Left.Automatic = False
        Me.ChartBar.Axes.Left.Minimum = 0.001
        Me.ChartBar.Axes.Left.Maximum = 1000
        '设置对数坐标 
        Me.ChartBar.Axes.Left.Logarithmic = True
        For i As Integer = 0 To deviceDic.Count - 1
            _axis.Add(New Steema.TeeChart.Axis)
            _axis(i).Title.Caption = deviceDic.Keys(i)
            _axis(i).Title.Font.Brush.Color = Color.GhostWhite
            _axis(i).Title.Angle = 0
            ' Each component wraps past 255, so from i = 22 on the colours repeat.
            _axis(i).AxisPen.Color = Color.FromArgb(255, i * 12 Mod 256, 255 - i * 10 Mod 256, i * 6 Mod 256)
            _axis(i).OtherSide = True
            ' Each device gets its own 4% band of the chart height, stepped by 8%: the third type
            ' (i = 2) spans 16% to 20%. From 13 types on, step and band shrink to fit in 100%.
            _axis(i).StartPosition = i * Math.Min(8, 100 / deviceDic.Count)
            _axis(i).EndPosition = _axis(i).StartPosition + Math.Min(4, 50 / deviceDic.Count)
            ' A fixed range of 0 to 1 with increment 1 labels only 0 and 1; the 0.5 used for other
            ' events lies midway in the band.
            _axis(i).Automatic = False
            _axis(i).Minimum = 0
            _axis(i).Maximum = 1
            _axis(i).Increment = 1 '增量
            _axis(i).Grid.Visible = False
            _axis(i).Labels.Angle = 0
            Me.ChartBar.Axes.Custom.Add(_axis(i))

        Next
    End Sub

    ''' <summary>
    ''' 初始化快速折线
    ''' </summary>
    Private Sub InitFastLine(deviceDic As Dictionary(Of String, Dictionary(Of Long, Double)))
        ' Clears every series on ChartBar, including any added by AddSampleLine or
        ' AddTeeChartStylesLine.
        Me.ChartBar.Series.Clear()
        _fastLine.Clear()
        For i As Integer = 0 To deviceDic.Count - 1
            _fastLine.Add(deviceDic.Keys(i), New Steema.TeeChart.Styles.FastLine)
            AddHandler _fastLine.Item(deviceDic.Keys(i)).Click, AddressOf FastLine1_Click
            _fastLine.Item(deviceDic.Keys(i)).TreatNulls = TreatNullsStyle.DoNotPaint
            '注册折线到ChartBar
            Me.ChartBar.Series.Add(_fastLine.Item(deviceDic.Keys(i)))
            _fastLine.Item(deviceDic.Keys(i)).XValues.DateTime = True
            _fastLine.Item(deviceDic.Keys(i)).Title = String.Format("{0}", deviceDic.Keys(i))
            _fastLine.Item(deviceDic.Keys(i)).Transparency = 0
            ' _axis and deviceDic.Keys share one index order, which pairs each line with its device's
            ' band.
            _fastLine.Item(deviceDic.Keys(i)).CustomVertAxis = _axis(i)
            ' Stairs holds each value as a horizontal step until the next point, so state changes
            ' show as vertical jumps.
            _fastLine.Item(deviceDic.Keys(i)).Stairs = True
            _fastLine.Item(deviceDic.Keys(i)).LinePen.Color = Color.GhostWhite
            _fastLine.Item(deviceDic.Keys(i)).LinePen.Width = 2
            _fastLine.Item(deviceDic.Keys(i)).Legend.Visible = False
        Next
    End Sub
    ''' <summary>
    ''' Creates one vertical cursor per _curSor slot, none following the mouse at first. Tag holds
    ''' the slot index, which CursorChange and ChartBar_MouseDoubleClick read.
    ''' </summary>
    Private Sub InitCursor()
        '添加游标
        Me.ChartBar.Tools.Clear()
        For i As Integer = 0 To _curSor.Length - 1
            _curSor(i) = New Steema.TeeChart.Tools.CursorTool
            Me.ChartBar.Tools.Add(_curSor(i))
            _curSor(i).Style = CursorToolStyles.Vertical  '竖线
            _curSor(i).OriginalCursor = Cursors.Default '鼠标
            _curSor(i).Pen.Style = Drawing2D.DashStyle.Dot '虚线
            _curSor(i).Pen.Width = 2 '粗细
            _curSor(i).Tag = i
            _curSor(i).Active = True
            _curSor(i).FollowMouse = False '跟随鼠标
            AddHandler _curSor(i).Change, AddressOf CursorChange
            Select Case i
                Case 0
                    _curSor(i).Pen.Color = Color.Orange
                Case 1
                    _curSor(i).Pen.Color = Color.Lime
                Case 2
                    _curSor(i).Pen.Color = Color.FromArgb(255, 128, 255)
            End Select

        Next
    End Sub

    ''' <summary>
    ''' 游标改变
    ''' </summary>
    Private Sub CursorChange(sender As System.Object, e As CursorChangeEventArgs)
        ' The late-bound tag is the slot index that InitCursor stored.
        Dim index As Integer = sender.tag
        CursorChangeDataDisplay(index)
    End Sub

    ''' <summary>
    ''' 游标改变数值显示
    ''' </summary>
    Private Sub CursorChangeDataDisplay(index As Integer)
        ' Cursor 0 fills labY1 and cursor 1 fills labY2. Each Tag keeps the time as seconds since
        ' DateTime.MinValue, taken from Ticks, so the gap is the moved cursor's new value against
        ' the other cursor's last stored one.
        Dim dateTime1 As Double = 0
        Dim dateTime2 As Double = 0

        Select Case index
            Case 0
                ' The chart's x values are local wall-clock times.
                dateTime1 = _curSor(index).XValue
                Dim cursorTime As DateTime = DateTime.FromOADate(dateTime1)
                labY1.Text = cursorTime.ToString("yyyy-MM-dd HH:mm:ss")
                Dim time As New TimeSpan(cursorTime.Ticks)
                labY1.Tag = time.TotalSeconds
            Case 1
                dateTime2 = _curSor(index).XValue
                Dim cursorTime As DateTime = DateTime.FromOADate(dateTime2)
                labY2.Text = cursorTime.ToString("yyyy-MM-dd HH:mm:ss")
                Dim time As New TimeSpan(cursorTime.Ticks)
                labY2.Tag = time.TotalSeconds
        End Select

        ' dateTime1 and dateTime2 are overwritten here with the seconds from both Tags. A Tag
        ' never set fails TryParse and gives 0.
        Double.TryParse(labY1.Tag, dateTime1)
        Double.TryParse(labY2.Tag, dateTime2)

        ' Example: labY1 at 10:00:00 and labY2 at 08:30:15 on the same day give -5385, so the text
        ' is " - " then 1:29:45. The parts are not zero-padded, so 65 seconds shows as 0:1:5, and
        ' days appear only from one full day on.
        Dim dateTimesub As Double = dateTime2 - dateTime1
        lab1_2.Text = ""
        If dateTimesub < 0 Then
            lab1_2.Text = " - "
        End If
        dateTimesub = Math.Abs(dateTimesub)
        Dim ddtime As TimeSpan = TimeSpan.FromSeconds(dateTimesub)
        If ddtime.Days > 0 Then
            lab1_2.Text = String.Format("{0}{1}天 ", lab1_2.Text, ddtime.Days)
        End If
        lab1_2.Text = String.Format("{0}{1}:{2}:{3}", lab1_2.Text, ddtime.Hours, ddtime.Minutes, ddtime.Seconds)
    End Sub

    '当前跟随鼠标的游标
    Private _curTool As CursorTool

    '双击事件（添加\切换游标到最近曲线）
    Private Sub ChartBar_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ChartBar.MouseDoubleClick
        ' A middle double-click undoes the zoom. The first left double-click makes cursor 0 follow
        ' the mouse. Later ones act only after a right click has released the current cursor: they
        ' move to the next slot by Tag and wrap to 0, so with two cursors the order is 0, 1, 0.
        ' While the current cursor still follows, a double-click does nothing.
        If e.Button = MouseButtons.Middle Then
            '重置缩放比例
            ChartBar.Zoom.Undo()
            Exit Sub
        ElseIf e.Button = MouseButtons.Left Then
            '添加游标
            If _curTool Is Nothing Then
                Dim index As Integer = 0
                _curTool = _curSor(index)
                _curTool.FollowMouse = True
                Exit Sub
            End If
            '切换跟随
            If Not _curTool.FollowMouse Then
                Dim index As Integer = _curTool.Tag
                _curTool.FollowMouse = False
                index += 1
                If index >= _curSor.Length Then
                    index = 0
                    _curTool = _curSor(index)
                    _curTool.FollowMouse = True
                    Exit Sub
                End If

                _curTool = _curSor(index)
                _curTool.FollowMouse = True
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' A right click pins the following cursor where it stands and leaves _curTool set, so the next
    ''' left double-click moves on to the next slot.
    ''' </summary>
    Private Sub ChartBar_MouseClick(sender As Object, e As MouseEventArgs) Handles ChartBar.MouseClick
        If e.Button = MouseButtons.Middle Then
            '重置缩放比例
            ChartBar.Zoom.Undo()
            Exit Sub
        ElseIf e.Button = MouseButtons.Right Then
            If IsNothing(_curTool) Then
                Exit Sub
            End If
            _curTool.FollowMouse = False
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' The match is by Title, which InitFastLine sets to the device name, a distinct dictionary key
    ''' for each line.
    ''' </summary>
    Private Sub FastLine1_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim selLine As FastLine = CType(sender, FastLine)
        For Each fastline As KeyValuePair(Of String, FastLine) In _fastLine
            If fastline.Value.Title.Equals(selLine.Title) Then
                selLine = fastline.Value
                '显示机型
                Dim cy As Double = 0
                Me.labdevanme.Text = selLine.Title
                '显示数值
                Dim val As Integer = selLine.YScreenToValue(e.Y)
                Me.labval.Text = val.ToString
                '显示日期
                cy = ChartBar.Series(0).XScreenToValue(e.X)

                Dim dateTime As DateTime = DateTime.FromOADate(cy)
                Me.labDate.Text = dateTime.ToString("yyyy-MM-dd HH:mm:ss")
            End If
        Next

    End Sub
End Class
