Imports MCU

''' <summary>Form1.InitStation: what the program knows of its sensors and stations at the start.</summary>
Public Class StationTests
    Inherits Harness

    <Fact>
    Public Sub InitStationLoadsSensorsStationsNamesAndForwarding()
        ' One sensor is inserted with a ten-digit station number, module ZX and channel 1.
        Sql("insert into s_sen (mcu_no,mcu_mk,mcu_dh,mcu_index,cgq_type,cgq_wz,cgq_min,cgq_max,cgq_k1,cgq_a,cgq_dw) values('0000000001','ZX','1','R-ZX','振弦','坝顶',0,500,900,0.001,'kPa')")
        Sql("insert into s_mcu (mcu_no) values('0000000001')")
        Sql("insert into s_mcu_name values('0000000001','一号站','13800000001')")
        ' The key joins station number, module and channel with "-", and is linked to a table name
        ' and position 7.
        Sql("insert into s_ttable values('0000000001-ZX-1','应力-gpm_stress',7)")
        Start()
        ' UBound is 1 because MCU_SEN starts at index 1 and holds one sensor.
        Assert.Equal(1, UBound(MCU_SEN))
        Assert.Equal("ZX", MCU_SEN(1).MCU_MK)
        Assert.Equal(900.0, MCU_SEN(1).CGQ_K1)
        Assert.Equal("应力-gpm_stress", MCU_SEN(1).MCU_Table)
        Assert.Equal(7, MCU_SEN(1).MCU_Position)
        Assert.Equal("一号站", myMCU(1).Name)
        Assert.Equal("13800000001", myMCU(1).Pnum)
        ' Every station starts offline until its heartbeat arrives.
        Assert.Equal("不在线", myMCU(1).Net_state)
    End Sub

    <Fact>
    Public Sub DictionaryAddsChangesAndDeletesAStationsNameAndPhone()
        Sensor("00001", "1", "1", "M-ZXN", 0, 100)
        Start()
        Dim dictionary = MCU.My.MyProject.Forms.S_SJZD
        Click(dictionary, "S_SJZD_Load")
        dictionary.MCU_NO.Text = "00001"
        dictionary.MCU_Name.Text = "一号站"
        dictionary.Pnum.Text = "13800000005"
        Assert.Equal({"添加成功"}, Modal(Sub() Click(dictionary, "Button2_Click")))
        dictionary.Pnum.Text = "13800000006"
        Assert.Equal({"修改成功！"}, Modal(Sub() Click(dictionary, "Button3_Click")))
        ' The row now holds the changed phone number, and no second row was added.
        Assert.Equal({"00001", "一号站", "13800000006"}, Rows("select * from s_mcu_name").Rows(0).ItemArray)
        ' Reloading makes the running program learn the new phone number. The heartbeat that
        ' follows can only be matched through it.
        Main.InitStation()
        Dim s = Connect()
        s.Send("HB 13800000006")
        Assert.True(WaitFor(Function() myMCU(1).Net_state = "在线"))
        Assert.Equal({"删除成功！"}, Modal(Sub() Click(dictionary, "Button4_Click")))
        Assert.Equal(0, Rows("select * from s_mcu_name").Rows.Count)
    End Sub
End Class
