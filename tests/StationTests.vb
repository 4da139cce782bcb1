Imports MCU

''' <summary>Form1.InitStation: what the program knows of its sensors and stations at the start.</summary>
Public Class StationTests
    Inherits Harness

    <Fact>
    Public Sub InitStationLoadsSensorsStationsNamesAndForwarding()
        Sql("insert into s_sen (mcu_no,mcu_mk,mcu_dh,mcu_index,cgq_type,cgq_wz,cgq_min,cgq_max,cgq_k1,cgq_a,cgq_dw) values('0000000001','ZX','1','R-ZX','振弦','坝顶',0,500,900,0.001,'kPa')")
        Sql("insert into s_mcu (mcu_no) values('0000000001')")
        Sql("insert into s_mcu_name values('0000000001','一号站','13800000001')")
        Sql("insert into s_ttable values('0000000001-ZX-1','应力-gpm_stress',7)")
        Start()
        Assert.Equal(1, UBound(MCU_SEN))
        Assert.Equal("ZX", MCU_SEN(1).MCU_MK)
        Assert.Equal(900.0, MCU_SEN(1).CGQ_K1)
        Assert.Equal("应力-gpm_stress", MCU_SEN(1).MCU_Table)
        Assert.Equal(7, MCU_SEN(1).MCU_Position)
        Assert.Equal("一号站", myMCU(1).Name)
        Assert.Equal("13800000001", myMCU(1).Pnum)
        Assert.Equal("不在线", myMCU(1).Net_state)
    End Sub
End Class
