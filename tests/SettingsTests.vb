Imports MCU
Imports Microsoft.Win32

''' <summary>The settings screens: system settings (MCU_SET_P) and the scheduled report (Data_DS).</summary>
Public Class SettingsTests
    Inherits Harness

    <Fact>
    Public Sub SystemSettingsAreSavedUnderTheirNamesAndShownAgain()
        ' Without the False argument this throws if MCU_SEN is missing, so the key must exist
        ' before the test runs.
        Registry.CurrentUser.DeleteSubKeyTree("MCU_SEN")
        ' Each key here is both the name of a control on the form and the name of the registry
        ' value it is saved under.
        Dim values As New Dictionary(Of String, String) From {
            {"D_IP", "localhost"}, {"D_DataBase", "mcu"}, {"D_SA", "mcu"}, {"D_Password", "pw"}, {"RD_IP", "localhost"},
            {"RD_DataBase", "mcu_remote"}, {"RD_SA", "mcu"}, {"RD_Password", "pw2"}, {"G_Port", "5005"}, {"S_Port", "COM2"},
            {"S_Port_Rate", "9600"}, {"S_Port_Databit", "8"}, {"S_Port_Bits", "1"}}
        ' A new instance is used rather than the My.Forms default. The second instance below must
        ' therefore load everything from the registry.
        Dim settings As New MCU_SET_P()
        Click(settings, "MCU_SET_P_Load")
        For Each pair In values
            ' A recursive Find reaches controls nested inside containers, and the first match is
            ' used.
            settings.Controls.Find(pair.Key, True)(0).Text = pair.Value
        Next
        settings.RD_EN.Checked = True
        Assert.Equal({"保存成功！重新启动程序后生效。"}, Modal(Sub() Click(settings, "Button1_Click")))
        Dim key = Registry.CurrentUser.OpenSubKey("MCU_SEN")
        For Each pair In values
            Assert.Equal(pair.Value, key.GetValue(pair.Key))
        Next
        ' Check boxes are saved as the strings "True" and "False". S_Port_en was left unchecked.
        Assert.Equal({"True", "False"}, {key.GetValue("RD_EN"), key.GetValue("S_Port_en")})
        ' A fresh form shows that each value is read back from the registry and not kept in
        ' memory.
        Dim again As New MCU_SET_P()
        Click(again, "MCU_SET_P_Load")
        Assert.Equal("5005", again.G_Port.Text)
        Assert.Equal("COM2", again.S_Port.Text)
        Assert.True(again.RD_EN.Checked)
        Assert.False(again.S_Port_en.Checked)
    End Sub

    <Fact>
    Public Sub ScheduledTaskIsSavedAndHoldsAtOnce()
        Start()
        Dim task = MCU.My.MyProject.Forms.Data_DS
        Click(task, "Data_DS_Load")
        task.CheckBox1.Checked = True
        task.DateTimePicker1.Value = New DateTime(2026, 1, 1, 8, 0, 0)
        task.DateTimePicker2.Value = New DateTime(2026, 1, 2, 8, 0, 0)
        task.TextBox1.Text = "30"
        Assert.Equal({"保存成功！"}, Modal(Sub() Click(task, "Button1_Click")))
        Dim key = Registry.CurrentUser.OpenSubKey("MCU_Task")
        ' The ticked box is stored as "1", and the interval is stored as text.
        Assert.Equal({"1", "30"}, {key.GetValue("RUN"), key.GetValue("SJJG")})
        ' Both times are stored as text and parsed back here with CDate.
        Assert.Equal(New DateTime(2026, 1, 1, 8, 0, 0), CDate(key.GetValue("KSSJ")))
        Assert.Equal(New DateTime(2026, 1, 2, 8, 0, 0), CDate(key.GetValue("JSSJ")))
        ' Main's task fields change as soon as the task is saved. The system settings, by
        ' contrast, take effect only after a restart.
        Assert.True(Main.Task_run)
        Assert.Equal(30, Main.Task_MM)
        Assert.Equal(New DateTime(2026, 1, 2, 8, 0, 0), Main.Task_Etime)
    End Sub
End Class
