Imports MCU
Imports Microsoft.Win32

''' <summary>The screens that the first commit holds whole, each through its own handlers.</summary>
Public Class ScreenTests
    Inherits Harness

    ''' <summary>
    ''' Column index -1 with row index 0 stands for the header cell of the grid's first row. The
    ''' instance is shared and is reused by every click on that header.
    ''' </summary>
    Private Shared ReadOnly RowHeader As New DataGridViewCellMouseEventArgs(-1, 0, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))

    <Fact>
    Public Sub SensorSettingsAddChangeDeleteClearAndRebuildStations()
        Start()
        Dim settings = MCU.My.MyProject.Forms.SEN_SET
        Click(settings, "SEN_SET_Load")
        settings.MCU_Index.Text = ""
        ' An empty module name is refused with exactly one message box. The valid additions that
        ' follow are made only after this check.
        Assert.Equal({"错误数据！模块名称不能为空！"}, Modal(Sub() Click(settings, "Button1_Click")))
        settings.MCU_Index.Text = "振弦-ZXN"
        settings.CGQ_K1.Text = "1000"
        settings.CGQ_A.Text = "0.5"
        ' The stations are added in the order 00002 and then 00001. The header click later finds
        ' 00001 in row 0, so the grid's row order is not the order of insertion.
        For Each no In {"00002", "00001"}
            settings.MCU_NO.Text = no
            Assert.Equal({"添加成功"}, Modal(Sub() Click(settings, "Button1_Click")))
        Next
        ' The cells come back as Double, so the text "1000" in the box is stored as 1000.0 and
        ' "0.5" as 0.5.
        Assert.Equal({1000.0, 0.5}, Rows("select cgq_k1, cgq_a from s_sen where mcu_no='00001'").Rows(0).ItemArray)
        ' Both fields are emptied first, so that the header click can be seen to fill them again
        ' from row 0.
        settings.MCU_NO.Text = ""
        settings.CGQ_K1.Text = ""
        ' Reading Handle creates the grid's window before its row is clicked. The variable h
        ' itself is never used.
        Dim h = settings.DataGridView1.Handle
        Click(settings, "DataGridView1_RowHeaderMouseClick", RowHeader)
        ' The number is shown as "1000", without the decimal part that the database value carries.
        Assert.Equal({"00001", "1000"}, {settings.MCU_NO.Text, settings.CGQ_K1.Text})
        settings.CGQ_K1.Text = "900"
        Assert.Equal({"修改成功！"}, Modal(Sub() Click(settings, "Button2_Click")))
        Assert.Equal(900.0, Rows("select cgq_k1 from s_sen where mcu_no='00001'").Rows(0)(0))
        ' Delete removes the station that the fields now hold, which is 00001. Only 00002 is left
        ' in s_sen.
        Assert.Equal({"删除成功！"}, Modal(Sub() Click(settings, "Button3_Click")))
        ' The close handler is called directly. Afterwards s_mcu lists only 00002, so closing the
        ' screen rebuilds the station table from the sensors that remain.
        Click(settings, "SEN_SET_FormClosed", New FormClosedEventArgs(CloseReason.UserClosing))
        Assert.Equal({"00002"}, Rows("select mcu_no from s_mcu").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
        settings = MCU.My.MyProject.Forms.SEN_SET
        Assert.Equal({"已全部清空，请重新设置！"}, Modal(Sub() Click(settings, "Button4_Click")))
        ' A sum of zero proves that the clear empties both the sensor table and the station table.
        Assert.Equal(0, Rows("select * from s_sen").Rows.Count + Rows("select * from s_mcu").Rows.Count)
    End Sub

    <Fact>
    Public Sub UsersAreAddedChangedResetAndDeleted()
        Start()
        Dim users = MCU.My.MyProject.Forms.User
        Click(users, "frmUser_Load")
        users._name.Text = ""
        ' With no user name, the add is refused with this message.
        Assert.Equal({"请正确填写用户名！"}, Modal(Sub() Click(users, "Button1_Click")))
        users._name.Text = "op1"
        ' From the row checked below, list index 1 is stored as qx 2 and index 0 of State as 1. A
        ' new user gets the password "888".
        users.QX.SelectedIndex = 1
        users.State.SelectedIndex = 0
        Click(users, "Button1_Click")
        Assert.Equal({"op1", "888", 2, 1}, Rows("select u_name, u_password, qx, state from s_user where u_name='op1'").Rows(0).ItemArray)
        users.QX.SelectedIndex = 0
        ' A remark of 201 characters yields a single message. The check that follows shows that qx
        ' stays at 2, so the whole change is refused.
        users.BZ.Text = New String("备"c, 201)
        Assert.Single(Modal(Sub() Click(users, "Button2_Click")))
        Assert.Equal(2, Rows("select qx from s_user where u_name='op1'").Rows(0)(0))
        users.BZ.Text = ""
        ' With the remark emptied, the same change goes through, and index 0 is stored as qx 1.
        Click(users, "Button2_Click")
        Assert.Equal(1, Rows("select qx from s_user where u_name='op1'").Rows(0)(0))
        ' The password is altered directly in the database, so that the reset has something to
        ' undo.
        Sql("update s_user set u_password='abc' where u_name='op1'")
        Assert.Equal({"重置成功！"}, Modal(Sub() Click(users, "Button4_Click")))
        Assert.Equal("888", Rows("select u_password from s_user where u_name='op1'").Rows(0)(0))
        Assert.Equal({"删除成功！"}, Modal(Sub() Click(users, "Button3_Click")))
        Assert.Equal(0, Rows("select * from s_user where u_name='op1'").Rows.Count)
    End Sub

    ''' <summary>An RTU and an MCU unit, both online through their heartbeats.</summary>
    Private Function TwoStations() As Station()
        Sensor("0000000001", "ZX", "1", "R-ZX", 0, 500)
        Sensor("00001", "1", "1", "M-ZXN", 0, 100)
        ' Each station number is mapped to a name and a phone number. The heartbeats below name a
        ' station only by its phone.
        Sql("insert into s_mcu_name values('0000000001','甲','13800000011'),('00001','乙','13800000012')")
        Start()
        Dim stations = {Connect(), Connect()}
        stations(0).Send("HB 13800000011")
        stations(1).Send("HB 13800000012")
        ' Skip(1) leaves out the slot at index 0, because myMCU(1) is the first station. The wait
        ' lasts until both stations show online.
        Assert.True(WaitFor(Function() myMCU.Skip(1).All(Function(m) m.Net_state = "在线")))
        Main.WaitT(1)
        Return stations
    End Function

    <Fact>
    Public Sub ManualReadAsksBothKindsOfStationAndReportsTheReply()
        Dim s = TwoStations()
        Dim collect = MCU.My.MyProject.Forms.Data_SS
        Click(collect, "Data_SS_Load")
        collect.ComboBox1.Text = "0000000001"
        Click(collect, "Button3_Click")
        ' The RTU receives its read request addressed with its ten-digit number.
        Assert.True(WaitFor(Function() s(0).Received.Contains("0000000001010451378010")))
        collect.ComboBox1.Text = "00001"
        Click(collect, "Button3_Click")
        ' The MCU unit receives a text command that ends in CR LF.
        Assert.True(WaitFor(Function() s(1).Received.EndsWith("MCU32 00001 Read" & vbCrLf)))
        Main.WaitT(3)
        ' The reply names the unit with Sn=, and this is how the screen reports which number it
        ' received.
        s(1).Send("Sn=00001 AccRain=1.0mm")
        Assert.True(WaitFor(Function() collect.TextBox1.Text.Contains("已接收编号：00001的数据！")))
        ' A second read waits for its own reply.
        Click(collect, "Button3_Click")
        ' This passes only because a new read clears TextBox1 of the earlier report. With no reply
        ' arriving within the 3-unit limit, no report appears.
        Assert.False(WaitFor(Function() collect.TextBox1.Text.Contains("已接收"), 3))
        ' All units, with no MCU unit online and the serial port closed: the RTU is still read.
        s(1).Dispose()
        ' Once the unit's connection is disposed, exactly one station stays online, and that is
        ' the RTU.
        Assert.True(WaitFor(Function() myMCU.Skip(1).Count(Function(m) m.Net_state = "在线") = 1))
        ' The length so far is kept, so that only the traffic from this point on is searched.
        Dim reads = s(0).Received.Length
        collect.CheckBox1.Checked = True
        Click(collect, "Button1_Click")
        Assert.True(WaitFor(Function() s(0).Received.Substring(reads).Contains("0000000001010451378010")))
        ' Timer1 is switched off, so the screen does no further work after the test.
        collect.Timer1.Enabled = False
    End Sub

    <Fact>
    Public Sub OnlineListShowsEachStationAsForm1HoldsIt()
        Sensor("0000000001", "ZX", "1", "R-ZX", 0, 500)
        Sensor("00001", "1", "1", "M-ZXN", 0, 100)
        ' Only the RTU is given a phone number, so unit 00001 has no heartbeat to bring it online.
        Sql("insert into s_mcu_name values('0000000001','甲','13800000011')")
        Start()
        Connect().Send("HB 13800000011")
        Assert.True(WaitFor(Function() myMCU(1).Net_state = "在线"))
        Dim list = MCU.My.MyProject.Forms.GPRS_S
        Click(list, "GPRS_S_Load")
        ' The timer is stopped so the grid is not refreshed while its cells are read.
        list.Timer1.Enabled = False
        ' This reads columns 1 to 5 of row i. Appending "" turns an empty (Nothing) cell into "".
        Dim cells = Function(i As Integer) Enumerable.Range(1, 5).Select(Function(c) list.DataGridView1.Rows(i).Cells(c).Value & "").ToArray()
        ' The address is the loopback address because the test station connects locally. The port
        ' is the one that Form1 recorded.
        Assert.Equal({"0000000001", CStr(myMCU(1).M_Time), "127.0.0.1", myMCU(1).Net_Port, "在线"}, cells(0))
        ' A station that is offline shows an empty address and an empty port.
        Assert.Equal({"00001", CStr(myMCU(2).M_Time), "", "", "不在线"}, cells(1))
    End Sub

    <Fact>
    Public Sub OfflineRecordsAreParsedAndStored()
        Sensor("00001", "1", "1", "M-ZXN", 0, 1000, "cgq_a=0.5,cgq_k1=1000,cgq_k5=1,cgq_b=0.1,cgq_t0=20")
        Start()
        Dim offline = MCU.My.MyProject.Forms.Data_LX
        Click(offline, "Data_LX_Load")
        offline.ComboBox2.Text = "00001"
        Dim padding = " Info=" & New String("x"c, 40)
        ' There are two records ten minutes apart, with readings 1200 and 1300 and T1=25.0 in
        ' each.
        offline.TextBox4.Text = "Sn=00001 T=23.5 Supply=12.6  2024-01-05 10:20 M1ZXN M1=1200 T1=25.0 T8=0" & padding & vbCrLf &
                                "Sn=00001 T=23.5 Supply=12.6  2024-01-05 10:30 M1ZXN M1=1300 T1=25.0 T8=0" & padding & vbCrLf
        Assert.Equal({"已全部处理完成并存入数据库！"}, Modal(Sub() Click(offline, "Button3_Click")))
        ' Both values fit a·(M1−k1)·k5 + b·(T1−t0) with the parameters above. For the first
        ' record, 0.5×200×1 + 0.1×5 = 100.5. For M1=1300 the result is 150.5.
        Assert.Equal({100.5, 150.5}, Rows("select d_d from s_data order by d_time").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
        ' One raw message is kept for each record.
        Assert.Equal(2, Rows("select * from s_bw").Rows.Count)
    End Sub

    <Fact>
    Public Sub SerialFrameIsStoredAsANetworkOneIs()
        Sensor("0000000001", "ZX", "1", "R-ZX", 0, 500, "cgq_a=0.001,cgq_k1=900,cgq_b=0.5,cgq_t0=20")
        Start()
        ' The GPRS test frame is wrapped by Hydrology and placed in the serial receive buffer. The
        ' serial handler is then invoked directly.
        Main.ReceivedBytes = Hydrology(GprsTests.Frame30)
        Call_("EventReceiveData")
        Assert.Equal(192.5, Rows("select d_d from s_data").Rows(0)(0))
        Assert.Equal(1, Rows("select * from s_bw").Rows.Count)
        ' The serial frame marks the station online, just as a network frame does.
        Assert.Equal("在线", myMCU(1).Net_state)
    End Sub

    <Fact>
    Public Sub SerialDeviceQueryWithThePortClosedSaysSo()
        Start()
        ' Start opens no serial port here, so the device query refuses to run.
        Assert.Equal({"通信端口已关闭，不能使用！"}, Modal(Sub() Click(Main, "串口设备查询ToolStripMenuItem_Click")))
    End Sub

    <Fact>
    Public Sub RegistrationRefusesACodeNotOfThisMachine()
        ' Passing False keeps the call from throwing when the key is absent.
        Registry.CurrentUser.DeleteSubKeyTree("MCU_REG", False)
        Start()
        Dim register = MCU.My.MyProject.Forms.Reg
        Click(register, "Reg_Load")
        register.TextBox2.Text = "0123456789ABCDEF"
        Assert.Equal({"注册失败！请将机器码告知厂商申请注册码，并将正确的注册码填入。"}, Modal(Sub() Click(register, "Button1_Click")))
        ' A refused code must not create the registration key.
        Assert.Null(Registry.CurrentUser.OpenSubKey("MCU_REG"))
    End Sub
End Class
