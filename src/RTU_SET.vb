''' <summary>
''' Maintains S_Ttable, which maps a sensor identifier to a target table and a monitoring position
''' number. On load, the target list gets fixed entries, the sensor list is built from s_sen, and
''' FillGrid shows the current mappings. The add, update and delete buttons each run a command on
''' the shared MCU.Form1.CONN connection and then call FillGrid to reload the grid. Clicking a row
''' header copies that row back into the inputs so it can be edited or deleted.
''' </summary>
Public Class RTU_SET

    ''' <summary>
    ''' Scratch objects shared by all handlers; each use assigns a new adapter, dataset or command
    ''' first.
    ''' </summary>
    Dim sqlstr As String
    Dim DA As OleDb.OleDbDataAdapter
    Dim DS As DataSet
    Dim DC As OleDb.OleDbCommand

    Private Sub RTU_SET_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            With D_Table
                .Items.Clear()
                ' Each entry is a label and a table name joined by a hyphen, and the whole string
                ' is what later gets saved into D_table.
                .Items.Add("应力-gpm_stress")
                .Items.Add("应变-gpm_strain")
                .Items.Add("内部位移-tdm_deform_internal")
                .Items.Add("地压监测应力表-gpm_stress")
                .Items.Add("地压监测应变表-gpm_strain")
                .Items.Add("地压监测裂缝位移表-gpm_deform")
                .Items.Add("浸润线-tdm_saturation")
                .Items.Add("气压监测表-tdm_baro_pressure")
                .Items.Add("表面位移-tdm_deform_surface")
                .Items.Add("内部沉降-tdm_settlement")
                .Items.Add("降雨量-tdm_rainfall")
                .Items.Add("干滩长度-tdm_beach_length")
                .Items.Add("干滩高程-tdm_beach_elevation")
                .Items.Add("干滩斜率-tdm_beach_slope")
                .Items.Add("安全超高-tdm_beach_free_height")
                .Items.Add("坝顶高程-tdm_beach_crest_height")
                .Items.Add("库水位-tdm_water_level")
                .Items.Add("渗流量-tdm_seepage")
                .Items.Add("混浊度-tdm_turbidity")
                .Items.Add("外滩坡比-tdm_dam_slope")
                .Items.Add("微震事件-msm_event")
            End With
            D_Table.SelectedIndex = 0

            ' Joins three trimmed columns with hyphens, so MCU_NO "5 ", MCU_MK "A" and MCU_DH "2"
            ' become "5-A-2".
            sqlstr = "select  (RTRIM([MCU_NO])+'-'+RTRIM([MCU_MK])+'-'+RTRIM([MCU_DH])) as  MCU  from s_sen " & _
                " order by [mcu_no],[mcu_mk],[mcu_dh] "
            DA = New OleDb.OleDbDataAdapter(sqlstr, MCU.Form1.CONN)
            DS = New DataSet
            Call DA.Fill(DS, "Table")
            SEN_NO.Items.Clear()
            For I As Integer = 0 To DS.Tables(0).Rows.Count - 1
                SEN_NO.Items.Add(DS.Tables(0).Rows(I).Item("MCU"))
            Next
            ' If s_sen returns no rows, index 0 throws, and the empty Catch ends the load before
            ' FillGrid runs.
            SEN_NO.SelectedIndex = 0
            DA.Dispose()
            DS.Dispose()

            FillGrid()

        Catch ex As Exception

        End Try
    End Sub
    Sub FillGrid()
        Try
            ' The alias headings are the cell names that DataGridView1_RowHeaderMouseClick reads,
            ' so they must stay in step.
            sqlstr = "select [MCU_NO] as 传感器编号,[D_table] as 目标库,[D_position] as 监控位置编号 from [S_Ttable] "
            DA = New OleDb.OleDbDataAdapter(sqlstr, MCU.Form1.CONN)
            DS = New DataSet
            Call DA.Fill(DS, "Table")
            Me.DataGridView1.DataSource = DS.Tables(0)
            DataGridView1.Refresh()

            DA.Dispose()
            DS.Dispose()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub


    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            ' Val yields 0 for empty or non-numeric text, which rejects it, while "12abc" gives 12
            ' and passes.
            If Me.SEN_NO.Text <> "" And Me.D_Table.Text <> "" And Val(D_Position.Text) > 0 Then
                DC = New OleDb.OleDbCommand
                ' OleDb placeholders are positional and the parameter names are ignored, so the
                ' AddWithValue calls must follow the column order.
                DC.CommandText = "insert into [S_Ttable] ( [MCU_NO] ,[D_table] ,[D_position])" & _
                    "values(?,?,? )"
                DC.Parameters.AddWithValue("@MCU_NO", SEN_NO.Text.Trim)
                DC.Parameters.AddWithValue("@D_table", D_Table.Text.Trim)
                DC.Parameters.AddWithValue("@D_position", Val(D_Position.Text.Trim))
                DC.Connection = MCU.Form1.CONN
                DC.ExecuteNonQuery()
                DC.Dispose()
                MsgBox("添加成功")
                FillGrid()
            Else
                MsgBox("错误数据！")
            End If
        Catch ex As Exception
            MsgBox("错误数据！" & ex.ToString)
        End Try
    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            DC = New OleDb.OleDbCommand
            ' Every row with this sensor number is changed, and here the position is passed as
            ' trimmed text rather than through Val.
            DC.CommandText = "update S_Ttable set [D_table]=?, [D_position]=?   " & _
                "where [MCU_NO]=?"
            DC.Parameters.AddWithValue("@D_table", D_Table.Text)
            DC.Parameters.AddWithValue("@D_position", D_Position.Text.Trim)
            DC.Parameters.AddWithValue("@MCU_NO", SEN_NO.Text.Trim)
            DC.Connection = MCU.Form1.CONN
            ' ExecuteNonQuery returns the affected row count, so 0 means no mapping exists for
            ' that sensor.
            If DC.ExecuteNonQuery() > 0 Then MsgBox("修改成功！") Else MsgBox("错误数据！")
            FillGrid()
        Catch ex As Exception
            MsgBox("错误：" & ex.ToString)
        End Try
    End Sub

    Private Sub Button4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            DC = New OleDb.OleDbCommand
            ' This removes every row with this sensor number.
            DC.CommandText = "delete from  S_Ttable  where [MCU_NO]=?"
            DC.Parameters.AddWithValue("@MCU_NO", SEN_NO.Text.Trim)
            DC.Connection = MCU.Form1.CONN
            If DC.ExecuteNonQuery() > 0 Then MsgBox("删除成功！") Else MsgBox("错误数据！")
            FillGrid()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub DataGridView1_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.RowHeaderMouseClick
        ' A RowIndex of -1 is the header row, which has no data to copy.
        If e.RowIndex >= 0 Then
            SEN_NO.Text = Me.DataGridView1.Rows(e.RowIndex).Cells("传感器编号").Value.ToString
            D_Table.Text = Me.DataGridView1.Rows(e.RowIndex).Cells("目标库").Value.ToString
            D_Position.Text = Me.DataGridView1.Rows(e.RowIndex).Cells("监控位置编号").Value.ToString

        End If

    End Sub
End Class
