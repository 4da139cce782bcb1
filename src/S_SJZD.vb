''' <summary>
''' The station dictionary: each station's name and phone number in s_mcu_name, which
''' Form1.InitStation reads at the start.
''' </summary>
Public Class S_SJZD

    ''' <summary>
    ''' Only Run uses this field, and each call replaces it with a new command.
    ''' </summary>
    Dim DC As OleDb.OleDbCommand

    Private Sub S_SJZD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            MCU_NO.Items.Clear()
            ' myMCU is read from index 1, so element 0 is never offered.
            For i = 1 To UBound(myMCU)
                MCU_NO.Items.Add(myMCU(i).MCU_NO)
            Next
            If MCU_NO.Items.Count > 0 Then MCU_NO.SelectedIndex = 0
            FillGrid()
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub

    Sub FillGrid()
        Try
            ' The aliases become the grid's column headers. DataGridView1_RowHeaderMouseClick
            ' reads its cells by these same names, so a renamed alias must be renamed there too.
            Dim DA As New OleDb.OleDbDataAdapter("select [MCU_NO] as 测站编号,[name] as 名称,[pnum] as 电话号码 from [S_MCU_name] order by mcu_no", MCU.Form1.CONN)
            Dim DS As New DataSet
            DA.Fill(DS, "Table")
            ' Each fill builds a new DataSet, so the grid shows exactly the rows of this query.
            Me.DataGridView1.DataSource = DS.Tables(0)
            DataGridView1.Refresh()
            DA.Dispose()
        Catch ex As Exception
            log.Error(ex.ToString)
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Runs one statement on the station's row, with the fields as its parameters.</summary>
    Private Sub Run(sql As String, done As String, ParamArray values() As String)
        Try
            DC = New OleDb.OleDbCommand
            DC.CommandText = sql
            ' The parameters are positional: each ? takes the next value in order, so the values
            ' must follow the order of the ? marks in sql.
            For Each v In values
                DC.Parameters.AddWithValue("?", v)
            Next
            DC.Connection = MCU.Form1.CONN
            DC.ExecuteNonQuery()
            DC.Dispose()
            ' The message and the reload come only after the statement runs. On an error the full
            ' exception is shown and the grid is left as it was.
            MsgBox(done)
            FillGrid()
        Catch ex As Exception
            log.Error(ex.ToString)
            MsgBox("错误：" & ex.ToString)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If MCU_NO.Text.Trim = "" Then
            MsgBox("错误数据！")
            Exit Sub
        End If
        Run("insert into [S_MCU_name] ([MCU_NO],[name],[pnum]) values(?,?,?)", "添加成功", MCU_NO.Text.Trim, MCU_Name.Text.Trim, Pnum.Text.Trim)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' MCU_NO goes last because it fills the third ?, the one in the where clause.
        Run("update [S_MCU_name] set [name]=?, [pnum]=? where [MCU_NO]=?", "修改成功！", MCU_Name.Text.Trim, Pnum.Text.Trim, MCU_NO.Text.Trim)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Only the station number selects the row; the name and phone fields are not used.
        Run("delete from [S_MCU_name] where [MCU_NO]=?", "删除成功！", MCU_NO.Text.Trim)
    End Sub

    Private Sub DataGridView1_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.RowHeaderMouseClick
        ' A negative RowIndex, such as -1 for the column header row, is skipped.
        If e.RowIndex >= 0 Then
            ' Filling the edit fields here lets Button3 and Button4 act on the station number of
            ' the clicked row.
            MCU_NO.Text = Me.DataGridView1.Rows(e.RowIndex).Cells("测站编号").Value.ToString
            MCU_Name.Text = Me.DataGridView1.Rows(e.RowIndex).Cells("名称").Value.ToString
            Pnum.Text = Me.DataGridView1.Rows(e.RowIndex).Cells("电话号码").Value.ToString
        End If
    End Sub
End Class
