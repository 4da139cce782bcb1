Imports System.Data.OleDb

''' <summary>
''' Stored readings of one sensor between two times, oldest first: Data_Rain's pattern for s_data.
''' </summary>
Public Class Data_Serch
    Private Sub Data_Serch_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Disposing on close releases the form and its loaded grid data instead of keeping them
        ' hidden.
        Me.Dispose()
    End Sub

    Private Sub Data_Serch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim NODES0 As New TreeNode("传感器")
        Try
            ' Each node is keyed by the sensor's place in MCU_SEN and named as Form1's tree names it.
            For i = 1 To UBound(MCU_SEN)
                NODES0.Nodes.Add(CStr(i), MCU_SEN(i).MCU_NO & "-" & MCU_SEN(i).MCU_MK & "-" & MCU_SEN(i).MCU_DH & "-" & MCU_SEN(i).CGQ_TYPE & "-" & MCU_SEN(i).CGQ_WZ)
            Next
            TreeView1.Nodes.Clear()
            TreeView1.Nodes.Add(NODES0)
            TreeView1.ExpandAll()
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub

    Private Sub InitGrid()
        Try
            ' The node's Name is the MCU_SEN index set at load, so CInt maps the node back to its
            ' sensor. The unnamed root never gets here because Button1_Click checks for it.
            Dim S As Senior = MCU_SEN(CInt(TreeView1.SelectedNode.Name))
            Dim strSQL As String = "select [MCU_NO] As 设备编号, [MCU_MK] As 模块号, [MCU_DH] As 点号, [D_Time] As 报送时间, " &
                "[D_WD] As 测量值1, [D_Value] As 测量值2, [D_YX] As 状态, [D_D] As 物理量, [D_DW] As 单位 from s_data " &
                "where [MCU_NO]=? and [MCU_MK]=? and [MCU_DH]=? and D_Time>=? and D_Time<? order by D_Time asc"
            ' The placeholders bind by position, in the order MCU_NO, MCU_MK, MCU_DH, start, end.
            Dim da As OleDbDataAdapter = New OleDbDataAdapter(strSQL, Form1.CONN)
            da.SelectCommand.Parameters.AddWithValue("@mcu_no", S.MCU_NO)
            da.SelectCommand.Parameters.AddWithValue("@mcu_mk", S.MCU_MK)
            da.SelectCommand.Parameters.AddWithValue("@mcu_dh", S.MCU_DH)
            ' The minutes that the pickers show, as Data_Rain queries.
            da.SelectCommand.Parameters.AddWithValue("@start", String.Format("{0:yyyy-MM-dd HH:mm}", DateTimePicker1.Value))
            ' The end bound is exclusive at the minute, so with an end of 10:30 only readings
            ' before 10:30:00 are returned.
            da.SelectCommand.Parameters.AddWithValue("@end", String.Format("{0:yyyy-MM-dd HH:mm}", DateTimePicker2.Value))
            Dim ds As DataSet = New DataSet()
            da.Fill(ds, "Table")
            DataGridView1.DataSource = ds.Tables(0)
            DataGridView1.Refresh()
            da.Dispose()
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The root node is recognised by its text, so only a sensor node runs the query.
        If TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.Text <> "传感器" Then
            ' DateDiff "d" counts calendar-day boundaries. From 1 March to 1 April is 31 and is
            ' allowed, while 2 April gives 32 and is refused.
            If DateDiff("d", DateTimePicker1.Value, DateTimePicker2.Value) > 31 Then
                MsgBox("请选择日期不要相差一个月")
                Exit Sub
            End If
            ' The count goes negative only when the end falls on an earlier day. On the same day
            ' an earlier end time still passes, and the query then returns no rows.
            If DateDiff("d", DateTimePicker1.Value, DateTimePicker2.Value) < 0 Then
                MsgBox("开始日期要早于结束日期")
                Exit Sub
            End If
            InitGrid()
        End If
    End Sub
End Class
