Imports System.Data.OleDb
''' <summary>
''' Changes the logged-in user's password by checking the current one against mUser, then saving the
''' new one to s_user and to mUser.
''' </summary>
Public Class MMXG
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim OLECM As New OleDbCommand
        If Me.TextBox1.Text.Trim.Equals(mUser.pass) Then
            ' The new password must match its confirmation after trimming and be 1 to 9 characters
            ' long, measured before trimming.
            If Me.TextBox2.Text.Trim.Equals(Me.TextBox3.Text.Trim) And Me.TextBox2.Text.Length < 10 And Me.TextBox2.Text.Length > 0 Then
                Try

                    OLECM.CommandText = "update s_user set u_password=?  where u_name=?"
                    ' OleDb binds ? placeholders by position, so parameters must be added in the
                    ' same order as in the SQL.
                    OLECM.Parameters.AddWithValue("@u_password", Me.TextBox2.Text.Trim)
                    OLECM.Parameters.AddWithValue("@u_name", If(mUser.name, ""))
                    OLECM.Connection = Form1.CONN
                    OLECM.ExecuteNonQuery()
                    mUser.pass = Me.TextBox2.Text.Trim
                    MsgBox("密码修改成功！")
                Catch ex As Exception
                    MsgBox("密码修改失败，请重试！")
                    Exit Sub
                End Try
            Else
                MsgBox("两次密码不一致？是否超长，为空？请重新输入！")
            End If

        Else
            MsgBox("当前密码错误，请重新输入！")
        End If
    End Sub
End Class
