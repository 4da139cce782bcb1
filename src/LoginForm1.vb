''' <summary>
''' Checks a user name and password against the s_user table over the shared Form1.CONN connection.
''' On success it stores the user in mUser, shows Form1 and closes itself. Cancel ends the whole
''' program.
''' </summary>
Public Class LoginForm1

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim dsnNew As DataSet = New DataSet
        ' A name containing =, ', or lowercase and/or surrounded by spaces is rejected before any
        ' query runs.
        If InStr(UsernameTextBox.Text, "=") > 0 Or InStr(UsernameTextBox.Text, "'") > 0 Or InStr(UsernameTextBox.Text, " and ") > 0 Or InStr(UsernameTextBox.Text, " or ") > 0 Then
            MsgBox("用户名不正确！请输入合法的字符")
            Exit Sub
        End If
        Dim daNew As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter("select * from s_user where u_name=?", Form1.CONN)
        daNew.SelectCommand.Parameters.AddWithValue("?", UsernameTextBox.Text)
        daNew.Fill(dsnNew, "Table")
        If dsnNew.Tables(0).Rows.Count >= 1 Then
            ' Only the first matching row is used. The stored password is trimmed but the typed
            ' one is not, and the comparison is case-sensitive.
            If PasswordTextBox.Text.Equals(dsnNew.Tables(0).Rows(0)("u_password").ToString.Trim) Then
                ' Only state 1 lets the user in; any other value is reported as a locked account.
                If CInt(dsnNew.Tables(0).Rows(0)("state")) = 1 Then
                    mUser.name = UsernameTextBox.Text
                    mUser.pass = PasswordTextBox.Text
                    mUser.login = True
                    mUser.qx = CInt(dsnNew.Tables(0).Rows(0)("QX"))
                    Form1.Show()
                    Me.Close()
                    Exit Sub
                Else
                    MsgBox("您的账户被锁定，请联系管理员！")
                    Exit Sub
                End If
            Else
                MsgBox("密码不正确！")
                PasswordTextBox.Text = ""
                Exit Sub
            End If
        Else
            MsgBox("用户名不正确！")
            UsernameTextBox.Text = ""
            Exit Sub
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        ' After closing this form, End stops the entire application rather than returning to a
        ' caller.
        Me.Close()
        End
    End Sub
End Class
