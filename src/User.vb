Imports System.Data.OleDb
Public Class User

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim command As OleDbCommand = New OleDbCommand

        ' The trimmed name must be 1 to 10 characters and contain no "=", and both combo boxes
        ' need a selection. Each failure shows one message and stops. The same checks are repeated
        ' in Button2_Click.
        If _name.Text.Trim() = "" Or _name.Text.Trim().Length > 10 Then
            MsgBox("请正确填写用户名！")


        ElseIf InStr(_name.Text, "=") <> 0 Then
            MsgBox("请正确填写用户名！不能含有=符号号")
        ElseIf QX.Text = "" Then
            MsgBox("请赋予权限！")

        ElseIf State.Text = "" Then
            MsgBox("请选择是否启用！")
        Else
            Try
                ' OleDb binds ? placeholders by position, not by the parameter names. u_name must
                ' therefore be added before bz to match the order in the SQL. New users always get
                ' the password '888'. "管理员" is stored as 1 and any other role as 2; "启用" is 1 and
                ' anything else 2.
                command.CommandText = "insert into s_user(u_name,u_password,qx,state,bz) values(?,'888'," & _
                    IIf(QX.Text = "管理员", 1, 2) & "," & IIf(State.Text = "启用", 1, 2) & ",?)"
                command.Parameters.AddWithValue("@u_name", _name.Text.Trim())
                command.Parameters.AddWithValue("@bz", BZ.Text.Trim())
                ' Every command in this form runs on the connection held by Form1.CONN.
                command.Connection = Form1.CONN
                command.ExecuteNonQuery()
                fillGrid()
            Catch ex As Exception
                ' Any exception from the insert shows this same message, and the grid is not
                ' refreshed.
                MsgBox("请正确填写用户名，注意重名！")
            End Try

        End If


    End Sub

    Private Sub frmUser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        fillGrid()
    End Sub


    Public Sub fillGrid()
        Dim ds As New DataSet()
        Dim da As OleDbDataAdapter
        ' The column aliases are the cell names that DataGridView1_RowHeaderMouseClick looks up.
        ' Renaming an alias breaks that lookup.
        da = New OleDbDataAdapter("select u_name as 用户名,qx as 权限,state as 状态,bz as 备注 from s_user", Form1.CONN)
        da.Fill(ds, "Table")
        DataGridView1.DataSource = ds.Tables(0)
        DataGridView1.Refresh()

    End Sub

    Private Sub DataGridView1_RowHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.RowHeaderMouseClick
        ' A failing line, such as a null cell or an index out of range, is skipped and the next
        ' field is still filled.
        On Error Resume Next

        If e.RowIndex >= 0 Then
            _name.Text = DataGridView1.Rows(e.RowIndex).Cells("用户名").Value.ToString()
            ' Stored codes 1 and 2 become SelectedIndex 0 and 1; for example, qx 2 selects the
            ' second item. The combo item order must match the codes written by insert and update.
            QX.SelectedIndex = DataGridView1.Rows(e.RowIndex).Cells("权限").Value - 1
            State.SelectedIndex = DataGridView1.Rows(e.RowIndex).Cells("状态").Value - 1
            BZ.Text = DataGridView1.Rows(e.RowIndex).Cells("备注").Value.ToString()

        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim command As OleDbCommand = New OleDbCommand

        If _name.Text.Trim() = "" Or _name.Text.Trim().Length > 10 Then
            MsgBox("请正确填写用户名！")

        ElseIf InStr(_name.Text, "=") <> 0 Then
            MsgBox("请正确填写用户名！不能含有=符号号")
        ElseIf QX.Text = "" Then
            MsgBox("请赋予权限！")

        ElseIf State.Text = "" Then
            MsgBox("请选择是否启用！")
        Else
            Try
                ' The name is the key and is not changed here. Only role, state and note are
                ' updated. The bz parameter is added first because its ? comes before the name's.
                command.CommandText = "update s_user set qx=" & IIf(QX.Text = "管理员", 1, 2) & ",state=" & IIf(State.Text = "启用", 1, 2) & ",bz=? where u_name=?"
                command.Parameters.AddWithValue("@bz", BZ.Text.Trim())
                command.Parameters.AddWithValue("@u_name", _name.Text.Trim())
                command.Connection = Form1.CONN
                command.ExecuteNonQuery()
                fillGrid()

            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try

        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim command As OleDbCommand = New OleDbCommand


        Try
            command.CommandText = "update s_user set u_password='888'  where u_name=?"
            command.Parameters.AddWithValue("@u_name", _name.Text.Trim())
            command.Connection = Form1.CONN
            ' Success is judged by the affected row count. Zero means no user has that name.
            If command.ExecuteNonQuery() > 0 Then MsgBox("重置成功！") Else MsgBox("请正确填写用户名！")

        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim command As OleDbCommand = New OleDbCommand


        Try
            command.CommandText = "delete from  s_user   where u_name=?"
            command.Parameters.AddWithValue("@u_name", _name.Text.Trim())
            command.Connection = Form1.CONN
            If command.ExecuteNonQuery() > 0 Then MsgBox("删除成功！") Else MsgBox("请正确填写用户名！")
            ' The grid reloads whether or not a row was deleted.
            fillGrid()
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub
End Class
