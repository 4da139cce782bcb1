' Maintains the sensor table S_SEN through a grid and a set of input fields, and on closing
' rebuilds S_MCU so that it holds each distinct MCU_NO found in S_SEN. Loading the form, and each
' add, update, delete or clear-all that completes, calls FillGrid, which requeries S_SEN and binds
' it to the grid under Chinese column aliases. Clicking a row header copies that row back into the
' fields by those aliases. Update and delete then locate their row by the three key fields MCU_NO,
' MCU_MK and MCU_DH. Every command runs on the shared connection Form1.CONN.
Imports System.Data.OleDb
Public Class SEN_SET
    ''' <summary>
    ''' These fields are shared by every handler: DC, DA and DS are replaced on each use, and i
    ''' holds either a loop index or the count of affected rows.
    ''' </summary>
    Dim sqlstr As String
    Dim i As Integer
    Dim j As Integer
    Dim DA As OleDbDataAdapter
    Dim DS As DataSet
    Dim DC As OleDbCommand

    ''' <summary>
    ''' Because this runs after the form has closed, S_MCU reflects S_SEN as it stands at that
    ''' moment; after Button4 has emptied S_SEN, S_MCU is left empty as well.
    ''' </summary>
    Private Sub SEN_SET_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '将传感器表中不重复的MCU_No复制到mcu表中
        Try
            ' S_MCU is emptied first and then refilled from S_SEN. A failure after this delete
            ' leaves S_MCU holding only the rows inserted so far, and is shown.
            DC = New OleDbCommand
            DC.CommandText = "delete from  S_MCU"
            DC.Connection = Form1.CONN
            DC.ExecuteNonQuery()
            DC.Dispose()

            ' DISTINCT collapses repeated values, so three S_SEN rows with MCU_NO 1, 1 and 2
            ' produce two inserts, 1 and then 2, in ascending order.
            sqlstr = "select distinct([MCU_NO])  from s_sen order by mcu_no  "
            DA = New OleDbDataAdapter(sqlstr, Form1.CONN)
            DS = New DataSet
            DA.Fill(DS, "Table")
            MCU_NO.Items.Clear()
            For i = 0 To DS.Tables(0).Rows.Count - 1
                DC = New OleDbCommand
                ' A new command is built for each row, so exactly one positional parameter is
                ' bound per insert.
                DC.CommandText = "insert into S_MCU (MCU_NO) values(?)"
                DC.Parameters.AddWithValue("?", DS.Tables(0).Rows(i)("MCU_NO"))
                DC.Connection = Form1.CONN

                DC.ExecuteNonQuery()
                DC.Dispose()
            Next
        Catch ex As Exception
            ' Errors are only shown; the form is disposed below in either case.
            MsgBox(ex.ToString)
        End Try
        Me.Dispose()
    End Sub

    Private Sub SEN_SET_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call FillGrid()

    End Sub




    ''' <summary>
    ''' The aliases given here are the cell names that DataGridView1_RowHeaderMouseClick looks up,
    ''' so renaming an alias requires the same change there.
    ''' </summary>
    Sub FillGrid()

        ' Each failing statement is skipped and execution continues with no message, so if the
        ' query fails DS has no table and the grid keeps its previous contents.
        On Error Resume Next
        sqlstr = "select [MCU_NO] as 设备编号,[MCU_MK] as 模块号,[MCU_DH] as 点号,[MCU_Index] as 模块名称,[CGQ_TYPE] as 传感器类型 ,[CGQ_WZ]as 位置 ,[CGQ_MIN] as 下限值,[CGQ_MAX] as 上限值 ,[CGQ_K1] as 参数K1 ,[CGQ_K2] as 参数K2 ,[CGQ_K3]as 参数K3 ,[CGQ_K4]as 参数K4,[CGQ_K5]as 参数K5  ,[CGQ_A] as 参数A,[CGQ_B]as 参数B ,[CGQ_T0]as 参数T0 ,[CGQ_DW]as 单位 ,[BZ] as 备注 from s_sen order by mcu_no,mcu_mk,mcu_dh "
        DA = New OleDbDataAdapter(sqlstr, Form1.CONN)
        DS = New DataSet()
        DA.Fill(DS, "Table")
        DataGridView1.DataSource = DS.Tables(0)
        DataGridView1.Refresh()
        DA.Dispose()
        DS.Dispose()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '添加传感器
        Try
            ' Only the module name is required; blank MCU_NO, MCU_MK or MCU_DH values are inserted
            ' as empty strings.
            If MCU_Index.Text <> "" Then
                DC = New OleDbCommand
                ' OleDb binds "?" placeholders by position, so the AddWithValue calls must follow
                ' this column list in exactly the same order.
                DC.CommandText = "insert into S_SEN ([MCU_NO],[MCU_MK],[MCU_DH],[MCU_Index]  ,[CGQ_TYPE] ,[CGQ_WZ] ,[CGQ_MIN],[CGQ_MAX] ,[CGQ_K1] ,[CGQ_K2]  ,[CGQ_K3] ,[CGQ_K4],[CGQ_K5],[CGQ_A] ,[CGQ_B] ,[CGQ_T0] ,[CGQ_DW],[BZ])values(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,? )"
                DC.Parameters.AddWithValue("?", MCU_NO.Text.Trim)
                DC.Parameters.AddWithValue("?", MCU_MK.Text.Trim)
                DC.Parameters.AddWithValue("?", MCU_DH.Text.Trim)
                DC.Parameters.AddWithValue("?", MCU_Index.Text.Trim)
                DC.Parameters.AddWithValue("?", CGQ_TYPE.Text.Trim)
                DC.Parameters.AddWithValue("?", CGQ_WZ.Text.Trim)
                ' Val reads the leading number and returns 0 when there is none: "12.5mV" becomes
                ' 12.5, while "" and "abc" both become 0.
                DC.Parameters.AddWithValue("?", Val(CGQ_MIN.Text.Trim))
                DC.Parameters.AddWithValue("?", Val(CGQ_MAX.Text.Trim))
                DC.Parameters.AddWithValue("?", Val(CGQ_K1.Text.Trim))
                DC.Parameters.AddWithValue("?", Val(CGQ_K2.Text.Trim))
                DC.Parameters.AddWithValue("?", Val(CGQ_K3.Text.Trim))
                DC.Parameters.AddWithValue("?", Val(CGQ_K4.Text.Trim))
                DC.Parameters.AddWithValue("?", Val(CGQ_K5.Text.Trim))
                DC.Parameters.AddWithValue("?", Val(CGQ_A.Text.Trim))
                DC.Parameters.AddWithValue("?", Val(CGQ_B.Text.Trim))
                DC.Parameters.AddWithValue("?", Val(CGQ_T0.Text.Trim))
                DC.Parameters.AddWithValue("?", CGQ_DW.Text.Trim)
                ' BZ is stored exactly as typed, without trimming.
                DC.Parameters.AddWithValue("?", BZ.Text)
                DC.Connection = Form1.CONN
                i = DC.ExecuteNonQuery()
                MsgBox("添加成功")
                Call FillGrid()
            Else
                MsgBox("错误数据！模块名称不能为空！")
            End If
        Catch ex As Exception
            MsgBox("错误数据！" & ex.ToString)

        End Try
    End Sub

   
    Private Sub DataGridView1_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.RowHeaderMouseClick
        On Error Resume Next
        ' Negative indexes are ignored. Value.ToString turns DBNull cells into empty text, and
        ' under On Error Resume Next a column that is not found skips only its own field.
        If e.RowIndex >= 0 Then
            MCU_NO.Text = DataGridView1.Rows(e.RowIndex).Cells("设备编号").Value.ToString
            MCU_MK.Text = DataGridView1.Rows(e.RowIndex).Cells("模块号").Value.ToString
            MCU_DH.Text = DataGridView1.Rows(e.RowIndex).Cells("点号").Value.ToString
            MCU_Index.Text = DataGridView1.Rows(e.RowIndex).Cells("模块名称").Value.ToString
            CGQ_TYPE.Text = DataGridView1.Rows(e.RowIndex).Cells("传感器类型").Value.ToString
            CGQ_WZ.Text = DataGridView1.Rows(e.RowIndex).Cells("位置").Value.ToString
            CGQ_MIN.Text = DataGridView1.Rows(e.RowIndex).Cells("下限值").Value.ToString
            CGQ_MAX.Text = DataGridView1.Rows(e.RowIndex).Cells("上限值").Value.ToString
            CGQ_K1.Text = DataGridView1.Rows(e.RowIndex).Cells("参数K1").Value.ToString
            CGQ_K2.Text = DataGridView1.Rows(e.RowIndex).Cells("参数K2").Value.ToString
            CGQ_K3.Text = DataGridView1.Rows(e.RowIndex).Cells("参数K3").Value.ToString
            CGQ_K4.Text = DataGridView1.Rows(e.RowIndex).Cells("参数K4").Value.ToString
            CGQ_K5.Text = DataGridView1.Rows(e.RowIndex).Cells("参数K5").Value.ToString
            CGQ_A.Text = DataGridView1.Rows(e.RowIndex).Cells("参数A").Value.ToString
            CGQ_B.Text = DataGridView1.Rows(e.RowIndex).Cells("参数B").Value.ToString
            CGQ_T0.Text = DataGridView1.Rows(e.RowIndex).Cells("参数T0").Value.ToString
            CGQ_DW.Text = DataGridView1.Rows(e.RowIndex).Cells("单位").Value.ToString
            BZ.Text = DataGridView1.Rows(e.RowIndex).Cells("备注").Value.ToString
        End If
    End Sub

    
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        '修改传感器
        Try
            DC = New OleDbCommand
            ' The SET values are bound first and the three key values last, matching the order of
            ' the placeholders. The key is read from the text boxes, so editing MCU_NO, MCU_MK or
            ' MCU_DH points the update at a different row, or at none, rather than renaming the
            ' row.
            DC.CommandText = "update S_SEN set [MCU_Index]=?,[BZ]=?, [CGQ_TYPE]=? ,[CGQ_WZ]=? ,[CGQ_MIN]=?,[CGQ_MAX]=? ,[CGQ_K1]=? ,[CGQ_K2]=?  ,[CGQ_K3]=? ,[CGQ_K4]=? ,[CGQ_K5]=? ,[CGQ_A]=? ,[CGQ_B]=? ,[CGQ_T0]=? ,[CGQ_DW]=?  where [MCU_NO]=? and [MCU_MK]=? and [MCU_DH]=?"
            DC.Parameters.AddWithValue("?", MCU_Index.Text)
            DC.Parameters.AddWithValue("?", BZ.Text)
            DC.Parameters.AddWithValue("?", CGQ_TYPE.Text.Trim())
            DC.Parameters.AddWithValue("?", CGQ_WZ.Text.Trim())
            DC.Parameters.AddWithValue("?", Val(CGQ_MIN.Text.Trim))
            DC.Parameters.AddWithValue("?", Val(CGQ_MAX.Text.Trim))
            DC.Parameters.AddWithValue("?", Val(CGQ_K1.Text.Trim))
            DC.Parameters.AddWithValue("?", Val(CGQ_K2.Text.Trim))
            DC.Parameters.AddWithValue("?", Val(CGQ_K3.Text.Trim))
            DC.Parameters.AddWithValue("?", Val(CGQ_K4.Text.Trim))
            DC.Parameters.AddWithValue("?", Val(CGQ_K5.Text.Trim))
            DC.Parameters.AddWithValue("?", Val(CGQ_A.Text.Trim))
            DC.Parameters.AddWithValue("?", Val(CGQ_B.Text.Trim))
            DC.Parameters.AddWithValue("?", Val(CGQ_T0.Text.Trim))
            DC.Parameters.AddWithValue("?", CGQ_DW.Text.Trim())
            DC.Parameters.AddWithValue("?", MCU_NO.Text.Trim())
            DC.Parameters.AddWithValue("?", MCU_MK.Text.Trim())
            DC.Parameters.AddWithValue("?", MCU_DH.Text.Trim())
            DC.Connection = Form1.CONN
            ' i receives the number of updated rows, which is 0 when no row has all three key
            ' values.
            i = DC.ExecuteNonQuery()
            MsgBox("修改成功！")
            Call FillGrid()
        Catch ex As Exception
            MsgBox("错误：" & ex.ToString)
        End Try
    End Sub

    '删除传感器
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            DC = New OleDbCommand
            ' Removes every row that matches the composite key currently in the fields, whether it
            ' was loaded by a row-header click or typed in by hand.
            DC.CommandText = "delete from  S_SEN where [MCU_NO]=? and [MCU_MK]=? and [MCU_DH]=?"
            DC.Parameters.AddWithValue("?", MCU_NO.Text.Trim())
            DC.Parameters.AddWithValue("?", MCU_MK.Text.Trim())
            DC.Parameters.AddWithValue("?", MCU_DH.Text.Trim())
            DC.Connection = Form1.CONN
            i = DC.ExecuteNonQuery()
            MsgBox("删除成功！")
            Call FillGrid()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    '清空设置
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            DC = New OleDbCommand
            ' One command object is reused for both deletes. If the second delete fails, S_SEN is
            ' already empty, and closing the form then rebuilds S_MCU from that empty table.
            DC.CommandText = "delete from  S_SEN"
            DC.Connection = Form1.CONN
            DC.ExecuteNonQuery()
            DC.CommandText = "delete from  S_MCU"
            DC.Connection = Form1.CONN
            DC.ExecuteNonQuery()
            MsgBox("已全部清空，请重新设置！")
            Call FillGrid()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub CGQ_TYPE_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CGQ_TYPE.SelectedValueChanged

    End Sub
End Class
