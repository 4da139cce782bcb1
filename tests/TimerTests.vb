Imports MCU

''' <summary>Form1.Timer1_Tick: the minute's work, the scheduled collection among it.</summary>
Public Class TimerTests
    Inherits Harness

    ''' <summary>One minute's tick; the tick re-checks the licence at minute 0, so that minute is waited out.</summary>
    Private Sub Tick()
        ' The wait avoids minute 0 and keeps five seconds before the minute ends. This way the
        ' clock reading and the tick fall in the same minute, waiting at most 70.
        Assert.True(WaitFor(Function() Minute(Now) <> 0 And Second(Now) < 55, 70))
        ' LastMinute is set to -1, so the tick does not treat the current minute as already
        ' handled.
        GetType(Form1).GetField("LastMinute", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Main, -1)
        Main.ToolStripStatusLabel4.Text = ""
        Dim shown = String.Format("{0:yyyy-MM-dd HH:mm}", Now)
        Call_("Timer1_Tick", Main.Timer1, EventArgs.Empty)
        ' The status label showing this minute is the sign that the tick did its minute's work.
        Assert.Equal(shown, Main.ToolStripStatusLabel4.Text)
    End Sub

    Private Function Online() As Station
        Sensor("00001", "1", "1", "M-ZXN", 0, 100)
        Sql("insert into s_mcu_name values('00001','站','13800000003')")
        Start()
        Dim s = Connect()
        s.Send("HB 13800000003")
        ' "$" is all the station has received by this point. Later checks compare against it.
        Assert.True(WaitFor(Function() myMCU(1).Net_state = "在线" And s.Received = "$"))
        Return s
    End Function

    <Fact>
    Public Sub TaskOnInsideItsWindowCollects()
        Dim s = Online()
        Main.Task_run = True
        Main.Task_MM = 1
        Main.Task_Btime = Now.AddHours(-1)
        Main.Task_Etime = Now.AddHours(1)
        Tick()
        Assert.Contains("MCU32 00001 Begin", s.Received)
        Assert.Contains("MCU32 00001 Read", s.Received)
    End Sub

    <Fact>
    Public Sub TaskOffOutsideItsWindowOrOffTheIntervalSendsNothing()
        Dim s = Online()
        ' Each tuple gives run, interval in minutes, window start and window end as minute
        ' offsets. The cases are, in turn: task off, window not yet begun, window already ended,
        ' and start 61 minutes ago, which is not a multiple of 1000.
        For Each task In {(False, 1, -60, 60), (True, 1, 10, 60), (True, 1, -60, -10), (True, 1000, -61, 60)}
            Main.Task_run = task.Item1
            Main.Task_MM = task.Item2
            Main.Task_Btime = Now.AddMinutes(task.Item3)
            Main.Task_Etime = Now.AddMinutes(task.Item4)
            Tick()
        Next
        ' Nothing but the first "$" arrives in any of the four cases.
        Assert.Equal("$", s.Received)
    End Sub
End Class
