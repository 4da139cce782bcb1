Imports MCU

''' <summary>What stations send over GPRS, through TCPServer and Form1.DataArrived.</summary>
Public Class GprsTests
    Inherits Harness

    ''' <summary>
    ''' The code after 0451 is 30 and the station number is 0000000001; with the ZX coefficients of
    ''' SensorZX, ZX1 1000 and WD1 25.0 give 192.5 = 0.001*(1000²-900²) + 0.5*(25-20).
    ''' </summary>
    Public Const Frame30 As String = "0100000000010451308010" & ChrW(2) & "0001241215103000ST 0000000001 H TT 2412151030 ZX1 1000 WD1 25.0 PJ 1.5 PT 35.2 LAT 30.5 LON 114.2 VT 12.5 SIG 20 AI 24.0 "

    Private Sub SensorZX()
        Sensor("0000000001", "ZX", "1", "R-ZX", 0, 500, "cgq_a=0.001,cgq_k1=900,cgq_b=0.5,cgq_t0=20")
    End Sub

    <Fact>
    Public Sub RainFrameIsAnsweredStoredAndListed()
        Sensor("00001", "1", "1", "M-ZXN", 0, 100)
        Start()
        Dim lines = Main.ListView1.Items.Count
        Dim s = Connect()
        s.Send("Sn=00001 AccRain=12.5mm")
        Assert.True(WaitFor(Function() Rows("select * from s_bw").Rows.Count = 1))
        ' The only answer to this plain-text frame is a "$".
        Assert.Equal("$", s.Received)
        Assert.Equal(12.5, Rows("select d_rain from s_rain where mcu_no='00001'").Rows(0)(0))
        ' s_bw holds the raw frame as hex bytes, so 53 6E 3D are the ASCII bytes of "Sn=".
        Assert.StartsWith("53 6E 3D", Rows("select bw from s_bw").Rows(0)(0))
        Assert.Equal(lines + 1, Main.ListView1.Items.Count)
    End Sub

    <Fact>
    Public Sub SensorFrameStoresComputedValueAndAlarm()
        Sensor("00001", "1", "1", "M-ZXN", 0, 50, "cgq_a=0.5,cgq_k1=1000,cgq_k5=1,cgq_b=0.1,cgq_t0=20,cgq_k2=0")
        Sensor("00001", "1", "2", "M-ZXN", 0, 50)
        Start()
        Connect().Send("Sn=00001 T=23.5 Supply=12.6  2024-01-05 10:20 M1ZXN M1=1200 T1=25.0 T8=0 XX")
        Assert.True(WaitFor(Function() Rows("select * from s_bw").Rows.Count = 1))
        Dim row = Rows("select d_d, d_yx, d_time from s_data").Rows.Cast(Of DataRow).Single()
        ' Worked through the formula on the resistance test below: 0.5*(1200-1000)*1 +
        ' 0.1*(25.0-20) + 0 = 100.5.
        Assert.Equal(100.5, row("d_d"))
        ' The value is above the sensor's maximum of 50, so this alarm text is stored with it.
        Assert.Equal("大于最大值", row("d_yx"))
        Assert.Equal(New DateTime(2024, 1, 5, 10, 20, 0), row("d_time"))
    End Sub

    <Fact>
    Public Sub SwitchWaterAndResistanceBlocksReadTheirChannel()
        Sensor("00001", "1", "1", "M-KGN", 0, 100)
        Sensor("00001", "2", "1", "M-SWN", 0, 100)
        Sensor("00001", "3", "1", "M-RrN", 0, 100, "cgq_a=10,cgq_k1=0.25,cgq_k5=1,cgq_b=2,cgq_t0=5")
        Start()
        Dim t = "  2024-01-05 10:20 "
        Connect().Send("Sn=00001 T=23.5 Supply=12.6" & t & "M1KGN Switch1=00FF T1=25.0 W1=3.5 W8=0" & t & "M2SWN Water1=3.25" & t & "M3RrN r1=4 R1=2 r8=0 XX")
        Assert.True(WaitFor(Function() Rows("select * from s_bw").Rows.Count = 1))
        ' Channel 1 of the switch block gives the bits of 00FF, together with T1 and W1.
        Assert.Equal({"11111111", 25.0, 3.5}, Rows("select d_kg, d_t, d_w from s_data_kgn").Rows(0).ItemArray)
        Assert.Equal(3.25, Rows("select d_d from s_data where mcu_mk='2'").Rows(0)(0))
        ' The resistance block: r + R as the temperature, R / r as the value, then A*(M-K1)*K5 + B*(T-T0) + K2.
        Assert.Equal({6.0, 0.5, 4.5}, Rows("select d_wd, d_value, d_d from s_data where mcu_mk='3'").Rows(0).ItemArray)
    End Sub

    <Fact>
    Public Sub ChecksumWithALowByteOfHalfOrMoreIsAccepted()
        Sensor("00001", "1", "1", "M-ZXN", 0, 100)
        Start()
        Dim body = "Sn=00001 T=23.5 Supply=12.6  2024-01-05 10:20 M1ZXN M1=1200 T1=25.0 T8=0 "
        ' The checksum is the character sum from the first "M" to the end, sent as a high byte and
        ' then a low byte.
        Dim sum = body.Substring(body.IndexOf("M"c)).Sum(Function(c) AscW(c))
        ' The low byte is checked to be 128 or more, so the frame ends in a byte outside the ASCII
        ' range.
        Assert.True(sum Mod 256 >= 128)
        ' ReceiveErrID is reset here so that any error raised by this frame would show in the
        ' check below.
        Main.ReceiveErrID = 0
        Connect().Send(System.Text.Encoding.ASCII.GetBytes(body).Concat({CByte(sum \ 256), CByte(sum Mod 256)}).ToArray())
        Assert.True(WaitFor(Function() Rows("select * from s_bw").Rows.Count = 1))
        Assert.Equal(0, Main.ReceiveErrID)
    End Sub

    <Fact>
    Public Sub HydrologyFrameIsStoredAndAcknowledged()
        SensorZX()
        Start()
        Dim s = Connect()
        s.Send(Hydrology(Frame30))
        Assert.True(WaitFor(Function() Rows("select * from s_bw").Rows.Count = 1))
        Dim data = Rows("select d_d, d_gnm, d_time from s_data").Rows(0)
        Assert.Equal(192.5, data("d_d"))
        Assert.Equal("30", data("d_gnm"))
        Assert.Equal(New DateTime(2024, 12, 15, 10, 30, 0), data("d_time"))
        Dim rain = Rows("select d_rain, d_acc from s_rain").Rows(0)
        ' PJ goes to d_rain and PT to d_acc.
        Assert.Equal({1.5, 35.2}, {rain(0), rain(1)})
        Dim place = Rows("select lat, lon from s_lon_lat").Rows(0)
        Assert.Equal({30.5, 114.2}, {place(0), place(1)})
        Assert.Equal("在线", Rows("select line from mcu_sta where mcu_no='0000000001'").Rows(0)(0))
        Assert.Equal(1, Rows("select * from s_data_sta").Rows.Count)
        ' The acknowledgement begins with the station number and then carries its own code after
        ' 0451.
        Assert.True(WaitFor(Function() s.Received.Contains("0000000001010451378010")))
    End Sub

    <Fact>
    Public Sub ReportWhoseLastValueEndsTheTextKeepsIt()
        SensorZX()
        Start()
        ' Unlike Frame30, this text has no space after its last value, 35.2.
        Main.DO_30("0000000001", "241215103000ST 0000000001 H TT 2412151030 PT 35.2", "30")
        Assert.Equal(35.2, Rows("select d_acc from s_rain").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub TimedReadingsEndAtTheNextKey()
        SensorZX()
        Start()
        ' DRN5 with TT 10:30 stamps the readings 1000 and 1001 at 10:30 and 10:35, and the list
        ' stops at the WD1 key.
        Connect().Send(Hydrology("0100000000010451388010" & ChrW(2) & "0001241215103000ST 0000000001 H TT 2412151030 DRN5 ZX1 1000  1001 WD1 25.0 "))
        Assert.True(WaitFor(Function() Rows("select * from s_bw").Rows.Count = 1))
        Dim readings = Rows("select d_time, d_value from s_data_38 order by d_time").Rows.Cast(Of DataRow).Select(Function(r) CDate(r(0)).ToString("HH:mm") & " " & r(1))
        Assert.Equal({"10:30 1000", "10:35 1001"}, readings)
    End Sub

    <Fact>
    Public Sub HydrologyFrameWithWrongCrcStoresNothing()
        SensorZX()
        Start()
        Dim frame = Hydrology(Frame30)
        ' The last CRC character is replaced by a different digit: '0' becomes '9', '5' becomes
        ' '4', and 'A' becomes '6'.
        frame(frame.Length - 1) = Asc("0") + (frame(frame.Length - 1) + 1) Mod 10
        Dim s = Connect()
        s.Send(frame)
        ' A frame with a bad CRC still gets the "$" answer, even though nothing is stored.
        Assert.True(WaitFor(Function() s.Received = "$"))
        Main.WaitT(1)
        Assert.Equal(0, Rows("select * from s_data").Rows.Count + Rows("select * from s_bw").Rows.Count)
    End Sub

    <Fact>
    Public Sub HeartbeatMarksStationOnlineAndDisconnectOffline()
        SensorZX()
        Sensor("0000000002", "ZX", "1", "R-ZX", 0, 500)
        Sql("insert into s_mcu_name values('0000000001','一号站','13800000001'),('0000000002','二号站','13800000002')")
        Start()
        Dim s = Connect()
        s.Send("HB 13800000001")
        Connect().Send("HB 13800000002")
        Assert.True(WaitFor(Function() Rows("select * from mcu_sta").Rows.Count = 2))
        Assert.Equal("在线", myMCU(1).Net_state)
        ' Closing the first station's connection must change only that station's state, in memory
        ' and in mcu_sta.
        s.Dispose()
        Assert.True(WaitFor(Function() myMCU(1).Net_state = "不在线"))
        Assert.True(WaitFor(Function() Rows("select line from mcu_sta order by mcu_no").Rows.Cast(Of DataRow).Select(Function(r) r(0)).SequenceEqual({"不在线", "在线"})))
        Assert.Equal("在线", myMCU(2).Net_state)
    End Sub

    <Fact>
    Public Sub HydrologyFrameIsForwardedToTheRemoteDatabase()
        SensorZX()
        ' This mapping sends sensor 0000000001-ZX-1 to the gpm_stress table of the remote database
        ' at position 7.
        Sql("insert into s_ttable values('0000000001-ZX-1','应力-gpm_stress',7)")
        ' RD_EN is set before Start, because Start opens the remote connection only when RD_EN is
        ' True.
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey("MCU_SEN", True).SetValue("RD_EN", "True")
        Start()
        Connect().Send(Hydrology(Frame30))
        Assert.True(WaitFor(Function() Rows("select * from s_bw").Rows.Count = 1))
        Dim stress = Rows("select monitoring_position, value from gpm_stress", RemoteDb).Rows(0)
        Assert.Equal({7.0, 192.5}, {CDbl(stress(0)), stress(1)})
        ' The rainfall of the same frame goes to tdm_rainfall at the same position, 7.
        Assert.Equal(35.2, Rows("select acc from tdm_rainfall where monitoring_position=7", RemoteDb).Rows(0)(0))
    End Sub
End Class
