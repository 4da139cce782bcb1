Imports System.Data.OleDb
Imports System.Net.Sockets
Imports System.Management
Imports System.Media
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ' 窗体缩放和定位相关变量
    Private oOriginalRegion As Region = Nothing

    ' 窗体拖动相关变量
    Private bFormDragging As Boolean = False
    Private oPointClicked As Point


    ''' <summary>
    ''' Two separate OLE DB connections are kept so that each can be opened and used on its own.
    ''' </summary>
    Public CONN As New OleDbConnection
    Public RCONN As New OleDbConnection


    Public ConnectionString As String ''''''''''''''''''mdb数据库连接方式2

    Public DA As OleDbDataAdapter
    Public DS As DataSet

    Public PortCloseTime As Integer

    Public Is_BW_end As Boolean
    Public ReceiveErrID As Integer

    ''' <summary>
    ''' The table is created once with the form, so every use shares the same instance.
    ''' </summary>
    Public objTable As DataTable = New DataTable()
    Public objRow As DataRow
    Public objColumn As DataColumn

    '==================SplitContainer和Tabcontrol相关变量
    Public CurrDrawCZXH As Integer

    '第0分钟，存储数据
    Public WriteMinute As Integer

    Public LocalDayStageRecord As Boolean
    Public RainChange As Boolean

    Public curMinute As Integer


    Public LTimeIDRString As String
    Public LTimeIDLString As String

    Public isRsizeDG As Boolean

    '==============和GPRS相关常量
    Public ReceivedBytes() As Byte  ''''''''''''''''''''''增加
    Public GPRS_Socket As Socket    ''''临时的socket

    Public GPRS_Port As Integer

    Private T As Thread ' '''''''''''''增加


    '================================================定义接收下位机数据变量======================================
    ''''定义接收数据变量
    Dim myTestRain As Integer

    '============根据用户信息，修改注册表启动
    Dim Key1 As Microsoft.Win32.RegistryKey
    Dim Key2 As Microsoft.Win32.RegistryKey
    Dim Key3 As Microsoft.Win32.RegistryKey
    Dim Key4 As Microsoft.Win32.RegistryKey


    '======================================socket通讯相关======================================
    Private strMessage As String
    Private myListener As Socket
    ''' <summary>
    ''' A VB array bound is the upper index, so each buffer holds 65537 bytes.
    ''' </summary>
    Private bteAccept(65536) As Byte
    Private bteSend(65536) As Byte
    Private EndSocket As Socket


    '==========================================多线程通讯============================================

    Private myThread1 As Thread ' 指向线程对像的一个引用


    ''' <summary>
    ''' WithEvents lets Handles clauses in this class bind to the server's events. Replacing the
    ''' instance rebinds those handlers to the new object.
    ''' </summary>
    Public WithEvents myServer As TCPServer



    Public checkGPRS_str As Boolean
    Public checkRTU_str As Boolean
    Public checkSerial_str As Boolean

    '定义任务传输
    Public Task_run As Boolean
    Public Task_Btime As Date
    Public Task_Etime As Date
    Public Task_MM As Integer

    Private LastMinute As Integer

    Public DataStr As String

    '定义几个表是否在操作
    Public Is_star_RW As Boolean
    Public Is_star_RW_OK As String
    '输出播放警报信息
    Public myPlayer As SoundPlayer


    Public RegKey As String
    Public RTU_ZXZBH As String
    Dim CM As OleDbCommand

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

    ''' <summary>
    ''' InitializeComponent must run first because it creates every control declared with WithEvents
    ''' above. Any code touching them belongs after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' This runs on FormClosing, before the window is torn down. Declining or a wrong password
    ''' cancels the close, so the server keeps running.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        log.Info("窗口要被销毁！")
        Try
            If MsgBox("非常重要： 该程序是服务器程序，要一直运行接收数据，是否真要退出？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                log.Info("程序准备退出！")
                ' The password is today's month and day as four digits, so on 3 July it is "0703".
                ' It changes at midnight and needs no stored secret.
                If InputBox("请输入访问密码：") = String.Format("{0:MMdd}", Now) Then
                    log.Info("程序人为密码校验退出！")
                    ' Clients are closed before the listener itself. End follows at once and stops
                    ' the process without calling Dispose on the remaining objects.
                    myServer.CloseAllClient()
                    myServer.Close()
                    End
                End If

            End If
            ' This is reached when the user answers No or the password does not match, and the
            ' close is cancelled.
            log.Info("窗口要被销毁！")
            e.Cancel = True
        Catch ex As Exception
            ' Any exception here, including one from closing the server, is logged and the process
            ' is ended rather than left with its server half closed.
            log.Error("窗口退出异常： " & ex.ToString())
            End
        End Try
    End Sub
End Class
