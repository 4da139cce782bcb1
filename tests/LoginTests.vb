Imports MCU

''' <summary>The login, the password change, the forwarding settings and the service restart.</summary>
Public Class LoginTests
    Inherits Harness

    <Fact>
    Public Sub LoginSetsTheUserOnlyWithTheRightPassword()
        Start()
        ' A fresh user starts with login false, so the first check shows that the wrong password
        ' left it that way.
        mUser = New _user()
        Dim login = MCU.My.MyProject.Forms.LoginForm1
        login.UsernameTextBox.Text = "admin"
        login.PasswordTextBox.Text = "999"
        ' The wrong password brings a single message box and clears the password field.
        Assert.Equal({"密码不正确！"}, Modal(Sub() Click(login, "OK_Click")))
        Assert.Equal("", login.PasswordTextBox.Text)
        Assert.False(mUser.login)
        ' OK goes on to Form1.Show(); tests begin behind the licence check, so Form1_Load stays out.
        WithoutLoad()
        login.PasswordTextBox.Text = "888"
        ' With the right password, OK sets the user and shows Form1, which the next line hides
        ' again.
        Click(login, "OK_Click")
        Main.Hide()
        Assert.True(mUser.login)
        Assert.Equal("admin", mUser.name)
        Assert.Equal(1, mUser.qx)
    End Sub

    <Fact>
    Public Sub PasswordChangeNeedsTheSameNewPasswordTwice()
        Start()
        ' The signed-in user's password, 888, is what TextBox1 must match.
        mUser = New _user With {.name = "admin", .pass = "888", .login = True}
        Dim change = MCU.My.MyProject.Forms.MMXG
        change.TextBox1.Text = "888"
        change.TextBox2.Text = "abc"
        change.TextBox3.Text = "abd"
        Assert.Equal({"两次密码不一致？是否超长，为空？请重新输入！"}, Modal(Sub() Click(change, "Button1_Click")))
        ' The refused change leaves the stored password as 888.
        Assert.Equal("888", Rows("select u_password from s_user").Rows(0)(0))
        change.TextBox3.Text = "abc"
        Assert.Equal({"密码修改成功！"}, Modal(Sub() Click(change, "Button1_Click")))
        Assert.Equal("abc", Rows("select u_password from s_user where u_name='admin'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ForwardingSettingsEditMappingsThenRecount()
        Sensor("0000000001", "ZX", "1", "R-ZX", 0, 500, "cgq_a=0.001,cgq_k1=900,cgq_b=0.5,cgq_t0=20")
        Sql("insert into s_data (mcu_no,mcu_mk,mcu_dh,d_time,d_value,d_wd,d_d) values('0000000001','ZX','1','2024-01-05 10:00',1000,25,0),('0000000001','ZX','1','2024-01-05 11:00',1100,25,0)")
        Start()
        Dim mappings As New List(Of String)
        ' The settings window is modal, so each edit below runs on its own loop, and s_ttable is
        ' read after every button.
        Modal(Sub() Click(Main, "数据转发设置ToolStripMenuItem_Click"),
              Sub(f)
                  Dim r As RTU_SET = f
                  r.SEN_NO.Text = "0000000001-ZX-1"
                  r.D_Table.Text = "应力-gpm_stress"
                  r.D_Position.Text = "7"
                  ' Button2 adds the mapping, Button3 changes its position to 8, and Button4
                  ' deletes it.
                  Click(r, "Button2_Click_1")
                  mappings.Add(String.Join("/", Rows("select * from s_ttable").Rows(0).ItemArray))
                  r.D_Position.Text = "8"
                  Click(r, "Button3_Click_1")
                  mappings.Add(String.Join("/", Rows("select * from s_ttable").Rows(0).ItemArray))
                  Click(r, "Button4_Click_1")
                  mappings.Add(Rows("select * from s_ttable").Rows.Count)
              End Sub)
        Assert.Equal({"0000000001-ZX-1/应力-gpm_stress/7", "0000000001-ZX-1/应力-gpm_stress/8", "0"}, mappings)
        ' Both rows went in with d_d 0 and are recounted with the sensor's coefficients:
        ' 0.001*(1000²-900²) + 0.5*5 = 192.5 and 0.001*(1100²-900²) + 2.5 = 402.5.
        Assert.Equal({192.5, 402.5}, Rows("select d_d from s_data order by d_time").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
    End Sub

    <Fact>
    Public Sub RestartedServiceTakesStationsAgain()
        Sensor("00001", "1", "1", "M-ZXN", 0, 100)
        Sql("insert into s_mcu_name values('00001','一号站','13800000001')")
        Start()
        Connect().Send("HB 13800000001")
        Assert.True(WaitFor(Function() myMCU(1).Net_state = "在线"))
        ' The restart must drop the connected station, so it is shown offline both in memory and
        ' in mcu_sta.
        Click(Main, "重启服务ToolStripMenuItem_Click")
        Assert.Contains("服务已打开", Main.ToolStripStatusLabel3.Text)
        Assert.True(WaitFor(Function() myMCU(1).Net_state = "不在线" And Rows("select * from mcu_sta where line='不在线'").Rows.Count = 1))
        ' A new connection after the restart is still received and stored.
        Connect().Send("Sn=00001 AccRain=12.5mm")
        Assert.True(WaitFor(Function() Rows("select * from s_rain").Rows.Count = 1))
    End Sub
End Class
