' Code-behind for the main window: it loads sensor and device settings from the database into
' shared arrays, fills the tree, data grid and message list from them, and keeps the borderless
' window's layout in step with its size. InitStation must run before InitTree, because the tree is
' built from the MCU_SEN array that InitStation fills. Every query reuses the shared DA and DS
' fields or local adapters on the shared CONN connection. Each handler catches its own exceptions
' and logs them, so a failure leaves the form running.
Imports System
Imports System.IO.Ports
Imports System.Data.OleDb
Imports System.Threading
Imports System.Net.Sockets
Imports System.Windows.Forms.DataVisualization.Charting
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Busy-waits while calling Application.DoEvents, so the UI keeps handling messages and events
    ''' during the pause.
    ''' </summary>
    Public Sub WaitT(ByVal seconds As Integer)
        Try
            Dim begintime As DateTime = Now()
            While Now.Subtract(begintime).Seconds < seconds
                Application.DoEvents()
            End While
        Catch ex As Exception
            log.Error("等待时间：" & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds MCU_SEN and myMCU from four tables in a fixed order: sensors, devices, device
    ''' names, then storage table and position per sensor. Both arrays are 1-based and slot 0 is
    ''' left empty. Any exception stops the remaining steps, and the user sees a message box as well
    ''' as the log entry.
    ''' </summary>
    Public Sub InitStation()
        Try
            Dim sqlstr As String
            sqlstr = "SELECT b.[MCU_NO],b.[MCU_MK],      b.[MCU_DH],   b.[MCU_Index],   b.[CGQ_TYPE],      b.[CGQ_WZ],     b.[CGQ_MIN],      b.[CGQ_MAX]," & _
                     "b.[CGQ_K1],     b.[CGQ_K2],     b.[CGQ_K3],   b.[CGQ_K4], b.[CGQ_K5],    b.[CGQ_A],      b.[CGQ_B],     b.[CGQ_T0],      b.[CGQ_DW],      b.[BZ] " & _
                     "FROM  S_SEN b   "           '此时SQL语句查询当前测站的所有参数
            DA = New OleDbDataAdapter(sqlstr, CONN)
            DS = New DataSet()
            DA.Fill(DS, "Table")

            Dim LL As Integer = DS.Tables(0).Rows.Count
            ' One slot per row plus an unused slot 0, so sensor i reads row i - 1.
            ReDim MCU_SEN(0 To LL)
            Dim i As Integer
            For i = 1 To LL
                MCU_SEN(i) = New Senior
                With MCU_SEN(i)
                    .MCU_NO = Trim(CStr(DS.Tables(0).Rows(i - 1).Item("MCU_NO")))
                    .MCU_MK = Trim(CStr(DS.Tables(0).Rows(i - 1).Item("MCU_MK")))
                    .MCU_DH = Trim(CStr(DS.Tables(0).Rows(i - 1).Item("MCU_DH")))                   '传感器点号唯一
                    .MCU_Index = CStr(DS.Tables(0).Rows(i - 1).Item("MCU_Index"))                          '配套仪器序号
                    .CGQ_TYPE = CStr(DS.Tables(0).Rows(i - 1).Item("CGQ_TYPE"))                            '传感器型号

                    ' Empty location becomes "" and empty remark becomes " ". NULL coefficients K1
                    ' to K5, A, B and T0 become 0. MIN, MAX, unit, index and type have no NULL
                    ' check, so a NULL there throws into the outer Catch.
                    .CGQ_WZ = CStr(If(IsDBNull(DS.Tables(0).Rows(i - 1).Item("CGQ_WZ")), "", Trim(CStr(DS.Tables(0).Rows(i - 1).Item("CGQ_WZ")))))         '传感器位置
                    .CGQ_MIN = CDbl(DS.Tables(0).Rows(i - 1).Item("CGQ_MIN"))
                    .CGQ_MAX = CDbl(DS.Tables(0).Rows(i - 1).Item("CGQ_MAX"))
                    .CGQ_K1 = CDbl(IIf(IsDBNull(DS.Tables(0).Rows(i - 1).Item("CGQ_K1")), 0, DS.Tables(0).Rows(i - 1).Item("CGQ_K1")))
                    .CGQ_K2 = CDbl(IIf(IsDBNull(DS.Tables(0).Rows(i - 1).Item("CGQ_K2")), 0, DS.Tables(0).Rows(i - 1).Item("CGQ_K2")))
                    .CGQ_K3 = CDbl(IIf(IsDBNull(DS.Tables(0).Rows(i - 1).Item("CGQ_K3")), 0, DS.Tables(0).Rows(i - 1).Item("CGQ_K3")))
                    .CGQ_K4 = CDbl(IIf(IsDBNull(DS.Tables(0).Rows(i - 1).Item("CGQ_K4")), 0, DS.Tables(0).Rows(i - 1).Item("CGQ_K4")))
                    .CGQ_K5 = CDbl(IIf(IsDBNull(DS.Tables(0).Rows(i - 1).Item("CGQ_K5")), 0, DS.Tables(0).Rows(i - 1).Item("CGQ_K5")))

                    .CGQ_A = CDbl(IIf(IsDBNull(DS.Tables(0).Rows(i - 1).Item("CGQ_A")), 0, DS.Tables(0).Rows(i - 1).Item("CGQ_A")))            '直线方程a
                    .CGQ_B = CDbl(IIf(IsDBNull(DS.Tables(0).Rows(i - 1).Item("CGQ_B")), 0, DS.Tables(0).Rows(i - 1).Item("CGQ_B")))            '直线方程b
                    .CGQ_T0 = CDbl(IIf(IsDBNull(DS.Tables(0).Rows(i - 1).Item("CGQ_T0")), 0, DS.Tables(0).Rows(i - 1).Item("CGQ_T0")))
                    .CGQ_DW = CStr(DS.Tables(0).Rows(i - 1).Item("CGQ_DW"))                               '传感器单位

                    .BZ = CStr(If(IsDBNull(DS.Tables(0).Rows(i - 1).Item("BZ")), " ", Trim(CStr(DS.Tables(0).Rows(i - 1).Item("BZ")))))                                          '备注
                End With
            Next
            ' DA and DS are shared fields, so each query disposes them before creating new ones
            ' for the next query.
            DS.Dispose()
            DA.Dispose()

            sqlstr = "select * from S_MCU order by mcu_no "
            DA = New OleDbDataAdapter(sqlstr, CONN)
            DS = New DataSet()
            DA.Fill(DS, "Table")

            ' Sized from the device row count. With no rows, the upper bound is 0 and the
            ' name-matching loop below never runs.
            ReDim myMCU(0 To DS.Tables(0).Rows.Count)
            If DS.Tables(0).Rows.Count > 0 Then
                For i = 0 To DS.Tables(0).Rows.Count - 1
                    myMCU(i + 1) = New _mcu
                    myMCU(i + 1).MCU_NO = Trim(CStr(DS.Tables(0).Rows(i).Item("MCU_NO")))
                    ' Placeholder values that the S_MCU_name pass below overwrites. A device with
                    ' no name row keeps " " and the offline state "不在线".
                    myMCU(i + 1).Pnum = " "
                    myMCU(i + 1).Name = " "
                    myMCU(i + 1).Net_state = "不在线"
                Next
            End If
            DS.Dispose()
            DA.Dispose()


            sqlstr = "select * from S_MCU_name order by mcu_no "
            DA = New OleDbDataAdapter(sqlstr, CONN)
            DS = New DataSet()
            DA.Fill(DS, "Table")

            If DS.Tables(0).Rows.Count > 0 Then
                For i = 0 To DS.Tables(0).Rows.Count - 1
                    For j As Integer = 1 To UBound(myMCU)
                        ' The trimmed device number is compared with the raw value from the name
                        ' table. If several name rows match one device, the last one wins.
                        If myMCU(j).MCU_NO = DS.Tables(0).Rows(i).Item("MCU_NO") Then
                            myMCU(j).Name = CStr(DS.Tables(0).Rows(i).Item("name"))
                            myMCU(j).Pnum = CStr(IIf(IsDBNull(DS.Tables(0).Rows(i).Item("pnum")), " ", DS.Tables(0).Rows(i).Item("pnum")))
                        End If
                    Next
                Next
            End If
            DS.Dispose()
            DA.Dispose()




            sqlstr = " Select [MCU_NO] ,[D_table],[D_position]  From  [S_Ttable] order by [MCU_NO]"
            DA = New OleDbDataAdapter(sqlstr, CONN)
            DS = New DataSet()
            DA.Fill(DS, "Table")

            If DS.Tables(0).Rows.Count > 0 Then
                For i = 0 To DS.Tables(0).Rows.Count - 1
                    For j As Integer = 1 To UBound(MCU_SEN)
                        ' S_Ttable's MCU_NO column holds a composite key of device, module and
                        ' point joined by hyphens. For example, device A1, module 2, point 7
                        ' matches the key "A1-2-7".
                        If (MCU_SEN(j).MCU_NO & "-" & MCU_SEN(j).MCU_MK & "-" & MCU_SEN(j).MCU_DH) = DS.Tables(0).Rows(i).Item("MCU_NO") Then
                            MCU_SEN(j).MCU_Table = Trim(CStr(DS.Tables(0).Rows(i).Item("D_table")))
                            ' Val reads leading digits, so "12abc" gives 12 and a non-numeric
                            ' value gives 0.
                            MCU_SEN(j).MCU_Position = CInt(Val(DS.Tables(0).Rows(i).Item("D_position")))

                        End If
                    Next
                Next
            End If
            DS.Dispose()
            DA.Dispose()
        Catch ex As Exception
            MsgBox("测站信息初始化失败！ " & ex.ToString)
            log.Error("测站信息初始化失败！ " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the whole node set first and only then swaps it into TreeView1, so an exception part
    ''' way through leaves the old tree in place. Each child's key is the MCU_SEN index as text,
    ''' which maps a node back to its array slot.
    ''' </summary>
    Private Sub InitTree()
        Dim tvnode0 As TreeNode = New TreeNode("MCU/RTU")
        Try
            For i As Integer = 1 To UBound(MCU_SEN)
                tvnode0.Nodes.Add(CStr(i), MCU_SEN(i).MCU_NO & "-" & MCU_SEN(i).MCU_MK & "-" & MCU_SEN(i).MCU_DH & "-" & MCU_SEN(i).MCU_DH & "-" & MCU_SEN(i).CGQ_TYPE & "-" & MCU_SEN(i).CGQ_WZ)
            Next
            TreeView1.Nodes.Clear()
            TreeView1.Nodes.Add(tvnode0)
            TreeView1.ExpandAll()
        Catch ex As Exception
            log.Error("树信息初始化异常： " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the 100 newest rows of s_data, newest first. The Chinese column aliases become the
    ''' grid headers. An empty result leaves whatever the grid was bound to before.
    ''' </summary>
    Private Sub InitGrid()
        Try
            Dim sqlstr As String = "Select top 100 [MCU_NO] As 设备编号, [MCU_MK] As 模块号, [MCU_DH] As 点号, [D_Time] As 报送时间, " &
                "[D_WD] As 测量值1, [D_Value] As 测量值2 , [D_YX] As 状态 , [D_D] As 物理量 , [D_DW] As 单位 from s_data order by D_Time desc  "
            Dim da As OleDbDataAdapter = New OleDbDataAdapter(sqlstr, CONN)
            Dim ds As DataSet = New DataSet()
            da.Fill(ds, "Table")
            If ds.Tables(0).Rows.Count > 0 Then
                DataGridView1.DataSource = ds.Tables(0)
                DataGridView1.Refresh()
            End If
            da.Dispose()
            ds.Dispose()


        Catch ex As Exception
            log.Error("表格初始化异常： " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the 50 newest messages from s_BW, newest first. Each call clears the items but adds
    ''' the three columns again.
    ''' </summary>
    Public Sub InitBW()
        Dim lvi As New ListViewItem
        Try
            ListView1.Items.Clear()
            ListView1.GridLines = True
            ListView1.FullRowSelect = True
            ListView1.View = View.Details
            ListView1.Scrollable = False
            ListView1.MultiSelect = False
            ListView1.HeaderStyle = ColumnHeaderStyle.Clickable
            ' The zero-width ID column hides each item's own text, which is left empty. The two
            ' sub-items fill the time and message columns.
            ListView1.Columns.Add("ID", 0, HorizontalAlignment.Right)
            ListView1.Columns.Add("时间", 150, HorizontalAlignment.Center)
            ' The message column takes the width left after the 150-pixel time column and a
            ' 10-pixel margin. For example, a 800-pixel list gives 640.
            ListView1.Columns.Add("报文", ListView1.Width - 160, HorizontalAlignment.Center)

            Dim sqlstr As String = "Select top 50 T , BW  from s_BW order by T desc  "
            Dim da As OleDbDataAdapter = New OleDbDataAdapter(sqlstr, CONN)
            Dim ds As DataSet = New DataSet()
            da.Fill(ds, "Table")
            If ds.Tables(0).Rows.Count > 0 Then
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    lvi = New ListViewItem
                    lvi.SubItems.Add(ds.Tables(0).Rows(i).Item("T").ToString)
                    lvi.SubItems.Add(ds.Tables(0).Rows(i).Item("BW").ToString)
                    ListView1.Items.Add(lvi)
                Next
                ListView1.Refresh()
            End If
            da.Dispose()
            ds.Dispose()
        Catch ex As Exception
            log.Error("报文初始化异常： " & ex.ToString)
        End Try


    End Sub


    ''' <summary>
    ''' Toggles between maximized and normal. From the minimized state it also goes to normal.
    ''' </summary>
    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        Try
            If Me.WindowState = FormWindowState.Normal Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal
            End If
        Catch ex As Exception
            log.Error("窗口状态异常： " & ex.ToString)
        End Try


    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Try
            Me.WindowState = FormWindowState.Minimized
        Catch ex As Exception
            log.Error("窗口状态异常： " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the borderless form by hand on every resize.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            Panel1.Width = Me.Width
            Panel2.Width = Me.Width
            ' The icon buttons run from the right edge leftward, 32 pixels apart. For example, at
            ' width 1000 their Left values are 961, 929, 897 and 865.
            PictureBox1.Left = Me.Width - 39
            PictureBox3.Left = Me.Width - 39 - 32
            PictureBox2.Left = Me.Width - 39 - 32 - 32
            PictureBox4.Left = Me.Width - 39 - 32 - 32 - 32
            SplitContainer1.Width = Me.Width
            ' Gives the split area the height left after the two panels and the status strip, less
            ' a 20-pixel margin. The margin is dropped only if it would make the height negative.
            ' For example, 600 - 60 - 40 - 22 - 20 = 458.
            SplitContainer1.Height = CInt(IIf(Me.Height - Panel1.Height - Panel2.Height - StatusStrip1.Height - 20 < 0, Me.Height - Panel1.Height - Panel2.Height - StatusStrip1.Height, Me.Height - Panel1.Height - Panel2.Height - StatusStrip1.Height - 20))

            ' The four status labels take 20%, 25%, 25% and 15% of the width.
            ToolStripStatusLabel1.Width = CInt(Me.Width * 0.2)
            ToolStripStatusLabel2.Width = CInt(Me.Width * 0.25)
            ToolStripStatusLabel3.Width = CInt(Me.Width * 0.25)
            ToolStripStatusLabel4.Width = CInt(Me.Width * 0.15)

            SplitContainer2.Width = SplitContainer1.Panel2.Width
            SplitContainer2.Height = SplitContainer1.Panel2.Height
        Catch ex As Exception
            log.Error("窗口状态异常： " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' This handler and the two SplitContainer2 handlers below share one body, so TabControl1 keeps
    ''' filling SplitContainer2's first panel, 5 pixels short, whichever event fires.
    ''' </summary>
    Private Sub SplitContainer1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplitContainer1.Resize
        Try
            TabControl1.Width = SplitContainer2.Panel1.Width
            TabControl1.Height = SplitContainer2.Panel1.Height - 5
        Catch ex As Exception
            log.Error("窗口状态异常： " & ex.ToString)
        End Try
    End Sub

    Private Sub SplitContainer2_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplitContainer2.SizeChanged
        Try
            TabControl1.Width = SplitContainer2.Panel1.Width
            TabControl1.Height = SplitContainer2.Panel1.Height - 5

        Catch ex As Exception
            log.Error("窗口状态异常： " & ex.ToString)
        End Try
    End Sub

    Private Sub SplitContainer2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplitContainer2.Resize
        Try
            TabControl1.Width = SplitContainer2.Panel1.Width
            TabControl1.Height = SplitContainer2.Panel1.Height - 5

        Catch ex As Exception
            log.Error("窗口状态异常： " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closing needs a confirmation and then a password equal to the current month and day as four
    ''' digits with leading zeros. A wrong password does nothing and the program keeps running. End
    ''' stops the whole process once the form is disposed.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Try
            If MsgBox("非常重要： 该程序是服务器程序，要一直运行接收数据，是否真要退出？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                log.Info("程序准备退出！")
                If InputBox("请输入访问密码：") = String.Format("{0:MMdd}", Now) Then
                    log.Info("程序人为密码校验退出！")
                    Me.Dispose()
                    End
                End If
            End If
        Catch ex As Exception
            log.Error("窗口退出异常： " & ex.ToString)
        End Try
    End Sub


    Private Sub Panel1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Panel1.MouseDoubleClick
        Try
            If Me.WindowState = FormWindowState.Normal Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal
            End If
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Panel1 acts as the title bar. The press point is stored for MouseMove, and dragging lasts
    ''' until MouseUp clears the flag.
    ''' </summary>
    Private Sub Panel1_MouseDown(sender As Object, e As MouseEventArgs) Handles Panel1.MouseDown
        Try
            bFormDragging = True
            oPointClicked = New Point(e.X, e.Y)

        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub

    Private Sub Panel1_MouseMove(sender As Object, e As MouseEventArgs) Handles Panel1.MouseMove
        Try

            If bFormDragging Then
                ' The mouse position is converted through the form's client area. Subtracting the
                ' stored press point, the caption height and the border height turns it into the
                ' window's top-left corner.
                Dim oPointScreen As Point = PointToScreen(New Point(e.X, e.Y))
                oPointScreen.Offset(oPointClicked.X * -1, (oPointClicked.Y + SystemInformation.CaptionHeight + SystemInformation.BorderSize.Height) * -1)
                Location = oPointScreen
            End If

        Catch ex As Exception
            log.Error(ex.ToString)
        End Try

    End Sub

    Private Sub Panel1_MouseUp(sender As Object, e As MouseEventArgs) Handles Panel1.MouseUp
        Try
            bFormDragging = False
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Try
            ' Uses the same date-based password as the exit check before opening the sensor
            ' settings dialog modally.
            If InputBox("请输入访问密码：") = String.Format("{0:MMdd}", Now) Then
                SEN_SET.ShowDialog()
            Else
                MsgBox("您输入的密码不正确！")
            End If
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the chart 20 pixels smaller than the tab control in each direction.
    ''' </summary>
    Private Sub TabControl1_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl1.Resize
        Try
            Chart1.Width = TabControl1.Width - 20
            Chart1.Height = TabControl1.Height - 20
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub

End Class
