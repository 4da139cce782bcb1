Imports System.Drawing
Imports MCU

''' <summary>The main window: the sensor tree, the grid and chart, the message list, the title bar.</summary>
Public Class WindowTests
    Inherits Harness

    <Fact>
    Public Sub ChoosingASensorShowsItsReadingsAndTheRootTheNewest()
        Sensor("00001", "1", "1", "M-ZXN", 0, 100)
        Sensor("00002", "1", "1", "M-ZXN", 0, 100)
        For Each r In {"'00001','2024-01-05 10:00',1", "'00001','2024-01-05 11:00',2", "'00002','2024-01-05 12:00',3"}
            ' Replace puts module "1" and channel "1" after the number. "'00001','2024-01-05
            ' 10:00',1" becomes "'00001','1','1','2024-01-05 10:00',1".
            Sql("insert into s_data (mcu_no,mcu_mk,mcu_dh,d_time,d_d) values(" & r.Replace(",'2024", ",'1','1','2024") & ")")
        Next
        Start()
        ' This is the first sensor under the first root node, which belongs to station 00001.
        Dim sensor1 = Main.TreeView1.Nodes(0).Nodes(0)
        Call_("TreeView1_AfterSelect", Main.TreeView1, New TreeViewEventArgs(sensor1))
        Assert.Equal(2, Main.DataGridView1.Rows.Count)
        ' A sensor's view titles its number column "MCU编号", while the root view uses "设备编号".
        Assert.Equal("00001", Main.DataGridView1.Rows(0).Cells("MCU编号").Value)
        Assert.True(Main.ListView1.Columns(2).Width > Main.ListView1.Columns(1).Width, "报文 " & Main.ListView1.Columns(2).Width)
        ' On screen as the operator sees it: the curve tab, then the sensor; its curve is drawn there.
        WithoutLoad()
        ' The window is shown so that the chart is really drawn on the screen.
        Main.Show()
        Main.TabControl1.SelectedTab = Main.TabPage2
        Main.WaitT(1)
        Call_("TreeView1_AfterSelect", Main.TreeView1, New TreeViewEventArgs(sensor1))
        Main.WaitT(1)
        ' The points run newest first: the 11:00 reading of 2 and then the 10:00 reading of 1.
        Assert.Equal({2.0, 1.0}, Main.Chart1.Series("D").Points.Select(Function(p) p.YValues(0)))
        ' The chart's screen rectangle is clipped to the window, so the capture stays inside it.
        Dim area = Rectangle.Intersect(Main.Chart1.RectangleToScreen(Main.Chart1.ClientRectangle), Main.Bounds)
        Using shot As New Bitmap(area.Width, area.Height), g = Graphics.FromImage(shot)
            g.CopyFromScreen(area.Location, Point.Empty, area.Size)
            ' Each column that contains at least one pure blue pixel is counted. A curve must
            ' cover more than half of the width.
            Dim curve = Enumerable.Range(0, area.Width).Count(Function(x) Enumerable.Range(0, area.Height).Any(Function(y) shot.GetPixel(x, y).ToArgb() = Color.Blue.ToArgb()))
            Assert.True(curve > area.Width \ 2, curve & " of " & area.Width)
        End Using
        ' Save as, cancelled: no picture is written.
        IO.File.Delete(".jpg")
        Modal(Sub() Click(Main, "图片另存为ToolStripMenuItem_Click"))
        Assert.False(IO.File.Exists(".jpg"))
        Main.Hide()
        Main.TabControl1.SelectedTab = Main.TabPage1
        Call_("TreeView1_AfterSelect", Main.TreeView1, New TreeViewEventArgs(Main.TreeView1.Nodes(0)))
        ' The root node shows all three readings, newest first, so station 00002's 12:00 reading
        ' comes first.
        Assert.Equal(3, Main.DataGridView1.Rows.Count)
        Assert.Equal("00002", Main.DataGridView1.Rows(0).Cells("设备编号").Value)
    End Sub

    <Fact>
    Public Sub ClosingTheWindowAndAnsweringNoKeepsTheServerRunning()
        Start()
        WithoutLoad()
        Main.Show()
        ' The question is dismissed inside Modal, and the window must stay open and visible.
        Assert.Equal({"非常重要： 该程序是服务器程序，要一直运行接收数据，是否真要退出？"}, Modal(Sub() Main.Close()))
        Assert.False(Main.IsDisposed)
        Assert.True(Main.Visible)
        Main.Hide()
    End Sub

    <Fact>
    Public Sub DoubleClickedMessageOpensDecoded()
        Sql("insert into s_bw values('2024-01-05 10:00','53 6E 3D 31')")
        Start()
        ' Reading Handle creates the list's window before an item is selected. The variable
        ' listHandle itself is never used.
        Dim listHandle = Main.ListView1.Handle
        Main.ListView1.Items(0).Selected = True
        Assert.Equal(1, Main.ListView1.SelectedItems.Count)
        Modal(Sub() Call_("ListView1_DoubleClick", Main.ListView1, EventArgs.Empty))
        ' Mytxt holds the hex text as stored in s_bw, while TextBox1 shows it converted to
        ' characters.
        Assert.Equal("53 6E 3D 31", MCU.My.MyProject.Forms.MsgF.Mytxt)
        Assert.Equal("Sn=1", MCU.My.MyProject.Forms.MsgF.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub TitleBarPicturesMaximizeRestoreAndMinimize()
        ' A window of its own thread that was never shown, as at the start; another test shows this thread's.
        Dim states As New List(Of FormWindowState)
        Dim own As New Threading.Thread(Sub()
                                            Dim window = MCU.My.MyProject.Forms.Form1
                                            ' Creating the handle gives the window a real window
                                            ' state without ever showing it.
                                            Dim h = window.Handle
                                            ' Clicking PictureBox3 twice maximizes and then
                                            ' restores the window, and PictureBox2 minimizes it.
                                            For Each picture In {"PictureBox3_Click", "PictureBox3_Click", "PictureBox2_Click"}
                                                Click(window, picture)
                                                states.Add(window.WindowState)
                                            Next
                                        End Sub)
        own.Start()
        ' Join makes the list complete before it is checked, and keeps the two threads from using
        ' it at the same time.
        own.Join()
        Assert.Equal(New List(Of FormWindowState) From {FormWindowState.Maximized, FormWindowState.Normal, FormWindowState.Minimized}, states)
    End Sub

    <Fact>
    Public Sub AboutBoxShowsTheAssemblysProductAndVersion()
        Start()
        Dim texts As New List(Of String)
        ' The second delegate receives the open dialog, so its labels can be read before it is
        ' dismissed.
        Modal(Sub() Click(Main, "关于ToolStripMenuItem_Click"), Sub(f) texts.AddRange({f.Text, CType(f, AboutBox1).LabelProductName.Text, CType(f, AboutBox1).LabelVersion.Text}))
        Dim name = GetType(Form1).Assembly.GetName()
        ' Both the title and the version come from the assembly's name and version.
        Assert.Equal({"关于 MCU", "MCU", "版本 " & name.Version.ToString()}, texts)
    End Sub
End Class
