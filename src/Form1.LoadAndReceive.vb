Imports System.IO.Ports
Imports System.Data.OleDb
Imports System.IO
Imports System.Threading
Imports System.Text
Imports System.Management
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Startup runs in a fixed order: registration check, task-schedule registry defaults, local
    ''' database, login, optional remote database, in-memory setup, TCP server, serial port, then
    ''' the task list and timer. A failed database connection shows the settings dialog and returns,
    ''' so nothing after that point is started in this run.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Logging is configured first so that every later step, including a failed registration,
        ' can be logged.
        log4net.Config.DOMConfigurator.Configure()
        log.Info("程序启动运行！")
        Key1 = My.Computer.Registry.CurrentUser
        ' OpenSubKey returns Nothing when a key is absent under the current user, and each of
        ' these three results drives one of the branches below.
        Key2 = Key1.OpenSubKey("MCU_SEN")
        Key3 = Key1.OpenSubKey("MCU_Task")
        Key4 = Key1.OpenSubKey("MCU_REG")
        ' Without the MCU_REG key the registration dialog is shown, and End then stops the whole
        ' application rather than letting the load continue.
        If Key4 Is Nothing Then
            MsgBox("软件没有注册！请及时注册软件！")
            log.Info("软件没有注册!请及时注册软件！")
            Reg.ShowDialog()
            End
        Else
            RegKey = Key4.GetValue("MCU_REG")
            ' The stored code must equal the DES encryption of this machine's CPU ID under a fixed
            ' key, so a code taken from another machine fails and the program ends after the
            ' dialog.
            If RegKey <> EncryptDes(Reg.GetCpuID, "<DESKEY>") Then
                MsgBox("注册失败！请将机器码告知厂商申请注册码，并将正确的注册码填入。")
                log.Info("注册失败！请将机器码告知厂商申请注册码，并将正确的注册码填入。")
                Reg.ShowDialog()
                End
            End If
        End If

        ' On first run the key is only created with defaults: start now, end one day later,
        ' interval "15", RUN "0". The Task_ fields are not read in this branch, so they keep the
        ' values they already hold until the next start.
        If Key3 Is Nothing Then
            Key3 = Key1.CreateSubKey("MCU_Task")
            Key3.SetValue("KSSJ", Now.ToString)          '任务上报起始时间
            Key3.SetValue("JSSJ", Now.AddDays(1).ToString)          '任务上报截至时间
            Key3.SetValue("SJJG", "15")             '任务上报时间间隔
            Key3.SetValue("RUN", "0")             '任务上报使能
        Else
            Task_run = Key3.GetValue("RUN")
            Task_Btime = Key3.GetValue("KSSJ")
            Task_Etime = Key3.GetValue("JSSJ")
            Task_MM = Key3.GetValue("SJJG")
        End If


        ' Without the MCU_SEN settings key there are no connection details, so only the settings
        ' dialog is shown and no server, port or timer below is started.
        If Key2 Is Nothing Then
            MsgBox("您使用的程序未进行设置，请先设置转换参数！")
            log.Info("您使用的程序未进行设置，请先设置转换参数！")
            MCU_SET_P.ShowDialog()
        Else
            ConnectionString = "Provider=SQLOLEDB;Data Source=" + Key2.GetValue("D_IP") + ";Initial Catalog=" + Key2.GetValue("D_DataBase") + ";User ID=" + Key2.GetValue("D_SA") + ";Password=" + Key2.GetValue("D_Password")
            CONN.ConnectionString = ConnectionString
            Try
                ' CONN is the shared connection that the packet and disconnect handlers below
                ' write through, so it must be open before the TCP server starts.
                CONN.Open()
                log.Info("数据库连接成功！")
            Catch ex As Exception
                MsgBox("连接数据库失败，请检查系统参数设置是否正确！" + ex.ToString)
                log.Error("连接数据库失败，请检查系统参数设置是否正确！" + ex.ToString)
                MCU_SET_P.ShowDialog()
                Exit Sub
            End Try
            ' The login dialog is modal, so the rest of startup waits until it closes.
            LoginForm1.ShowDialog()

            Try
                ' RCONN is opened only when RD_EN converts to True. A failure here also aborts the
                ' rest of startup after the settings dialog.
                If Key2.GetValue("RD_EN") = True Then
                    ConnectionString = "Provider=SQLOLEDB;Data Source=" + Key2.GetValue("RD_IP") + ";Initial Catalog=" + Key2.GetValue("RD_DataBase") + ";User ID=" + Key2.GetValue("RD_SA") + ";Password=" + Key2.GetValue("RD_Password")
                    RCONN.ConnectionString = ConnectionString
                    RCONN.Open()
                End If
            Catch ex As Exception
                MsgBox("远程连接数据库失败，请检查系统参数设置是否正确！" + ex.ToString)
                log.Error("远程连接数据库失败，请检查系统参数设置是否正确！" + ex.ToString)
                MCU_SET_P.ShowDialog()
                Exit Sub
            End Try

            Try
                ToolStripStatusLabel2.Text = "正在初始化MCU测站信息……"
                log.Info("正在初始化MCU测站信息……")
                ' These init calls share one Try. An exception in any of them skips the remaining
                ' ones and the TCP server start and only shows the error, while the serial-port
                ' and timer steps below still run.
                InitStation()
                log.Info("正在初始化树目录……")
                InitTree()
                log.Info("正在初始化表格……")
                InitGrid()
                log.Info("正在初始化报文……")
                InitBW()

                '端口打开
                ToolStripStatusLabel3.Text = "正在初始化GPRS通信端口……"
                log.Info("正在初始化GPRS通信端口……")
                GPRS_Port = Key2.GetValue("G_Port")
                ' The second argument is the upper bound of the first dimension of MCU_SEN, read
                ' at this point, after the init calls above.
                myServer = New TCPServer(GPRS_Port, UBound(MCU_SEN, 1), 4096, 1444)
                myServer.StartServer()
                ToolStripStatusLabel3.Text = " GPRS通信端口" & GPRS_Port & " 服务已打开"
                log.Info(" GPRS通信端口" & GPRS_Port & " 服务已打开")
            Catch ex As Exception
                MsgBox(ex.ToString)
                ToolStripStatusLabel3.Text = " GPRS通信端口" & GPRS_Port & " 服务打开失败，请重试！"
                log.Info(" GPRS通信端口" & GPRS_Port & " 服务打开失败，请重试！")
            End Try
            ToolStripStatusLabel2.Text = "正在初始化通信串口……"
            log.Info("正在初始化通信串口……")

            Try
                ' The serial port is opened only when S_Port_en converts to True. The stored
                ' stop-bits number is converted to the StopBits enum, where 1 is One, 2 is Two and
                ' 3 is OnePointFive.
                If Key2.GetValue("S_Port_en") = True Then

                    With SerialPort1
                        .PortName = Key2.GetValue("S_Port")       '串口号
                        .BaudRate = Key2.GetValue("S_Port_Rate")     '波特率
                        .DataBits = Key2.GetValue("S_Port_Databit")     '数据位
                        .Handshake = Handshake.None     '流出控制
                        .StopBits = Key2.GetValue("S_Port_Bits")
                        ' Encoding.Default is the system ANSI code page, so text read from or
                        ' written to the port uses that code page.
                        .Encoding = System.Text.Encoding.Default        '编码格式
                        .Open()
                        ToolStripStatusLabel2.Text = "通信串口" & Key2.GetValue("S_Port") & "已打开"
                        log.Info("通信串口" & Key2.GetValue("S_Port") & "已打开")
                    End With
                Else
                    ToolStripStatusLabel2.Text = "通信串口" & Key2.GetValue("S_Port") & "关闭"
                    log.Info("通信串口" & Key2.GetValue("S_Port") & "关闭")
                End If

            Catch ex As Exception
                MsgBox(ex.ToString)
                ToolStripStatusLabel2.Text = "通信串口" & Key2.GetValue("S_Port") & "打开失败"
                log.Error("通信串口" & Key2.GetValue("S_Port") & "打开失败")
            End Try

            Try
                myPlayer = New System.Media.SoundPlayer
                ' The sound path is built from the current working directory, not the executable's
                ' folder. Only the location is set here; nothing is loaded yet.
                myPlayer.SoundLocation = Directory.GetCurrentDirectory + "\1.wav"

                ' The task list is loaded before Timer1 is enabled, so the first tick already sees
                ' RW filled.
                InitRW()

                Timer1.Enabled = True
                ToolStripStatusLabel4.Text = String.Format("{0:yyyy-MM-dd HH:mm}", Now)

                Me.Size = Screen.PrimaryScreen.WorkingArea.Size
            Catch ex As Exception
                log.Error(ex.ToString)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' ReDim RW(n) gives indices 0 to n. Row i is stored at i+1 and RW(0) stays empty, so three
    ''' rows fill RW(1) to RW(3). Val turns non-numeric rw text into 0, and "12abc" into 12. If Fill
    ''' throws, the error is only logged and RW is left as it was.
    ''' </summary>
    Public Sub InitRW()
        Try
            DA = New OleDbDataAdapter("select mcu_no ,statime ,endtime ,zq ,rw from s_mcu_rw ", CONN)
            DS = New DataSet()
            DA.Fill(DS, "Table")

            ReDim RW(DS.Tables(0).Rows.Count)
            For i As Integer = 0 To DS.Tables(0).Rows.Count - 1
                ' DataTable column lookup ignores case, so "MCU_NO" finds the lower-case mcu_no
                ' column selected above.
                RW(i + 1).MCU_NO = DS.Tables(0).Rows(i).Item("MCU_NO").ToString
                RW(i + 1).Statime = DS.Tables(0).Rows(i).Item("Statime").ToString
                RW(i + 1).Endtime = DS.Tables(0).Rows(i).Item("Endtime").ToString
                RW(i + 1).ZQ = DS.Tables(0).Rows(i).Item("ZQ").ToString
                RW(i + 1).SL = Val(DS.Tables(0).Rows(i).Item("rw").ToString)
            Next
        Catch ex As Exception
            log.Error("初始化任务失败：" & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Handles one TCP packet. hexData holds the bytes as spaced hex text and asciiData holds the
    ''' same bytes as characters. The frame is then handled as a short frame, an "Sn" frame, or a
    ''' CRC-checked frame.
    ''' </summary>
    Public Sub DataArrived(ByVal value() As Byte, ByVal Len As Integer, ByVal IPAddress As String, ByVal Port As String) Handles myServer.DataArrived
        Try
            Dim I As Integer
            Dim hexData As String
            Dim asciiData As String
            Dim cmd As System.Data.OleDb.OleDbCommand
            Dim stationNo As String
            For I = 0 To Len - 1
                ' Each byte becomes two upper-case hex digits. For byte 10, Hex gives "A", "00A"
                ' has length 3, and Mid from 2 for 2 gives "0A". For byte 255, "00FF" gives "FF".
                hexData = hexData + Mid("00" & Hex(value(I)), ("00" & Hex(value(I))).Length - 1, 2) + " "
            Next
            hexData = hexData.Trim
            ' Each byte takes three characters ("XX "), so stepping by 3 rebuilds one character
            ' per byte from its &H value.
            For I = 1 To hexData.Length Step 3
                asciiData = asciiData & Chr("&H" & Trim(Mid(hexData, I, 3)))
            Next
            If checkSerial_str = True Then MCU_SET_CZ.DataStr = asciiData
            ' Every packet is acknowledged with a single "$" before any parsing, including packets
            ' that are later ignored.
            myServer.SendData(System.Text.Encoding.Default.GetBytes("$"), IPAddress, Port)  '向终端发送信息
            ' Packets shorter than 30 characters identify stations. Each station whose Pnum
            ' (longer than one character) appears anywhere in the text is marked online with the
            ' sender's address, and its mcu_sta row is replaced by a delete then an insert. One
            ' packet can match several stations.
            If asciiData.Length < 30 Then
                For I = 1 To UBound(myMCU, 1)
                    If myMCU(I).Pnum.Length > 1 Then
                        If InStr(asciiData, myMCU(I).Pnum) > 0 Then
                            myMCU(I).M_Time = Now
                            myMCU(I).Net_state = "在线"
                            myMCU(I).Net_IP = IPAddress
                            myMCU(I).Net_Port = Port
                            cmd = New OleDbCommand
                            cmd.CommandText = "delete from mcu_sta where mcu_no=?"
                            cmd.Parameters.AddWithValue("?", myMCU(I).MCU_NO & "")
                            cmd.Connection = CONN
                            cmd.ExecuteNonQuery()
                            cmd.Dispose()

                            cmd = New OleDbCommand
                            cmd.CommandText = "insert into mcu_sta ([MCU_NO],[Time],[V],[T],[Line]) values(?,?,?,?,?)"
                            cmd.Parameters.AddWithValue("?", myMCU(I).MCU_NO & "")
                            cmd.Parameters.AddWithValue("?", myMCU(I).M_Time)
                            cmd.Parameters.AddWithValue("?", myMCU(I).M_V)
                            cmd.Parameters.AddWithValue("?", myMCU(I).M_T)
                            cmd.Parameters.AddWithValue("?", myMCU(I).Net_state)
                            cmd.Connection = CONN
                            cmd.ExecuteNonQuery()
                            cmd.Dispose()
                        End If
                    End If
                Next
            End If
            ' Invoke is synchronous, so FreshList shows the hex text before DataStr is overwritten
            ' with asciiData for the manual-command handlers.
            DataStr = hexData
            '===============以上为模拟串口数据，以下为MCU数据======================
            '更新SocketList控件
            If DataStr.Length > 10 Then Me.Invoke(New EventHandler(AddressOf FreshList))
            '手动下指令
            If checkGPRS_str = True Then
                DataStr = asciiData
                Me.Invoke(New EventHandler(AddressOf GPRS_str))
            End If
            If checkRTU_str = True Then
                DataStr = asciiData
                Me.Invoke(New EventHandler(AddressOf RTU_str))
            End If

            If Is_star_RW = True Then
                ' While the task flag is set, each packet overwrites this field, so only the last
                ' one is kept.
                Is_star_RW_OK = asciiData
            End If

            If InStr(asciiData, "Sn") > 0 Then
                For I = 1 To UBound(myMCU, 1)
                    ' The station number is the five characters after "Sn=". For example,
                    ' "...Sn=00123,..." gives "00123".
                    If myMCU(I).MCU_NO = Mid(asciiData, InStr(asciiData, "Sn=") + 3, 5) Then
                        myMCU(I).M_Time = Now
                        If InStr(asciiData, "AccRain") > 0 Then
                        Else
                            ' Temperature is Val of the five characters starting two after the
                            ' first "T", and Val stops at the first non-numeric character:
                            ' "T=25.3," gives 25.3. Frames containing "AccRain" keep the previous
                            ' temperature and voltage.
                            If InStr(asciiData, "T") > 0 Then

                                myMCU(I).M_T = Val(Mid(asciiData, InStr(asciiData, "T") + 2, 5))
                            End If
                            If InStr(asciiData, "Supply") > 0 Then
                                ' Voltage is four characters starting seven after "Supply", which
                                ' skips "Supply=", so "Supply=12.1" gives 12.1.
                                myMCU(I).M_V = Val(Mid(asciiData, InStr(asciiData, "Supply") + 7, 4))
                            End If
                        End If
                        myMCU(I).Net_state = "在线"
                        myMCU(I).Net_IP = IPAddress
                        myMCU(I).Net_Port = Port
                        cmd = New OleDbCommand
                        cmd.Connection = CONN
                        ' Every matching station gets a history row, with Net_state stored in Line
                        ' and the temperature in D_AI.
                        cmd.CommandText = "insert into S_DATA_STA ([MCU_NO],[D_Time],[Name],[Line],[D_V],[D_AI],[D_FL],[D_SIG]) " _
                        & "values(?,?,?,?,?,?,?,?)"
                        cmd.Parameters.AddWithValue("?", myMCU(I).MCU_NO & "")
                        cmd.Parameters.AddWithValue("?", myMCU(I).M_Time)
                        cmd.Parameters.AddWithValue("?", myMCU(I).Name & "")
                        cmd.Parameters.AddWithValue("?", myMCU(I).Net_state)
                        cmd.Parameters.AddWithValue("?", myMCU(I).M_V)
                        cmd.Parameters.AddWithValue("?", myMCU(I).M_T)
                        cmd.Parameters.AddWithValue("?", myMCU(I).M_FL)
                        cmd.Parameters.AddWithValue("?", myMCU(I).M_SIG)
                        cmd.ExecuteNonQuery()
                        cmd.Dispose()

                    End If
                Next
                ' MDF8 receives every Sn frame, whether or not a station matched.
                MDF8(asciiData, hexData)
            Else
                ' Other frames are used only when their last four characters equal the string
                ' CRC16 returns for value from index 0 to UBound(value)-3.
                If asciiData.Substring(asciiData.Length - 4, 4) = CRC16(value, 0, UBound(value, 1) - 3) Then

                    If InStr(asciiData, "ST") > 0 Or InStr(asciiData, "0451") > 0 Then

                        If InStr(asciiData, "0451") > 0 Then
                            ' InStr is one-based and Substring zero-based, so a start of InStr-11
                            ' takes exactly the ten characters just before "0451".
                            stationNo = asciiData.Substring(InStr(asciiData, "0451") - 11, 10)
                        End If
                        If InStr(asciiData, "ST") > 0 Then
                            ' A start of InStr+2 skips "ST" and one more character, then takes
                            ' ten. When both markers are present this assignment wins, because it
                            ' runs second.
                            stationNo = asciiData.Substring(InStr(asciiData, "ST") + 2, 10)
                        End If

                        For I = 1 To UBound(myMCU, 1)
                            ' Only the in-memory online state changes here; unlike the short and
                            ' Sn frames, no database row is written. RTU_Data then gets the frame
                            ' even when no station matched.
                            If myMCU(I).MCU_NO = stationNo.Trim Then
                                myMCU(I).Net_state = "在线"
                                myMCU(I).Net_IP = IPAddress
                                myMCU(I).Net_Port = Port
                            End If
                        Next

                        RTU_Data(asciiData, hexData)


                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception ends handling of this one packet and is only logged, so the server
            ' keeps delivering later packets.
            log.Error("socket数据处理异常：" & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Runs on the UI thread through Invoke. Clearing the flag means only the first packet after a
    ''' manual command is passed to the setup and Data_SS forms.
    ''' </summary>
    Public Sub GPRS_str()
        Try
            MCU_SET_CZ.DataStr = DataStr
            Data_SS.RepStr = DataStr
            checkGPRS_str = False
            DataStr = ""
        Catch ex As Exception
            log.Error("MCU短报文（测站信息）异常：" & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Runs on the UI thread like GPRS_str; clearing the flag limits RTU_check to one packet per
    ''' manual command.
    ''' </summary>
    Public Sub RTU_str()
        Try
            RTU_check(DataStr)
            checkRTU_str = False
            DataStr = ""
        Catch ex As Exception
            log.Error("RTU短报文（测站信息）异常：" & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' The newest packet goes on top. When an insert makes 51 items, the oldest at index 50 is
    ''' removed, so at most 50 are shown, with time and text in the sub-items and an empty first
    ''' column.
    ''' </summary>
    Public Sub FreshList()
        Try
            Dim LVI As New ListViewItem()

            LVI.SubItems.Add(Now.ToString)
            LVI.SubItems.Add(DataStr)

            ListView1.Items.Insert(0, LVI)
            If ListView1.Items.Count >= 51 Then
                ListView1.Items.RemoveAt(50)
            End If
            ListView1.Refresh()
        Catch ex As Exception
            log.Error("刷新List异常：" & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The station that last reported from this IP and port goes offline.
    ''' </summary>
    Public Sub ClientClose(ByVal IP As String, ByVal Port As String) Handles myServer.ClientClose
        ' Every station whose stored IP and port both match is marked offline and cleared. One
        ' command is reused with Parameters.Clear between its three statements: it replaces the
        ' mcu_sta row and adds a history row.
        Try
            Dim I As Integer
            Dim cmd As OleDbCommand
            For I = 1 To UBound(myMCU, 1)
                If myMCU(I).Net_IP = IP And myMCU(I).Net_Port = Port Then
                    myMCU(I).M_Time = Now
                    myMCU(I).Net_state = "不在线"
                    myMCU(I).Net_IP = ""
                    myMCU(I).Net_Port = ""
                    cmd = New OleDbCommand
                    cmd.CommandText = "delete from mcu_sta where mcu_no=?"
                    cmd.Parameters.AddWithValue("?", myMCU(I).MCU_NO & "")
                    cmd.Connection = CONN
                    cmd.ExecuteNonQuery()

                    cmd.Parameters.Clear()
                    cmd.CommandText = "insert into mcu_sta ([MCU_NO],[Time],[V],[T],[Line]) values(?,?,?,?,?)"
                    cmd.Parameters.AddWithValue("?", myMCU(I).MCU_NO & "")
                    cmd.Parameters.AddWithValue("?", myMCU(I).M_Time)
                    cmd.Parameters.AddWithValue("?", myMCU(I).M_V)
                    cmd.Parameters.AddWithValue("?", myMCU(I).M_T)
                    cmd.Parameters.AddWithValue("?", myMCU(I).Net_state)
                    cmd.ExecuteNonQuery()

                    cmd.Parameters.Clear()
                    cmd.CommandText = "insert into S_DATA_STA ([MCU_NO],[D_Time],[Name],[Line],[D_V],[D_AI],[D_FL],[D_SIG]) " _
                    & "values(?,?,?,?,?,?,?,?)"
                    cmd.Parameters.AddWithValue("?", myMCU(I).MCU_NO & "")
                    cmd.Parameters.AddWithValue("?", myMCU(I).M_Time)
                    cmd.Parameters.AddWithValue("?", myMCU(I).Name & "")
                    cmd.Parameters.AddWithValue("?", myMCU(I).Net_state)
                    cmd.Parameters.AddWithValue("?", myMCU(I).M_V)
                    cmd.Parameters.AddWithValue("?", myMCU(I).M_T)
                    cmd.Parameters.AddWithValue("?", myMCU(I).M_FL)
                    cmd.Parameters.AddWithValue("?", myMCU(I).M_SIG)
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()
                End If
            Next
        Catch ex As Exception
            log.Error("终端下线处理异常：" & ex.ToString)
        End Try

    End Sub

    Private Sub SerialPort1_DataReceived(sender As Object, e As SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        ' Events can overlap on pool threads; one at a time fills ReceivedBytes and hands it on.
        SyncLock SerialPort1
            Try
                ' The two-second wait lets the rest of a message reach the buffer. BytesToRead is
                ' sampled once, so bytes that arrive later are left for the next event.
                Thread.Sleep(2000) '等待接收数据
                ' When BytesToRead is 0, ReDim ReceivedBytes(-1) gives an empty array and Read
                ' copies nothing.
                ReDim ReceivedBytes(SerialPort1.BytesToRead - 1) '获取缓存中字节数，然后定义byte类型数组ReceivedBytes的大小
                SerialPort1.Read(ReceivedBytes, 0, ReceivedBytes.Length) '将串口缓冲区数据读入ReceivedBytes
                ' ReceivedBytes is a shared field. It is overwritten by the next serial event, so
                ' EventReceiveData must read it during this synchronous Invoke.
                Me.Invoke(New EventHandler(AddressOf EventReceiveData)) '通过事件调用EventReceiveData 子程序
            Catch ex As Exception
                log.Error("串口数据接收异常：" & ex.ToString)
            End Try
        End SyncLock

    End Sub
End Class
