Imports MCU

''' <summary>The query screens: stored readings (Data_Serch) and rainfall (Data_Rain).</summary>
Public Class QueryTests
    Inherits Harness

    <Fact>
    Public Sub ReadingsOfTheSensorInTheRangeComeBackOldestFirst()
        Sensor("00001", "1", "1", "M-ZXN", 0, 100)
        Sensor("00002", "1", "1", "M-ZXN", 0, 100)
        For Each r In {"'00001','2024-01-05 11:00',2", "'00001','2024-01-05 10:00',1", "'00001','2024-02-20 10:00',9", "'00002','2024-01-05 10:30',3"}
            ' The Replace adds mcu_mk and mcu_dh '1' to each row; the 11:00 row goes in before the
            ' 10:00 row, so the result's order comes from the query.
            Sql("insert into s_data (mcu_no,mcu_mk,mcu_dh,d_time,d_d) values(" & r.Replace(",'2024", ",'1','1','2024") & ")")
        Next
        Start()
        Dim query = MCU.My.MyProject.Forms.Data_Serch
        Click(query, "Data_Serch_Load")
        ' Reading Handle creates the tree's window before a node is selected.
        Dim h = query.TreeView1.Handle
        query.TreeView1.SelectedNode = query.TreeView1.Nodes(0).Nodes(0)
        ' The 10:00 reading is still expected back even though the start is 10:00:30.
        query.DateTimePicker1.Value = New DateTime(2024, 1, 5, 10, 0, 30)
        query.DateTimePicker2.Value = New DateTime(2024, 1, 6)
        Click(query, "Button1_Click")
        Dim grid = query.DataGridView1
        ' The February row falls after the end date and station 00002 is not chosen, so only 1 and
        ' 2 remain, oldest first.
        Assert.Equal({1.0, 2.0}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("物理量").Value))
        ' The grid is emptied so the next check can show that the refused query fills nothing.
        grid.DataSource = Nothing
        query.DateTimePicker2.Value = New DateTime(2024, 1, 4)
        Assert.Equal({"开始日期要早于结束日期"}, Modal(Sub() Click(query, "Button1_Click")))
        Assert.Null(grid.DataSource)
    End Sub

    <Fact>
    Public Sub RainOfTheStationInTheRangeAndTooLongARangeIsRefused()
        Sensor("00001", "1", "1", "M-ZXN", 0, 100)
        Sensor("00002", "1", "1", "M-ZXN", 0, 100)
        For Each r In {"'00001','2024-01-05 10:00',1.5", "'00001','2024-03-05 10:00',9", "'00002','2024-01-05 10:00',3"}
            Sql("insert into s_rain (mcu_no,d_time,d_rain) values(" & r & ")")
        Next
        Start()
        Dim rain = MCU.My.MyProject.Forms.Data_Rain
        Click(rain, "Data_Rain_Load")
        ' The query before any station is chosen does nothing.
        Click(rain, "Button1_Click")
        Dim h = rain.TreeView1.Handle
        rain.TreeView1.SelectedNode = rain.TreeView1.Nodes(0).Nodes(0)
        ' Only 00001's January row lies in this range; the March row and station 00002 fall
        ' outside it.
        rain.DateTimePicker6.Value = New DateTime(2024, 1, 1)
        rain.DateTimePicker5.Value = New DateTime(2024, 1, 31)
        Click(rain, "Button1_Click")
        Assert.Equal({1.5}, rain.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("报送降水量").Value))
        ' From January 1 to March 31 is more than a month, so this query is refused.
        rain.DateTimePicker5.Value = New DateTime(2024, 3, 31)
        Assert.Equal({"请选择日期不要相差一个月"}, Modal(Sub() Click(rain, "Button1_Click")))
        ' An end date before the start date is refused with its own message.
        rain.DateTimePicker5.Value = New DateTime(2023, 12, 31)
        Assert.Equal({"开始日期要早于结束日期"}, Modal(Sub() Click(rain, "Button1_Click")))
    End Sub
End Class
