Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32
Imports Npgsql

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts behind the licence check: Form1's default instance of the test's thread, its
''' handle made without showing it, then what Form1_Load does after the check, from the settings
''' in HKEY_CURRENT_USER\MCU_SEN, on a fresh database and a free loopback port.
''' </summary>
Public MustInherit Class Harness
    Implements IDisposable

    Public Const MainDb As String = "Host=localhost;Database=mcu;Username=mcu;Password=mcu"
    Public Const RemoteDb As String = "Host=localhost;Database=mcu_remote;Username=mcu;Password=mcu"
    Protected ReadOnly Port As Integer
    Protected Main As MCU.Form1
    Private ReadOnly stations As New List(Of Station)

    Protected Sub New()
        log4net.Config.BasicConfigurator.Configure()
        CultureInfo.DefaultThreadCurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentCulture = CultureInfo.DefaultThreadCurrentCulture
        For Each db In {MainDb, RemoteDb}
            Using conn As New NpgsqlConnection(db)
                conn.Open()
                Dim tables As New List(Of String)
                Using cmd As New NpgsqlCommand("select tablename from pg_tables where schemaname='public'", conn), r = cmd.ExecuteReader()
                    While r.Read() : tables.Add(r.GetString(0)) : End While
                End Using
                Using cmd As New NpgsqlCommand("truncate " & String.Join(",", tables), conn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Next
        Sql("insert into s_user values('admin','888',1,1,'管理员')")
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Port = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Registry.CurrentUser.DeleteSubKeyTree("MCU_Task", False)
        Dim key = Registry.CurrentUser.CreateSubKey("MCU_SEN")
        Dim values() As String = {"D_IP", "localhost", "D_DataBase", "mcu", "D_SA", "mcu", "D_Password", "mcu", "RD_EN", "False",
            "RD_IP", "localhost", "RD_DataBase", "mcu_remote", "RD_SA", "mcu", "RD_Password", "mcu", "G_Port", CStr(Port),
            "S_Port_en", "False", "S_Port", "COM1", "S_Port_Rate", "9600", "S_Port_Databit", "8", "S_Port_Bits", "1"}
        For i = 0 To values.Length - 1 Step 2
            key.SetValue(values(i), values(i + 1))
        Next
    End Sub

    ''' <summary>What Form1_Load does after the licence check, with the rows the test put in.</summary>
    Protected Function Start() As MCU.Form1
        Main = MCU.My.MyProject.Forms.Form1
        Dim h = Main.Handle
        Dim key = Registry.CurrentUser.OpenSubKey("MCU_SEN")
        Main.CONN.ConnectionString = "Provider=SQLOLEDB;Data Source=" & key.GetValue("D_IP") & ";Initial Catalog=" & key.GetValue("D_DataBase") & ";User ID=" & key.GetValue("D_SA") & ";Password=" & key.GetValue("D_Password")
        Main.CONN.Open()
        If key.GetValue("RD_EN") = True Then
            Main.RCONN.ConnectionString = "Provider=SQLOLEDB;Data Source=localhost;Initial Catalog=mcu_remote;User ID=mcu;Password=mcu"
            Main.RCONN.Open()
        End If
        GetType(MCU.Form1).GetField("Key2", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Main, key)
        Main.checkGPRS_str = False
        Main.checkRTU_str = False
        Main.checkSerial_str = False
        Main.GPRS_Port = key.GetValue("G_Port")
        Main.InitStation()
        Call_("InitTree")
        Call_("InitGrid")
        ' Load runs once a form, but this thread's form may have been started by an earlier test:
        ' InitBW adds its columns again, and a header tens of thousands of pixels wide fails to paint.
        Main.ListView1.Columns.Clear()
        Main.InitBW()
        Main.myServer = New MCU.TCPServer(Port, UBound(MCU.Module1.MCU_SEN, 1), 4096, 1444)
        Main.myServer.StartServer()
        Main.myPlayer = New Media.SoundPlayer With {.SoundLocation = IO.Directory.GetCurrentDirectory + "\1.wav"}
        Main.InitRW()
        Return Main
    End Function

    ''' <summary>Takes Form1_Load off the form, so that showing it never runs the licence check.</summary>
    Protected Sub WithoutLoad()
        RemoveHandler Main.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), Main, "Form1_Load"), EventHandler)
    End Sub

    ''' <summary>A private method of Form1, as its own handlers call it.</summary>
    Protected Sub Call_(name As String, ParamArray args() As Object)
        GetType(MCU.Form1).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Main, args)
    End Sub

    ''' <summary>A private handler of any form, called as its control's event calls it.</summary>
    Protected Shared Sub Click(form As Object, handler As String, Optional e As EventArgs = Nothing)
        form.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(form, {Nothing, If(e, EventArgs.Empty)})
    End Sub

    Public Shared Sub Sql(text As String, Optional db As String = MainDb)
        Using conn As New NpgsqlConnection(db), cmd As New NpgsqlCommand(text, conn)
            conn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function Rows(text As String, Optional db As String = MainDb) As DataTable
        Dim table As New DataTable()
        Using conn As New NpgsqlConnection(db), adapter As New NpgsqlDataAdapter(text, conn)
            adapter.Fill(table)
        End Using
        Return table
    End Function

    ''' <summary>Pumps the form's thread until the condition holds or the time runs out.</summary>
    Public Shared Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 10) As Boolean
        Dim until = Now.AddSeconds(seconds)
        While Not condition() AndAlso Now < until
            Application.DoEvents()
            Thread.Sleep(5)
        End While
        Return condition()
    End Function

    ''' <summary>A sensor row of s_sen and its station in s_mcu.</summary>
    Public Shared Sub Sensor(no As String, mk As String, dh As String, index As String, min As Double, max As Double, Optional coefficients As String = "")
        Sql("insert into s_sen (mcu_no,mcu_mk,mcu_dh,mcu_index,cgq_type,cgq_wz,cgq_min,cgq_max,cgq_dw,bz) values('" & no & "','" & mk & "','" & dh & "','" & index & "','T','W'," & min & "," & max & ",'kPa','')")
        If coefficients <> "" Then Sql("update s_sen set " & coefficients & " where mcu_no='" & no & "' and mcu_mk='" & mk & "'")
        Sql("insert into s_mcu (mcu_no) select '" & no & "' where not exists (select 1 from s_mcu where mcu_no='" & no & "')")
    End Sub

    ''' <summary>A hydrology frame: 0x01, the text, 0x03, then the CRC16 of all before it.</summary>
    Public Shared Function Hydrology(text As String) As Byte()
        Dim body = {CByte(1)}.Concat(System.Text.Encoding.ASCII.GetBytes(text)).Concat({CByte(3)}).ToArray()
        Return body.Concat(System.Text.Encoding.ASCII.GetBytes(MCU.Module1.CRC16(body, 0, body.Length))).ToArray()
    End Function

    ''' <summary>A station on loopback, connected to the test's GPRS port.</summary>
    Protected Function Connect() As Station
        Dim s As New Station(Port)
        stations.Add(s)
        Return s
    End Function

    ''' <summary>
    ''' Runs an action that opens modal windows: each message box is read and closed; any other
    ''' modal window is handed to onDialog (on the window's own modal loop), then closed.
    ''' Returns the messages.
    ''' </summary>
    Public Shared Function Modal(action As Action, Optional onDialog As Action(Of Form) = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Dim timer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If Not f.Modal OrElse handled.Contains(f) Then Continue For
                                       handled.Add(f)
                                       Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                       If text IsNot Nothing Then
                                           texts.Add(text.GetValue(f))
                                           f.Close()
                                       ElseIf onDialog IsNot Nothing Then
                                           f.BeginInvoke(Sub()
                                                             onDialog(f)
                                                             f.Close()
                                                         End Sub)
                                       Else
                                           f.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
        End Try
        Return texts
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each s In stations
            s.Dispose()
        Next
        If Main IsNot Nothing Then
            If Main.myServer IsNot Nothing Then
                Main.myServer.CloseAllClient()
                Main.myServer.Close()
            End If
            Main.CONN.Close()
            Main.RCONN.Close()
        End If
    End Sub
End Class

''' <summary>A station's TCP client: what it sends and what the server sends back.</summary>
Public Class Station
    Implements IDisposable
    Public ReadOnly Client As TcpClient
    Private ReadOnly buffer As New List(Of Byte)

    Public Sub New(port As Integer)
        Client = New TcpClient("127.0.0.1", port)
        Dim reader As New Thread(Sub()
                                     Dim chunk(4095) As Byte
                                     Try
                                         Do
                                             Dim n = Client.GetStream().Read(chunk, 0, chunk.Length)
                                             If n = 0 Then Exit Do
                                             SyncLock Me.buffer
                                                 Me.buffer.AddRange(chunk.Take(n))
                                             End SyncLock
                                         Loop
                                     Catch
                                     End Try
                                 End Sub) With {.IsBackground = True}
        reader.Start()
    End Sub

    Public Sub Send(bytes() As Byte)
        Client.GetStream().Write(bytes, 0, bytes.Length)
    End Sub

    Public Sub Send(text As String)
        Send(System.Text.Encoding.Default.GetBytes(text))
    End Sub

    ''' <summary>All the server has sent so far, one character a byte.</summary>
    Public ReadOnly Property Received As String
        Get
            SyncLock buffer
                Return New String(buffer.Select(Function(b) ChrW(b)).ToArray())
            End SyncLock
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Client.Close()
    End Sub
End Class
