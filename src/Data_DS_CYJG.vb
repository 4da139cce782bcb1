Imports System.Data.OleDb

''' <summary>
''' A station's sampling interval (hh:mm:ss) and report interval (hh:mm): 保存 makes them its
''' regular ones in s_mcu, 开始 runs them as a task from s_mcu_rw through Form1.StartRW, and 结束
''' sends the regular ones back through Form1.KillRW.
''' </summary>
Public Class Data_DS_CYJG
    Private Sub Data_DS_CYJG_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ComboBox1.Items.Clear()
            ' myMCU is 1-based with slot 0 empty, so this lists every station that
            ' Form1.InitStation loaded.
            For i = 1 To UBound(myMCU)
                ComboBox1.Items.Add(myMCU(i).MCU_NO)
            Next
            ' The first station is preselected so the buttons act on it. With no stations,
            ' ComboBox1.Text stays empty and every statement matches no row.
            If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
            FillGrid()
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub

    Sub FillGrid()
        Try
            ' The aliases become the grid's column headers.
            Dim DA As New OleDbDataAdapter("select mcu_no as 测站编号,statime as 开始时间,endtime as 结束时间,zq as 采样周期,rw as 任务 from s_mcu_rw order by mcu_no", Form1.CONN)
            Dim DS As New DataSet
            DA.Fill(DS, "Table")
            DataGridView1.DataSource = DS.Tables(0)
            DataGridView1.Refresh()
            DA.Dispose()
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Dim CM As New OleDbCommand
            ' OLE DB binds "?" placeholders by position, not by name, so the parameters must be
            ' added in the order c_cyzq, c_zbzq, mcu_no.
            CM.CommandText = "update s_mcu set c_cyzq=?, c_zbzq=? where mcu_no=?"
            CM.Parameters.AddWithValue("@c_cyzq", TextBox1.Text.Trim)
            CM.Parameters.AddWithValue("@c_zbzq", TextBox2.Text.Trim)
            CM.Parameters.AddWithValue("@mcu_no", ComboBox1.Text)
            CM.Connection = Form1.CONN
            CM.ExecuteNonQuery()
            CM.Dispose()
            MsgBox("保存成功！")
        Catch ex As Exception
            log.Error(ex.ToString)
            MsgBox("保存失败：" & ex.Message)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            ' Parsing comes first, so bad text throws before any row is deleted. For example,
            ' "00:15:00" gives 900 seconds.
            Dim ZQ As Integer = CInt(TimeSpan.Parse(TextBox1.Text.Trim).TotalSeconds)
            Dim CM As New OleDbCommand
            ' Deleting before inserting keeps at most one task row per station. Each new row
            ' starts with rw set to 0.
            CM.CommandText = "delete from s_mcu_rw where mcu_no=?"
            CM.Parameters.AddWithValue("@mcu_no", ComboBox1.Text)
            CM.Connection = Form1.CONN
            CM.ExecuteNonQuery()
            CM.Dispose()
            CM = New OleDbCommand
            CM.CommandText = "insert into s_mcu_rw (mcu_no,statime,endtime,zq,rw) values(?,?,?,?,0)"
            CM.Parameters.AddWithValue("@mcu_no", ComboBox1.Text)
            CM.Parameters.AddWithValue("@statime", DateTimePicker1.Value)
            CM.Parameters.AddWithValue("@endtime", DateTimePicker2.Value)
            CM.Parameters.AddWithValue("@zq", ZQ)
            CM.Connection = Form1.CONN
            CM.ExecuteNonQuery()
            CM.Dispose()
            ' Split hands over the interval parts as strings, so "00:15:00" becomes "00", "15" and
            ' "00".
            Form1.StartRW(ComboBox1.Text, TextBox1.Text.Trim.Split(":"), TextBox2.Text.Trim.Split(":"))
            ' InitRW reloads Form1's RW table from s_mcu_rw so the new row is in memory. FillGrid
            ' then shows it here.
            Form1.InitRW()
            FillGrid()
        Catch ex As Exception
            log.Error(ex.ToString)
            MsgBox("任务开始失败：" & ex.Message)
        End Try
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Try
            Form1.KillRW(ComboBox1.Text)
            ' Form1's task table and this grid are reloaded after KillRW, so both reflect whatever
            ' it changed.
            Form1.InitRW()
            FillGrid()
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.Close()
    End Sub
End Class
