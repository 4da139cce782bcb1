Imports System.Data.OleDb
Imports System.Management
Imports Microsoft.Win32
Imports System.IO.Ports
Imports System.Data.SqlClient
Imports System.Text
Imports System.Net.Sockets

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles a tree selection by showing the newest readings for one measuring point, either as a
    ''' grid or as a line chart depending on which tab is active. Any failure, such as a node text
    ''' with fewer than three parts, is caught and only logged.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim sqlstrpk As String
        Dim t() As String
        Try
            ' The root node resets the grid through InitGrid and stops, since its text does not
            ' name a point.
            If e.Node.Text = "MCU/RTU" Then
                InitGrid()
                Exit Sub
            End If
            ' A point node's text is split on "-" into MCU number, module and point, so "3-1-2"
            ' gives t(0)="3", t(1)="1", t(2)="2".
            t = e.Node.Text.Split("-")
            ' MCU_SEN is read from index 1, so node index 0 maps to MCU_SEN(1); the tooltip comes
            ' from its BZ field.
            e.Node.ToolTipText = MCU_SEN(e.Node.Index + 1).BZ
            If TabControl1.SelectedTab.Name = TabPage1.Name Then
                ' Column aliases give the grid Chinese headers; "top 50 ... order by D_Time desc"
                ' keeps only the 50 newest rows.
                sqlstrpk = "select top 50 [MCU_NO] as MCU编号,[MCU_MK] as 模块号,[MCU_DH] as 点号,[D_Time] as 报送时间,[D_WD] as 温度,[D_Value] as 模数值 ,[D_YX] as 状态 ,[D_D] as 物理量 ,[D_DW] as 单位 from s_data where [MCU_NO]=? and [MCU_MK]=? and [MCU_DH]=?  order by D_Time desc  "
                DA = New OleDbDataAdapter(sqlstrpk, CONN)
                ' OleDb binds "?" placeholders by position, not by name, so these three parameters
                ' must stay in the same order as MCU_NO, MCU_MK, MCU_DH in the query.
                DA.SelectCommand.Parameters.AddWithValue("@MCU_NO", t(0))
                DA.SelectCommand.Parameters.AddWithValue("@MCU_MK", t(1))
                DA.SelectCommand.Parameters.AddWithValue("@MCU_DH", t(2))
                DS = New DataSet()
                DA.Fill(DS, "Table")
                DataGridView1.DataSource = DS.Tables(0)

                DataGridView1.Refresh()
                DA.Dispose()
                DS.Dispose()
            End If
            If TabControl1.SelectedTab.Name = TabPage2.Name Then
                ' The chart tab needs only D_Time and D_D, but reads the full rows for the same
                ' point with the same positional parameters.
                sqlstrpk = "select top 50 * from s_data where [MCU_NO]=? and [MCU_MK]=? and [MCU_DH]=?  order by D_Time desc  "
                DA = New OleDbDataAdapter(sqlstrpk, CONN)
                DA.SelectCommand.Parameters.AddWithValue("@MCU_NO", t(0))
                DA.SelectCommand.Parameters.AddWithValue("@MCU_MK", t(1))
                DA.SelectCommand.Parameters.AddWithValue("@MCU_DH", t(2))
                DS = New DataSet()
                DA.Fill(DS, "Table")
                ' The chart area and series are rebuilt on every selection so that no points from
                ' a previously chosen node remain.
                Chart1.ChartAreas.Clear()
                Dim Ar As New DataVisualization.Charting.ChartArea("D")
                Chart1.ChartAreas.Add(Ar)
                Chart1.ChartAreas(0).AxisX.Title = "时间"
                Chart1.ChartAreas(0).AxisY.Title = "物理量"
                ' Cursor and selection flags let the user mark and zoom a range on both axes.
                Chart1.ChartAreas(0).CursorX.IsUserEnabled = True
                Chart1.ChartAreas(0).CursorY.IsUserEnabled = True
                Chart1.ChartAreas(0).CursorX.IsUserSelectionEnabled = True
                Chart1.ChartAreas(0).CursorY.IsUserSelectionEnabled = True
                Chart1.Series.Clear()
                Dim Et As New DataVisualization.Charting.Series("D")
                Et.ChartType = DataVisualization.Charting.SeriesChartType.Line
                Et.LegendText = "物理量"
                Et.MarkerSize = 5
                Et.MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                Chart1.Series.Add(Et)
                ' Rows arrive newest first, so points are added in descending time order, with
                ' D_Time on X and the physical value D_D on Y.
                For i = 0 To DS.Tables(0).Rows.Count - 1
                    Chart1.Series("D").Points.AddXY(DS.Tables(0).Rows(i).Item("D_Time"), DS.Tables(0).Rows(i).Item("D_D"))
                Next
                Chart1.Titles.Clear()
                ' The node text, such as "3-1-2", becomes the chart title.
                Chart1.Titles.Add(e.Node.Text)
            End If
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Opens the MCU_SET_P dialog only after a password check.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Try
            Dim Pass As String
            Pass = InputBox("请输入访问密码：")
            ' The expected password is the current month and day in MMdd form, so on 7 March the
            ' accepted input is "0307".
            If Pass = String.Format("{0:MMdd}", Now) Then
                MCU_SET_P.ShowDialog()
            Else
                MsgBox("您输入的密码不正确！")
            End If
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Try
            Dim Pass As String
            Pass = InputBox("请输入访问密码：")
            ' Uses the same month-day password rule as ToolStripButton3 before opening MCU_SET_CZ.
            If Pass = String.Format("{0:MMdd}", Now) Then
                MCU_SET_CZ.ShowDialog()
            Else
                MsgBox("您输入的密码不正确！")
            End If
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Try
            Data_SS.ShowDialog()
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub

    Private Sub Chart1_MouseClick(sender As Object, e As MouseEventArgs) Handles Chart1.MouseClick
        Try
            ' Only a right click opens the chart's context menu, placed at the click point inside
            ' Chart1.
            If e.Button = MouseButtons.Right Then
                ContextMenuStrip1.Show(Chart1, e.Location)
            End If
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub

    Private Sub 图片另存为ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 图片另存为ToolStripMenuItem.Click
        Try

            ' ".jpg" is always appended to the chosen file name, so entering "trend" writes
            ' "trend.jpg" in JPEG format.
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then Chart1.SaveImage(SaveFileDialog1.FileName + ".jpg", System.Drawing.Imaging.ImageFormat.Jpeg)
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Try
            GPRS_S.ShowDialog()
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Try
            Data_DS.ShowDialog()
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Runs one collection round for every device in myMCU, from index 1 upward. Each device first
    ''' gets a "Begin" command, then after WaitT(30) a second pass sends "Read".
    ''' </summary>
    Public Sub CJ()
        Try
            Dim i As Integer
            For i = 1 To UBound(myMCU)
                ' The network send happens only when the device is marked online and has an IP.
                ' The serial write depends only on whether the port is open, so both paths can
                ' carry the same command.
                If (myMCU(i).Net_state = "在线") And Not IsNothing(myMCU(i).Net_IP) Then
                    myServer.SendData(Encoding.ASCII.GetBytes("MCU32 " & myMCU(i).MCU_NO & " Begin" & vbCrLf), myMCU(i).Net_IP, myMCU(i).Net_Port)
                End If
                If SerialPort1.IsOpen Then
                    SerialPort1.WriteLine("MCU32 " & myMCU(i).MCU_NO & " Begin" & vbCrLf)
                End If
                ' WaitT(1) is called between devices in each pass.
                WaitT(1)
            Next
            ' WaitT(30) separates the Begin pass from the Read pass.
            WaitT(30)
            For i = 1 To UBound(myMCU)
                If (myMCU(i).Net_state = "在线") And Not IsNothing(myMCU(i).Net_IP) Then
                    myServer.SendData(Encoding.ASCII.GetBytes("MCU32 " & myMCU(i).MCU_NO & " Read" & vbCrLf), myMCU(i).Net_IP, myMCU(i).Net_Port)
                End If
                If SerialPort1.IsOpen Then
                    SerialPort1.WriteLine("MCU32 " & myMCU(i).MCU_NO & " Read" & vbCrLf)
                End If
                WaitT(1)
            Next
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Updates the clock label on each tick, and runs its hourly and scheduled work once per
    ''' minute.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ToolStripStatusLabel4.Text = String.Format("{0:yyyy-MM-dd HH:mm}", Now)
            Dim n As Integer = Minute(Now())
            ' LastMinute remembers the minute last handled, so several ticks within the same
            ' minute run the rest of this handler only once.
            If LastMinute = n Then Exit Sub
            ' At minute 0 of each hour, the registration key and the serial port are checked.
            If n = 0 Then
                ' RegKey must equal the CPU ID from Reg encrypted through EncryptDes. On a
                ' mismatch the Reg form is shown and the handler returns before LastMinute is
                ' updated.
                If RegKey <> EncryptDes(Reg.GetCpuID(), "CHANGEME") Then
                    MsgBox("注册失败！请将机器码告知厂商申请注册码，并将正确的注册码填入。")
                    Reg.Show()
                    Exit Sub
                End If
                ' The serial port is reopened here if the S_Port_en registry value is True and the
                ' port has closed.
                If Key2.GetValue("S_Port_en") = True And SerialPort1.IsOpen = False Then
                    SerialPort1.Open()
                End If
            End If
            LastMinute = n
            ' The scheduled report: a collection every Task_MM minutes from Task_Btime to Task_Etime.
            If Task_run And Now >= Task_Btime And Now <= Task_Etime And Task_MM > 0 Then
                ' DateDiff counts whole minutes from Task_Btime. With a start of 08:00 and Task_MM
                ' = 15, the result at 08:45 is 45, 45 Mod 15 = 0, and CJ runs; at 08:50 it does
                ' not.
                If DateDiff(DateInterval.Minute, Task_Btime, Now) Mod Task_MM = 0 Then CJ()
            End If

        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub


    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        Try
            Data_LX.ShowDialog()
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        Try
            Data_Rain.ShowDialog()
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        Try
            ' The menu is shown just below PictureBox4, anchored at its bottom-left corner.
            ContextMenuStrip2.Show(PictureBox4, New System.Drawing.Point(0, PictureBox4.Height))
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub

    Private Sub 数据字典ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 数据字典ToolStripMenuItem.Click

    End Sub

    Private Sub 关于ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 关于ToolStripMenuItem.Click
        Try
            AboutBox1.ShowDialog()
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub

    Private Sub 重启服务ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 重启服务ToolStripMenuItem.Click
        Try
            ' The old server's clients close after myServer is the new one: their ClientClose comes here.
            Dim OldServer As TCPServer = myServer
            myServer = New TCPServer(GPRS_Port, UBound(MCU_SEN, 1), 4096, 1444)
            AddHandler OldServer.ClientClose, AddressOf ClientClose
            OldServer.CloseAllClient()
            OldServer.Close()
            myServer.StartServer()
            ToolStripStatusLabel3.Text = " GPRS通信端口" & GPRS_Port & " 服务已打开"
            log.Info(" GPRS通信端口" & GPRS_Port & " 服务已打开")
        Catch ex As Exception
            ToolStripStatusLabel3.Text = " GPRS通信端口" & GPRS_Port & " 服务打开失败，请重试！"
            log.Error(" GPRS通信端口" & GPRS_Port & " 服务打开失败，请重试！" & ex.ToString())
        End Try
    End Sub

    Private Sub MCUToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MCUToolStripMenuItem.Click
        Try
            S_SJZD.ShowDialog()
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Logs exceptions that the TCP server reports through its Exception event.
    ''' </summary>
    Private Sub myServer_Exception(ByVal ex As Exception) Handles myServer.Exception
        log.[Error](ex.ToString())
    End Sub

    Private Sub 用户管理ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 用户管理ToolStripMenuItem.Click
        Try
            User.ShowDialog()
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub

    Private Sub 密码修改ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 密码修改ToolStripMenuItem.Click
        Try
            MMXG.ShowDialog()
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        Try
            Data_DS_CYJG.ShowDialog()
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Tells one device to use the sampling and report periods stored in s_mcu, then clears its
    ''' pending task. If no s_mcu row matches, Rows(0) throws and the error is only logged.
    ''' </summary>
    Public Sub KillRW(ByVal mcu_no As String)
        Dim cmd As OleDbCommand = New OleDbCommand()
        Dim CMH As OleDbDataAdapter = New OleDbDataAdapter
        Dim DT As DataSet = New DataSet
        ' Is_star_RW records whether at least one command was actually sent by serial or by
        ' network.
        Is_star_RW = False
        Try
            CMH = New OleDbDataAdapter("select *  from  s_mcu  where  mcu_no=? ", CONN)
            CMH.SelectCommand.Parameters.AddWithValue("@mcu_no", If(mcu_no, ""))
            DT = New DataSet
            CMH.Fill(DT, "Table")
            ' C_CYZQ is stored with colons, and the parts are sent without them, so "00:10:00"
            ' becomes "WrSmpInt 001000".
            Dim CYJG() As String = DT.Tables(0).Rows(0).Item("C_CYZQ").ToString().Split(":")
            If SerialPort1.IsOpen Then
                SerialPort1.WriteLine("MCU32 " & mcu_no & " WrSmpInt " & CYJG(0) & CYJG(1) & CYJG(2) & vbCrLf)
                Is_star_RW = True
            End If
            For i = 1 To UBound(myMCU)
                If myMCU(i).MCU_NO = mcu_no Then
                    If (myMCU(i).Net_state = "在线") And Not IsNothing(myMCU(i).Net_IP) Then
                        myServer.SendData(Encoding.ASCII.GetBytes("MCU32 " & mcu_no & " WrSmpInt " & CYJG(0) & CYJG(1) & CYJG(2) & vbCrLf), myMCU(i).Net_IP, myMCU(i).Net_Port)
                        Is_star_RW = True
                    End If
                End If
            Next
            ' C_ZBZQ is joined the same way from two parts, so "01:00" becomes "WrRpt 0100".
            Dim ZBZQ() As String = DT.Tables(0).Rows(0).Item("C_ZBZQ").ToString().Split(":")
            If SerialPort1.IsOpen Then
                SerialPort1.WriteLine("MCU32 " & mcu_no & " WrRpt " & ZBZQ(0) & ZBZQ(1) & vbCrLf)
                Is_star_RW = True
            End If
            For i = 1 To UBound(myMCU)
                If myMCU(i).MCU_NO = mcu_no Then
                    If (myMCU(i).Net_state = "在线") And Not IsNothing(myMCU(i).Net_IP) Then
                        myServer.SendData(Encoding.ASCII.GetBytes("MCU32 " & mcu_no & " WrRpt " & ZBZQ(0) & ZBZQ(1) & vbCrLf), myMCU(i).Net_IP, myMCU(i).Net_Port)
                        Is_star_RW = True
                    End If
                End If
            Next
            ' The task rows in s_mcu_rw are deleted, and the matching RW entries set to SL = 0,
            ' only when a command went out. This keeps the task pending if the device could not be
            ' reached.
            If Is_star_RW <> False Then
                cmd = New OleDbCommand()
                cmd.CommandText = "delete from  s_mcu_rw  where mcu_no=?"
                cmd.Parameters.AddWithValue("@mcu_no", If(mcu_no, ""))
                cmd.Connection = CONN
                cmd.ExecuteNonQuery()
                For i = 1 To UBound(RW) - 1
                    If RW(i).MCU_NO = mcu_no Then
                        RW(i).SL = 0
                    End If
                Next
            End If
            ' The shared flag is reset so it does not carry over into the next KillRW or StartRW
            ' call.
            Is_star_RW = False
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Sends the sampling period B and the report period C to one device. B must hold three strings
    ''' and C two; they are joined without separators, like the stored periods in KillRW.
    ''' </summary>
    Public Sub StartRW(ByVal mcu_no As String, ByVal B() As String, ByVal C() As String)
        Dim cmd As OleDbCommand = New OleDbCommand()
        Is_star_RW = False
        Try
            If SerialPort1.IsOpen Then
                SerialPort1.WriteLine("MCU32 " & mcu_no & " WrSmpInt " & B(0) & B(1) & B(2) & vbCrLf)
                Is_star_RW = True
            End If
            For i = 1 To UBound(myMCU)
                If myMCU(i).MCU_NO = mcu_no Then

                    If (myMCU(i).Net_state = "在线") And Not IsNothing(myMCU(i).Net_IP) Then

                        myServer.SendData(Encoding.ASCII.GetBytes("MCU32 " & mcu_no & " WrSmpInt " & B(0) & B(1) & B(2) & vbCrLf), myMCU(i).Net_IP, myMCU(i).Net_Port)

                        Is_star_RW = True
                    End If
                End If
            Next

            If SerialPort1.IsOpen Then
                SerialPort1.WriteLine("MCU32 " & mcu_no & " WrRpt " & C(0) & C(1) & vbCrLf)
                Is_star_RW = True
            End If
            For i = 1 To UBound(myMCU)
                If myMCU(i).MCU_NO = mcu_no Then
                    If (myMCU(i).Net_state = "在线") And Not IsNothing(myMCU(i).Net_IP) Then
                        myServer.SendData(Encoding.ASCII.GetBytes("MCU32 " & mcu_no & " WrRpt " & C(0) & C(1) & vbCrLf), myMCU(i).Net_IP, myMCU(i).Net_Port)
                        Is_star_RW = True
                    End If
                End If
            Next

            ' When a command was sent, the task row is marked rw=1 and the in-memory RW entries
            ' set to SL = 1. This differs from KillRW, which deletes the row and sets SL = 0.
            If Is_star_RW <> False Then
                cmd = New OleDbCommand()
                cmd.CommandText = "update  s_mcu_rw set rw=1 where mcu_no=?"
                cmd.Parameters.AddWithValue("@mcu_no", If(mcu_no, ""))
                cmd.Connection = CONN
                cmd.ExecuteNonQuery()
                For i = 1 To UBound(RW) - 1
                    If RW(i).MCU_NO = mcu_no Then
                        RW(i).SL = 1
                    End If
                Next
            End If
            Is_star_RW = False
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub


    Private Sub 串口设备查询ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 串口设备查询ToolStripMenuItem.Click
        If SerialPort1.IsOpen Then
            ' Broadcasts "MCU32 Info?" over the serial port, UBound(myMCU) - 1 times, with
            ' WaitT(1) between writes, and then opens GPRS_S.
            For i = 1 To UBound(myMCU) - 1
                SerialPort1.WriteLine("MCU32 Info?" & vbCrLf)
                WaitT(1)
            Next
            GPRS_S.ShowDialog()
        Else
            MsgBox("通信端口已关闭，不能使用！")
            log.Info("通信端口已关闭，不能使用！")
        End If
    End Sub

    Private Sub ToolStripButton10_Click(sender As Object, e As EventArgs) Handles ToolStripButton10.Click
        Try
            Data_Serch.ShowDialog()
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub

    Public Sub PlayWMV()

        Try
            ' The alarm sound repeats until CloseWMV calls Stop.
            myPlayer.PlayLooping()
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub
    Public Sub CloseWMV()
        Try
            myPlayer.Stop()

        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub

    Private Sub 关闭报警声ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 关闭报警声ToolStripMenuItem.Click

        Try
            CloseWMV()

        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try

    End Sub

    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick
        Try

            ' Shows the full text of the third column of the first selected row in MsgF.
            ' Double-clicking with nothing selected throws, and the error is only logged.
            MsgF.Mytxt = ListView1.SelectedItems(0).SubItems(2).Text
            MsgF.ShowDialog()
        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try

    End Sub

    Private Sub TabControl1_SelectedIndexChanged1(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged

        Try
            ' Entering the chart tab resizes it to fill the panel and draws a placeholder chart.
            ' The chart keeps ten (0,0) points and a prompt title until a tree node is selected.
            If TabControl1.SelectedTab.Name = TabPage2.Name Then

                TabControl1.Width = SplitContainer2.Panel1.Width
                TabControl1.Height = SplitContainer2.Panel1.Height
                Chart1.Height = TabPage2.Height
                Chart1.Width = TabPage2.Width
                Chart1.ChartAreas.Clear()
                Dim Ar As New DataVisualization.Charting.ChartArea
                Chart1.ChartAreas.Add(Ar)
                Chart1.ChartAreas(0).AxisX.Title = "时间"
                Chart1.ChartAreas(0).AxisY.Title = "物理量"
                Chart1.ChartAreas(0).AxisX.IsMarginVisible = True
                Chart1.Series.Clear()

                Dim Et As New DataVisualization.Charting.Series("D")
                Et.ChartType = DataVisualization.Charting.SeriesChartType.Line
                Chart1.Series.Add(Et)
                For myi = 1 To 10
                    Chart1.Series("D").Points.AddXY(0.0, 0.0)
                Next
                Chart1.Titles.Clear()
                Chart1.Titles.Add("请选择左侧站点")
                ' Legends are removed from the placeholder chart.
                Chart1.Legends.Clear()
            End If

        Catch ex As Exception
            log.[Error](ex.ToString())
        End Try
    End Sub

    Private Sub 软件注册ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 软件注册ToolStripMenuItem.Click
        Reg.ShowDialog()
    End Sub

End Class
