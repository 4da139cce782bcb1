' Shows rain records per MCU: the tree lists the MCU numbers from myMCU, and Button1, given a
' selected MCU node and a valid date range, calls InitGrid to query S_Rain through Form1.CONN and
' bind the rows to the grid.
Imports System.Data.OleDb

Public Class Data_Rain
    Private Sub Data_Rain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

    Private Sub Data_Rain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitTree()

    End Sub

    Private Sub InitTree()
        Dim NODES0 As New TreeNode("MCU编号")
        On Error Resume Next
        ' Index 0 of myMCU is skipped, and On Error Resume Next lets a failing add pass silently.
        For i = 1 To UBound(myMCU)
            NODES0.Nodes.Add(i, myMCU(i).MCU_NO)
        Next i
        TreeView1.Nodes.Clear()
        TreeView1.Nodes.Add(NODES0)
        TreeView1.ExpandAll()
    End Sub

    Private Sub InitGrid()
        On Error Resume Next
        Dim strSQL As String
        ' Dates go into the SQL text to the minute, with the start inclusive and the end
        ' exclusive; only the MCU number is bound, by position, to the ? placeholder.
        strSQL = "select  [MCU_NO] as MCU编号, [D_Time] as 报送时间,[D_Rain] as 报送降水量   ,[D_ACC] as 总量 from S_Rain where D_Time>='" & String.Format("{0:yyyy-MM-dd HH:mm}", DateTimePicker6.Value) & "' and D_Time<'" & String.Format("{0:yyyy-MM-dd HH:mm}", DateTimePicker5.Value) & "' and mcu_no=? " & " order by D_Time asc   "

        Dim da As OleDbDataAdapter = New OleDbDataAdapter(strSQL, Form1.CONN)
        da.SelectCommand.Parameters.AddWithValue("@mcu_no", TreeView1.SelectedNode.Text)
        Dim ds As DataSet = New DataSet()
        da.Fill(ds, "Table")
        DataGridView1.DataSource = ds.Tables(0)
        DataGridView1.Refresh()
        da.Dispose()
        ds.Dispose()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The root node holds the label, not an MCU number.
        If TreeView1.SelectedNode IsNot Nothing AndAlso TreeView1.SelectedNode.Text <> "MCU编号" Then
            ' DateDiff counts day boundaries, so Jan 1 to Feb 2 gives 32 and is rejected.
            If DateDiff("d", DateTimePicker6.Value, DateTimePicker5.Value) > 31 Then
                MsgBox("请选择日期不要相差一个月")
                Exit Sub
            End If
            If DateDiff("d", DateTimePicker6.Value, DateTimePicker5.Value) < 0 Then
                MsgBox("开始日期要早于结束日期")
                Exit Sub
            End If

            InitGrid()
        End If
    End Sub

    Private Sub Data_Rain_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles MyBase.MouseDoubleClick
        Me.WindowState = FormWindowState.Normal
    End Sub
End Class
