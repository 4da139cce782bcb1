Imports Microsoft.Win32

''' <summary>
''' Scheduled collection: the task that Form1_Load reads from HKEY_CURRENT_USER\MCU_Task and that
''' Timer1_Tick runs. Saving also sets Form1's Task_ fields, so the change holds at once.
''' </summary>
Public Class Data_DS
    Private Sub Data_DS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            CheckBox1.Checked = Form1.Task_run
            ' Default values mean no task has been loaded yet. In that case the start shows now
            ' and the end shows one day later.
            DateTimePicker1.Value = If(Form1.Task_Btime = Nothing, Now, Form1.Task_Btime)
            DateTimePicker2.Value = If(Form1.Task_Etime = Nothing, Now.AddDays(1), Form1.Task_Etime)
            ' A zero interval, as on a first run where Form1 keeps its type defaults, is shown as
            ' 15.
            TextBox1.Text = If(Form1.Task_MM = 0, "15", Form1.Task_MM.ToString)
        Catch ex As Exception
            log.Error("读取定时采集任务异常：" & ex.ToString)
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Dim Key As RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey("MCU_Task")
            Key.SetValue("KSSJ", DateTimePicker1.Value.ToString)          '任务上报起始时间
            Key.SetValue("JSSJ", DateTimePicker2.Value.ToString)          '任务上报截至时间
            ' Val reads the leading number and CInt rounds it, so "15.6" is stored as "16" and
            ' text with no leading digits is stored as "0".
            Key.SetValue("SJJG", CInt(Val(TextBox1.Text)).ToString)       '任务上报时间间隔
            Key.SetValue("RUN", If(CheckBox1.Checked, "1", "0"))           '任务上报使能
            Key.Close()
            ' Form1's fields change only after every registry write has succeeded. A failed write
            ' goes to the catch and leaves them as they were.
            Form1.Task_run = CheckBox1.Checked
            Form1.Task_Btime = DateTimePicker1.Value
            Form1.Task_Etime = DateTimePicker2.Value
            Form1.Task_MM = CInt(Val(TextBox1.Text))
            MsgBox("保存成功！")
        Catch ex As Exception
            log.Error("保存定时采集任务异常：" & ex.ToString)
            MsgBox("保存失败：" & ex.Message)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
