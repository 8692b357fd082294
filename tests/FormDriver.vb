Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives Form1 as a user does: opens it, clicks its buttons, closes the message boxes it shows
''' and sends mouse events to the chart.
''' </summary>
Friend Module FormDriver
    ''' <summary>Seconds since 1970 UTC of the first test event.</summary>
    Public Const T0 As Long = 1700000000

    ''' <summary>
    ''' Opens Form1 with no saved config.flx from an earlier test, in a time zone that is neither
    ''' UTC nor UTC+8.
    ''' </summary>
    Public Function StartForm(Optional keepConfig As Boolean = False) As Form1
        Environment.SetEnvironmentVariable("TZ", "America/New_York")
        TimeZoneInfo.ClearCachedData()
        If Not keepConfig Then IO.File.Delete(String.Format("{0}\config.flx", Application.StartupPath))
        Dim form As New Form1
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Clicks the button and closes each message box it opens, giving back their texts.
    ''' </summary>
    Public Function ClickClosingMessages(button As ToolStripButton) As List(Of String)
        Dim texts As New List(Of String)
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                        texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                        box.Close()
                    Next
                End Sub
            timer.Start()
            button.PerformClick()
        End Using
        Return texts
    End Function

    ''' <summary>
    ''' Stores two devices' events, test-dev-a online at T0 and offline at T0 + 100 s, test-dev-b
    ''' offline at T0 + 50 s and online at T0 + 150 s, enters both devices and queries.
    ''' </summary>
    Public Function Query(form As Form1) As List(Of String)
        Store(form, ("test-dev-a", "EV_ONLINE", 0), ("test-dev-a", "EV_OFFLINE", 100), ("test-dev-b", "EV_OFFLINE", 50), ("test-dev-b", "EV_ONLINE", 150))
        For Each device As String In {"test-dev-a", "test-dev-b"}
            form.ToolStripButton1.PerformClick()
            form.Grid_config.Cell(form.Grid_config.Rows - 1, 2).Text = device
        Next
        Return QueryRange(form)
    End Function

    ''' <summary>
    ''' Replaces the test devices' events by these, each at T0 plus its seconds.
    ''' </summary>
    Public Sub Store(form As Form1, ParamArray rows() As (Name As String, EventName As String, Seconds As Integer))
        Using connection As New MySqlConnection(form.GdbConnString)
            connection.Open()
            Call New MySqlCommand("DELETE FROM devicestate WHERE deviceName LIKE 'test-dev-%'", connection).ExecuteNonQuery()
            For Each row In rows
                Dim insert As New MySqlCommand("INSERT INTO devicestate VALUES (@name, @event, @seconds, @seconds * 1000)", connection)
                insert.Parameters.AddWithValue("@name", row.Item1)
                insert.Parameters.AddWithValue("@event", row.Item2)
                insert.Parameters.AddWithValue("@seconds", T0 + row.Item3)
                insert.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Enters the range from T0 - 10 s to T0 + 200 s and clicks 查询.
    ''' </summary>
    Public Function QueryRange(form As Form1) As List(Of String)
        form.Grid_config.Cell(1, 2).Text = Time(T0 - 10)
        form.Grid_config.Cell(2, 2).Text = Time(T0 + 200)
        Return ClickClosingMessages(form.ToolStripButton4)
    End Function

    ''' <summary>The local wall-clock text of these seconds since 1970.</summary>
    Public Function Time(seconds As Long) As String
        Return DateTimeOffset.FromUnixTimeSeconds(seconds).LocalDateTime.ToString("yyyy-MM-dd HH:mm:ss")
    End Function

    ''' <summary>
    ''' Raises a mouse event (MouseDown, MouseMove, MouseUp, MouseClick, MouseDoubleClick) on the
    ''' control at (x, y), as Windows Forms does for a user's mouse.
    ''' </summary>
    Public Sub Mouse(control As Control, name As String, button As MouseButtons, x As Integer, y As Integer)
        Dim raise As MethodInfo = GetType(Control).GetMethod("On" & name, BindingFlags.NonPublic Or BindingFlags.Instance)
        raise.Invoke(control, {New MouseEventArgs(button, If(name = "MouseDoubleClick", 2, 1), x, y, 0)})
    End Sub
End Module
