''' <summary>
''' Station commands: Form1's parameter, clock, period-data and test commands for 10-character RTU
''' units, and MCU32 text for 5-character MCU units. The answers come back into DataStr, which the
''' timer shows in the reply box.
''' </summary>
Public Class MCU_SET_CZ
    Public DataStr As String

    Private Sub MCU_SET_CZ_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ComboBox1.Items.Clear()
            For i = 1 To UBound(myMCU)
                ComboBox1.Items.Add(myMCU(i).MCU_NO)
            Next
            If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
            DataStr = ""
            Timer1.Enabled = True
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sends an RTU command. Only the commands whose answers RTU_check shows here, sent to an online
    ''' station, set the flag that routes the answer to this screen; RTU_Data stores the others' once.
    ''' </summary>
    Private Sub SendRTU(command As Action, Optional shown As Boolean = True)
        Try
            DataStr = ""
            TextBox2.Text = ""
            Form1.checkRTU_str = shown AndAlso myMCU.Any(Function(m) m.MCU_NO = ComboBox1.Text And m.Net_state = "在线")
            command()
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        SendRTU(Sub() Form1.Read_Para(ComboBox1.Text, TextBox1.Text.Trim))
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        SendRTU(Sub() Form1.Write_Para(ComboBox1.Text, TextBox1.Text.Trim))
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        SendRTU(Sub() Form1.Read_Datetime(ComboBox1.Text))
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        SendRTU(Sub() Form1.Write_Datetime(ComboBox1.Text, Now.ToString("yyMMddHHmmss")))
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' The parameter holds the period, the interval and the point, separated by spaces.
        Dim P() As String = TextBox1.Text.Trim.Split(" "c)
        SendRTU(Sub() Form1.Read_SD_Data(ComboBox1.Text, P(0), P(1), P(2)), False)
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Test_Data takes the station's place in myMCU, which the list follows from index 1.
        SendRTU(Sub() Form1.Test_Data(ComboBox1.SelectedIndex + 1), False)
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Try
            DataStr = ""
            TextBox2.Text = ""
            For i = 1 To UBound(myMCU)
                If myMCU(i).MCU_NO = ComboBox1.Text And myMCU(i).MCU_NO.Length = 5 Then
                    If myMCU(i).Net_state = "在线" Then
                        Form1.checkGPRS_str = True
                        Form1.myServer.SendData(System.Text.Encoding.ASCII.GetBytes("MCU32 " & myMCU(i).MCU_NO & " " & TextBox1.Text.Trim & vbCrLf), myMCU(i).Net_IP, myMCU(i).Net_Port)
                    End If
                    If Form1.SerialPort1.IsOpen Then
                        Form1.checkSerial_str = True
                        Form1.SerialPort1.WriteLine("MCU32 " & myMCU(i).MCU_NO & " " & TextBox1.Text.Trim & vbCrLf)
                    End If
                End If
            Next
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If DataStr <> "" And DataStr <> TextBox2.Text Then TextBox2.Text = DataStr
    End Sub

    Private Sub MCU_SET_CZ_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Timer1.Enabled = False
    End Sub
End Class
