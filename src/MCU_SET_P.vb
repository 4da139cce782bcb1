Imports Microsoft.Win32

''' <summary>
''' System settings: the values that Form1_Load reads from HKEY_CURRENT_USER\MCU_SEN, each under
''' the name of its field. They take effect at the next start.
''' </summary>
Public Class MCU_SET_P
    ''' <summary>
    ''' Each name is both the name of a control on this form and the name of a registry value. Load
    ''' and Button1_Click walk this array and Checks, so a new setting needs a control with the same
    ''' name and an entry in one of the two arrays.
    ''' </summary>
    ReadOnly Texts() As String = {"D_IP", "D_DataBase", "D_SA", "D_Password", "RD_IP", "RD_DataBase", "RD_SA", "RD_Password",
        "G_Port", "S_Port", "S_Port_Rate", "S_Port_Databit", "S_Port_Bits"}
    ''' <summary>
    ''' Check boxes are stored as the text of their Boolean value, "True" or "False".
    ''' </summary>
    ReadOnly Checks() As String = {"RD_EN", "S_Port_en"}

    Private Sub MCU_SET_P_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            S_Port.Items.Clear()
            S_Port.Items.AddRange(IO.Ports.SerialPort.GetPortNames())
            Dim Key As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("MCU_SEN")
            ' Until the first save there is no key, so only the port list is filled and every
            ' field stays empty.
            If Key Is Nothing Then Exit Sub
            For Each name As String In Texts
                ' Find with True also searches nested containers. If no control has the name,
                ' index 0 throws, and the catch then ends Load with the later fields left
                ' unfilled.
                Controls.Find(name, True)(0).Text = Key.GetValue(name, "")
            Next
            For Each name As String In Checks
                ' The stored object is compared with True by late-bound conversion, so "True"
                ' ticks the box. A missing value falls back to "False", and text that is not a
                ' Boolean throws into the catch.
                CType(Controls.Find(name, True)(0), CheckBox).Checked = (Key.GetValue(name, "False") = True)
            Next
        Catch ex As Exception
            log.Error("读取系统参数异常：" & ex.ToString)
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' CreateSubKey opens the key for writing when it exists and creates it otherwise.
            Dim Key As RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey("MCU_SEN")
            For Each name As String In Texts
                Key.SetValue(name, Controls.Find(name, True)(0).Text.Trim)
            Next
            For Each name As String In Checks
                Key.SetValue(name, CType(Controls.Find(name, True)(0), CheckBox).Checked.ToString)
            Next
            Key.Close()
            MsgBox("保存成功！重新启动程序后生效。")
        Catch ex As Exception
            log.Error("保存系统参数异常：" & ex.ToString)
            MsgBox("保存失败：" & ex.Message)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
