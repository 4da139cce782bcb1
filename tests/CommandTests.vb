Imports MCU

''' <summary>Station commands (MCU_SET_CZ) over loopback, and the answers that come back to the screen.</summary>
Public Class CommandTests
    Inherits Harness

    ''' <summary>The station, online through its heartbeat.</summary>
    Private Function Online(no As String, phone As String) As Station
        ' The heartbeat sent below carries only the phone number, so this s_mcu_name row is what
        ' ties it to station no, and it must go in before Start, which loads the stations from the
        ' rows the test put in.
        Sensor(no, "ZX", "1", "R-ZX", 0, 500)
        Sql("insert into s_mcu_name values('" & no & "','站','" & phone & "')")
        Start()
        Dim s = Connect()
        s.Send("HB " & phone)
        Assert.True(WaitFor(Function() myMCU(1).Net_state = "在线"))
        Main.WaitT(1)
        Return s
    End Function

    ''' <summary>This thread's command screen, loaded.</summary>
    Private Function Commands() As MCU_SET_CZ
        ' Calling the Load handler directly fills the screen without showing it.
        Dim screen = MCU.My.MyProject.Forms.MCU_SET_CZ
        Click(screen, "MCU_SET_CZ_Load")
        Return screen
    End Function

    <Fact>
    Public Sub EachCommandSendsItsFrameAndTheClockAnswerShows()
        ' This second station gets no s_mcu_name row and sends no heartbeat, so it stays offline;
        ' it is the target of the command sent further down.
        Sensor("0000000002", "ZX", "1", "R-ZX", 0, 500)
        Dim s = Online("0000000001", "13800000001")
        Dim screen = Commands()
        screen.TextBox1.Text = "1 5 10"
        Dim codes As New List(Of String)
        For Each button In {"Button1_Click", "Button2_Click", "Button3_Click", "Button4_Click", "Button5_Click", "Button6_Click"}
            ' Everything received before the click is set aside, so the frame checked below holds
            ' only what this one button sent.
            Dim before = s.Received.Length
            Click(screen, button)
            Assert.True(WaitFor(Function() s.Received.Length > before))
            Main.WaitT(1)
            Dim frame = s.Received.Substring(before)
            ' The frame ends in the four characters of its CRC16 text, as Hydrology builds it, and
            ' the body is everything before them.
            Dim body = frame.Substring(0, frame.Length - 4)
            Assert.Equal(ChrW(1), frame(0))
            ' Received turns each byte into one character, so AscW gives back the original bytes
            ' and the CRC can be worked out again over the body.
            Assert.Equal(Module1.CRC16(body.Select(Function(c) CByte(AscW(c))).ToArray(), 0, body.Length), frame.Substring(body.Length))
            ' The two characters after the first "0451" are the function code; in the answer frame
            ' sent further down, "0100000000010451518010", they are "51".
            codes.Add(frame.Substring(frame.IndexOf("0451") + 4, 2))
        Next
        ' These are the codes of Button1 to Button6, in click order.
        Assert.Equal({"43", "42", "51", "4A", "38", "30"}, codes)
        ' The test data's answer, and a report after a command to an offline station, are stored once.
        s.Send(Hydrology(GprsTests.Frame30))
        Assert.True(WaitFor(Function() Rows("select * from s_bw").Rows.Count = 1))
        screen.ComboBox1.Text = "0000000002"
        Click(screen, "Button1_Click")
        s.Send(Hydrology(GprsTests.Frame30))
        Assert.True(WaitFor(Function() Rows("select * from s_bw").Rows.Count = 2))
        ' Each Frame30 report adds one s_data row, so two rows show the second report was neither
        ' dropped nor stored twice.
        Assert.Equal(2, Rows("select * from s_data").Rows.Count)
        screen.ComboBox1.Text = "0000000001"
        Click(screen, "Button3_Click")
        ' Digits 241215103000, after the 0000 that follows 0x02, become 2024-12-15 10:30:00, which
        ' is the value TextBox2 must show.
        s.Send(Hydrology("0100000000010451518010" & ChrW(2) & "0000241215103000ST 0000000001 "))
        ' CStr of a DateTime follows the en-US culture that Harness sets, so the expected text
        ' depends on that setting.
        Assert.True(WaitFor(Function() screen.TextBox2.Text = CStr(New DateTime(2024, 12, 15, 10, 30, 0))))
    End Sub

    <Fact>
    Public Sub AnswersOfAStationNumberAboveTheIntegerRangeShow()
        ' The number 3000000001 is larger than the Int32 maximum of 2147483647.
        Dim s = Online("3000000001", "13800000003")
        Dim screen = Commands()
        screen.TextBox1.Text = "1 5 10"
        ' The button, the function code of the answer, its time and fields, and what the screen shows.
        Dim answers = {({"Button3_Click", "51", "103000", "", CStr(New DateTime(2024, 12, 15, 10, 30, 0))}),
                       ({"Button4_Click", "4A", "113000", "", CStr(New DateTime(2024, 12, 15, 11, 30, 0))}),
                       ({"Button2_Click", "42", "103000", "20 5 ", "5"})}
        For Each a In answers
            Click(screen, a(0))
            ' Only the function code, the time and the trailing fields change between answers; for
            ' example, 4A with 113000 must show 2024-12-15 11:30:00.
            s.Send(Hydrology("0130000000010451" & a(1) & "8010" & ChrW(2) & "0000241215" & a(2) & "ST 3000000001 " & a(3)))
            ' If the check fails, the message gives the function code and what the screen shows at
            ' that moment.
            Assert.True(WaitFor(Function() screen.TextBox2.Text = a(4)), a(1) & ": " & screen.TextBox2.Text)
        Next
    End Sub

    <Fact>
    Public Sub McuTextGoesOutAndItsReplyShows()
        Dim s = Online("00001", "13800000002")
        Dim screen = Commands()
        screen.TextBox1.Text = "Info?"
        Click(screen, "Button7_Click")
        ' The text is sent as "MCU32", the station number and the typed text, separated by spaces
        ' and ended by CRLF.
        Assert.True(WaitFor(Function() s.Received.EndsWith("MCU32 00001 Info?" & vbCrLf)), s.Received)
        s.Send("MCU32 00001 Ver=1.2")
        ' A plain-text reply is shown exactly as the station sent it.
        Assert.True(WaitFor(Function() screen.TextBox2.Text = "MCU32 00001 Ver=1.2"), screen.TextBox2.Text)
    End Sub

    <Fact>
    Public Sub SamplingTaskStartsWithTypedIntervalsAndEndsWithRegularOnes()
        Dim s = Online("00001", "13800000004")
        Dim screen = MCU.My.MyProject.Forms.Data_DS_CYJG
        Click(screen, "Data_DS_CYJG_Load")
        screen.TextBox1.Text = "00:10:00"
        screen.TextBox2.Text = "01:00"
        ' These saved intervals are the regular ones that Button3 sends again at the end of the
        ' task.
        Assert.Equal({"保存成功！"}, Modal(Sub() Click(screen, "Button1_Click")))
        screen.TextBox1.Text = "00:00:30"
        screen.TextBox2.Text = "00:05"
        Click(screen, "Button2_Click")
        ' The colons are dropped from the typed intervals: "00:00:30" goes out as 000030 and
        ' "00:05" as 0005.
        Assert.True(WaitFor(Function() s.Received.Contains("MCU32 00001 WrSmpInt 000030" & vbCrLf) And s.Received.Contains("MCU32 00001 WrRpt 0005" & vbCrLf)))
        ' The stored zq of 30 matches the 30 seconds of 00:00:30.
        Assert.Equal({"1", "30"}, Rows("select rw, zq from s_mcu_rw where mcu_no='00001'").Rows(0).ItemArray.Select(Function(v) CStr(v)))
        screen.TextBox1.Text = "abc"
        Assert.StartsWith("任务开始失败", Modal(Sub() Click(screen, "Button2_Click")).Single())
        ' The refused start leaves only the one task row from the earlier start.
        Assert.Equal(1, Rows("select * from s_mcu_rw").Rows.Count)
        Click(screen, "Button3_Click")
        ' Ending the task sends the saved intervals: "00:10:00" becomes 001000 and "01:00" becomes
        ' 0100.
        Assert.True(WaitFor(Function() s.Received.Contains("MCU32 00001 WrSmpInt 001000" & vbCrLf) And s.Received.Contains("MCU32 00001 WrRpt 0100" & vbCrLf)))
        Assert.Equal(0, Rows("select * from s_mcu_rw").Rows.Count)
    End Sub
End Class
