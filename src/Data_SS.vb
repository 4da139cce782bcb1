''' <summary>
''' A dialog that sends acquisition and read commands to the units in the shared myMCU array and
''' logs each send in TextBox1. Units with ten-character numbers are read through Form1.Read_Data.
''' Every other unit gets the MCU32 text commands over Form1.myServer when marked online, and also
''' over Form1.SerialPort1 when that port is open. Button1 sends Begin, waits 30 seconds, then sends
''' Read, while Button3 sends Read alone. After sending, Timer1 polls the public RepStr field for a
''' reply, counts ticks in Count, and reports a timeout naming the unit in NO.
''' </summary>
Public Class Data_SS
    ''' <summary>
    ''' Loop index shared by every loop in this class, kept as a field rather than a local.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Reply text watched by Timer1_Tick, where any length over 10 counts as a reply; within this
    ''' class it is only cleared, before each send.
    ''' </summary>
    Public RepStr As String = ""
    ''' <summary>
    ''' Timer ticks since the last send; it is reset on each send, on a reply and after each timeout
    ''' report.
    ''' </summary>
    Dim Count As Integer
    ''' <summary>
    ''' Unit number used in the timeout message; only the single-unit paths set it.
    ''' </summary>
    Dim NO As String

    Private Sub Data_SS_Load(sender As Object, e As EventArgs) Handles Me.Load
        ComboBox1.Items.Clear()
        ' Entries start at index 1, so myMCU(0) is never listed, and the items keep the array
        ' order.
        For i = 1 To UBound(myMCU)
            ComboBox1.Items.Add(myMCU(i).MCU_NO)
        Next
        ' Selecting the first item raises SelectedIndexChanged, which fills Label3 for that unit.
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        On Error Resume Next
        For i = 1 To UBound(myMCU)
            If ComboBox1.Text = myMCU(i).MCU_NO Then
                ' Shows the unit's network state beside the serial port state; if numbers repeat,
                ' the last match wins.
                Label3.Text = (myMCU(i).Net_state & " / " & (IIf(Form1.SerialPort1.IsOpen, " 串口已打开", "串口已关闭 ")))
            End If
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Under On Error Resume Next a statement that raises is skipped and the sub carries on, so
        ' the controls below are still unlocked.
        On Error Resume Next
        ' Locked while commands go out, so the selection and mode stay fixed during sending; every
        ' exit below unlocks them.
        ComboBox1.Enabled = False
        CheckBox1.Enabled = False
        TextBox1.Text = ""
        RepStr = ""
        Dim flage As Boolean = False
        If CheckBox1.Checked Then
            For i = 1 To UBound(myMCU)
                ' In all-units mode only five-character numbers get Begin; ten-character ones use
                ' Read_Data later, and other lengths get Read only.
                If myMCU(i).MCU_NO.Length = 5 Then
                    If myMCU(i).Net_state = "在线" Then
                        Dim buffer_out As Byte() = System.Text.Encoding.ASCII.GetBytes("MCU32 " & myMCU(i).MCU_NO & " Begin" & vbCrLf) '编码转换
                        ' The ASCII text goes to the unit's stored IP and port, and only units
                        ' whose Net_state is the online string get it.
                        Form1.myServer.SendData(buffer_out, myMCU(i).Net_IP, myMCU(i).Net_Port)
                        Form1.checkGPRS_str = True
                        TextBox1.AppendText("已向在线MCU 编号：" & myMCU(i).MCU_NO & "  发送采集命令，请到主界面等待数据接收！" & vbCrLf)
                        ' Pause of one second between sends, the same unit as the 30-second wait
                        ' below.
                        Form1.WaitT(1)
                        flage = True
                    End If
                    If Form1.SerialPort1.IsOpen Then
                        ' WriteLine appends the port's NewLine after text that already ends in
                        ' vbCrLf.
                        Form1.SerialPort1.WriteLine("MCU32 " & myMCU(i).MCU_NO & " Begin" & vbCrLf) '通过串口发送字符串
                        TextBox1.AppendText("已通过串口对编号：" & myMCU(i).MCU_NO & "的MCU发送采集命令，请到主界面等待数据接收！" & vbCrLf)
                        Form1.WaitT(1)
                        flage = True
                    End If
                End If
            Next
            ' Begin must go out before Read, and WaitT(30) matches the 30 seconds announced to the
            ' user. If no Begin went out, the ten-character units are read at once, and with none
            ' the sub leaves here.
            If flage Then
                TextBox1.AppendText("等待30秒后，开始读数" & vbCrLf)
                Form1.WaitT(30)
            ElseIf Not myMCU.Skip(1).Any(Function(m) m.MCU_NO.Length = 10) Then
                ComboBox1.Enabled = True
                CheckBox1.Enabled = True
                Exit Sub
            End If

            ' In this second pass each ten-character unit goes through Read_Data, and every other
            ' unit gets Read over the same two channels as Begin.
            For i = 1 To UBound(myMCU)
                If myMCU(i).MCU_NO.Length = 10 Then '向所有RTU发送命令
                    Form1.Read_Data(myMCU(i).MCU_NO)
                    TextBox1.AppendText("已向在线RTU 编号：" & myMCU(i).MCU_NO & "  发送读取命令，请到主界面等待数据接收！" & vbCrLf)
                Else
                    If myMCU(i).Net_state = "在线" Then
                        Dim buffer_out As Byte() = System.Text.Encoding.ASCII.GetBytes("MCU32 " & myMCU(i).MCU_NO & " Read" & vbCrLf) '编码转换
                        Form1.myServer.SendData(buffer_out, myMCU(i).Net_IP, myMCU(i).Net_Port)
                        Form1.checkGPRS_str = True
                        TextBox1.AppendText("已向在线MCU 编号：" & myMCU(i).MCU_NO & "  发送读取命令，请到主界面等待数据接收！" & vbCrLf)
                        Form1.WaitT(1)
                    End If
                    If Form1.SerialPort1.IsOpen Then
                        Form1.SerialPort1.WriteLine("MCU32 " & myMCU(i).MCU_NO & " Read" & vbCrLf) '通过串口发送字符串
                        TextBox1.AppendText("已通过串口对编号：" & myMCU(i).MCU_NO & "的MCU发送读取命令，请到主界面等待数据接收！" & vbCrLf)
                        Form1.WaitT(1)
                    End If
                End If
            Next
            ' NO is not reset here, so a timeout names the unit of the last single read.
            Count = 0
            ' Polling starts here, and the first reply over 10 characters stops it, whichever unit
            ' sent it.
            Timer1.Enabled = True
        Else
            For i = 1 To UBound(myMCU)
                ' Every entry whose number equals the combo text is handled, so duplicate numbers
                ' each get the full sequence.
                If myMCU(i).MCU_NO = ComboBox1.Text Then
                    If myMCU(i).MCU_NO.Length = 10 Then
                        Form1.Read_Data(myMCU(i).MCU_NO)
                        TextBox1.AppendText("已向在线RTU 编号：" & myMCU(i).MCU_NO & "  发送读取命令，请到主界面等待数据接收！" & vbCrLf)
                    Else
                        If myMCU(i).Net_state = "在线" Then
                            Dim buffer_out As Byte() = System.Text.Encoding.ASCII.GetBytes("MCU32 " & myMCU(i).MCU_NO & " Begin" & vbCrLf) '编码转换
                            Form1.myServer.SendData(buffer_out, myMCU(i).Net_IP, myMCU(i).Net_Port)
                            Form1.checkGPRS_str = True
                            TextBox1.AppendText("已向编号：" & myMCU(i).MCU_NO & "的MCU发送采集命令，等待数据接收！" & vbCrLf)
                            ' The timer is armed before the 30-second wait, and only when the
                            ' network send happened; a serial-only unit never starts it.
                            Count = 0
                            NO = ComboBox1.Text
                            Timer1.Enabled = True
                            flage = True
                        End If
                        If Form1.SerialPort1.IsOpen Then
                            Form1.SerialPort1.WriteLine("MCU32 " & myMCU(i).MCU_NO & " Begin" & vbCrLf) '通过串口发送字符串
                            TextBox1.AppendText("已通过串口对编号：" & myMCU(i).MCU_NO & "的MCU发送采集命令，请到主界面等待数据接收！" & vbCrLf)
                            flage = True
                        End If
                        ' flage is declared outside the loop, so once set it stays set for any
                        ' later match.
                        If flage Then
                            TextBox1.AppendText("等待30秒后，开始读数" & vbCrLf)
                            Form1.WaitT(30)
                        Else
                            ComboBox1.Enabled = True
                            CheckBox1.Enabled = True
                            Exit Sub
                        End If
                        ' Read follows the wait, and Count and NO are set again so the timeout
                        ' counts from this command.
                        If myMCU(i).Net_state = "在线" Then
                            Dim buffer_out As Byte() = System.Text.Encoding.ASCII.GetBytes("MCU32 " & myMCU(i).MCU_NO & " Read" & vbCrLf) '编码转换
                            Form1.myServer.SendData(buffer_out, myMCU(i).Net_IP, myMCU(i).Net_Port)
                            Form1.checkGPRS_str = True
                            TextBox1.AppendText("已向编号：" & myMCU(i).MCU_NO & "的MCU发送读取命令，等待数据接收！" & vbCrLf)
                            Count = 0
                            NO = ComboBox1.Text
                            Timer1.Enabled = True
                        End If
                        If Form1.SerialPort1.IsOpen Then
                            Form1.SerialPort1.WriteLine("MCU32 " & myMCU(i).MCU_NO & " Read" & vbCrLf) '通过串口发送字符串
                            TextBox1.AppendText("已通过串口对编号：" & myMCU(i).MCU_NO & "的MCU发送读取命令，请到主界面等待数据接收！" & vbCrLf)
                        End If
                    End If
                End If
            Next
        End If
        ' Reached after both modes finish; the early exits above unlock the controls themselves.
        ComboBox1.Enabled = True
        CheckBox1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        On Error Resume Next
        Count = Count + 1
        ' Any RepStr longer than 10 characters is taken as a reply.
        If RepStr.Length > 10 Then
            ' The unit number is the five characters after "Sn=". For "ab Sn=12345;" InStr gives
            ' 4, so Mid starts at 7 and yields 12345. Without "Sn=", InStr gives 0 and characters
            ' 3 to 7 are shown.
            TextBox1.AppendText("已接收编号：" & Mid(RepStr, InStr(RepStr, "Sn=") + 3, 5) & "的数据！" & RepStr.Length & "字节" & vbCrLf)
            Count = 0
            Timer1.Enabled = False
        End If
        ' After 201 ticks with no reply the timeout is reported. The timer stays enabled, so the
        ' message repeats every 201 ticks until a reply arrives.
        If Count > 200 Then
            TextBox1.AppendText("编号：" & NO & "的设备实时数据采集，等待超时！" & vbCrLf)
            Count = 0
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Hides rather than closes, so fields and controls keep their state, and Timer1 keeps
        ' ticking while hidden.
        Me.Hide()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        On Error Resume Next
        ComboBox1.Enabled = False
        CheckBox1.Enabled = False
        TextBox1.Text = ""
        RepStr = ""
        ' This is the same read pass as Button1's second loop, but with no Begin and no 30-second
        ' wait; in this mode NO keeps its last value.
        If CheckBox1.Checked Then
            For i = 1 To UBound(myMCU)
                If myMCU(i).MCU_NO.Length = 10 Then '向所有RTU发送命令
                    Form1.Read_Data(myMCU(i).MCU_NO)
                    TextBox1.AppendText("已向在线RTU 编号：" & myMCU(i).MCU_NO & "  发送读取命令，请到主界面等待数据接收！" & vbCrLf)
                Else
                    If myMCU(i).Net_state = "在线" Then
                        Dim buffer_out As Byte() = System.Text.Encoding.ASCII.GetBytes("MCU32 " & myMCU(i).MCU_NO & " Read" & vbCrLf) '编码转换
                        Form1.myServer.SendData(buffer_out, myMCU(i).Net_IP, myMCU(i).Net_Port)
                        Form1.checkGPRS_str = True
                        TextBox1.AppendText("已向在线MCU 编号：" & myMCU(i).MCU_NO & "  发送读取命令，请到主界面等待数据接收！" & vbCrLf)
                        Form1.WaitT(1)
                    End If
                    If Form1.SerialPort1.IsOpen Then
                        Form1.SerialPort1.WriteLine("MCU32 " & myMCU(i).MCU_NO & " Read" & vbCrLf) '通过串口发送字符串
                        TextBox1.AppendText("已通过串口对编号：" & myMCU(i).MCU_NO & "的MCU发送读取命令，请到主界面等待数据接收！" & vbCrLf)
                        Form1.WaitT(1)
                    End If
                End If
            Next
            Count = 0
            Timer1.Enabled = True
        Else
            For i = 1 To UBound(myMCU)
                If myMCU(i).MCU_NO = ComboBox1.Text Then
                    If myMCU(i).MCU_NO.Length = 10 Then
                        Form1.Read_Data(myMCU(i).MCU_NO)
                        TextBox1.AppendText("已向在线RTU 编号：" & myMCU(i).MCU_NO & "  发送读取命令，请到主界面等待数据接收！" & vbCrLf)
                    Else
                        ' As in Button1, only the network send arms Timer1 and sets NO.
                        If myMCU(i).Net_state = "在线" Then
                            Dim buffer_out As Byte() = System.Text.Encoding.ASCII.GetBytes("MCU32 " & myMCU(i).MCU_NO & " Read" & vbCrLf) '编码转换
                            Form1.myServer.SendData(buffer_out, myMCU(i).Net_IP, myMCU(i).Net_Port)
                            Form1.checkGPRS_str = True
                            TextBox1.AppendText("已向编号：" & myMCU(i).MCU_NO & "的MCU发送读取命令，等待数据接收！" & vbCrLf)
                            Count = 0
                            NO = ComboBox1.Text
                            Timer1.Enabled = True
                        End If
                        If Form1.SerialPort1.IsOpen Then
                            Form1.SerialPort1.WriteLine("MCU32 " & myMCU(i).MCU_NO & " Read" & vbCrLf) '通过串口发送字符串
                            TextBox1.AppendText("已通过串口对编号：" & myMCU(i).MCU_NO & "的MCU发送读取命令，请到主界面等待数据接收！" & vbCrLf)
                        End If
                    End If
                End If
            Next
        End If
        ComboBox1.Enabled = True
        CheckBox1.Enabled = True
    End Sub
End Class
