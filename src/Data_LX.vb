Imports System.IO.Ports
Public Class Data_LX
    ''' <summary>
    ''' Filled by SerialPort1_DataReceived on a pool thread and read by EventReceiveData on the UI
    ''' thread; the lock around both steps stops a newer buffer from replacing it before it is
    ''' shown.
    ''' </summary>
    Dim ReceivedBytes As Byte()

    Private Sub Data_LX_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Hide()
    End Sub

    Private Sub Data_LX_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Hide()
    End Sub

    Private Sub Data_LX_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim thePort() As String = SerialPort.GetPortNames()
        ' Error trapping starts after GetPortNames, so with no ports the empty loop is skipped and
        ' the failing SelectedIndex = 0 is ignored.
        On Error Resume Next
        ComboBox1.Items.Clear()
        For i = 0 To UBound(thePort)
            ComboBox1.Items.Add(thePort(i).ToString())
        Next i
        ComboBox1.SelectedIndex = 0      '初始选中第一个COM口号  


        ComboBox2.Items.Clear()
        ' myMCU is read from index 1 upward, so element 0 never appears in the list.
        For i = 1 To UBound(myMCU)
            ComboBox2.Items.Add(myMCU(i).MCU_NO)
        Next
        ' The command group stays disabled until Button1 opens the port.
        GroupBox2.Enabled = False
        ComboBox2.SelectedIndex = 0
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            If Button1.Text = "打开" Then
                With Me.SerialPort1
                    .PortName = ComboBox1.Text
                    .BaudRate = CInt(TextBox1.Text.Trim)
                    .DataBits = CInt(TextBox2.Text.Trim)
                    .Handshake = Handshake.None
                    ' CInt turns the text into the StopBits enum value, so 1 gives StopBits.One
                    ' and 2 gives StopBits.Two.
                    .StopBits = CInt(TextBox3.Text.Trim)
                    .Encoding = System.Text.Encoding.Default  '读写数据编码格式设置  
                    .Open()
                End With
                GroupBox2.Enabled = True

                Button1.Text = "关闭"
            Else
                If SerialPort1.IsOpen Then
                    SerialPort1.Close()
                End If
                Button1.Text = "打开"
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        On Error Resume Next
        TextBox4.Text = ""
        For i = 1 To UBound(myMCU)
            If myMCU(i).MCU_NO = ComboBox2.Text Then
                ' Sends "MCU32 <no> READ <start> <end>", with each time as ten digits in
                ' yyMMddHHmm form; DateTimePicker6 gives the start and DateTimePicker5 the end.
                SerialPort1.WriteLine("MCU32 " & myMCU(i).MCU_NO & " READ " & String.Format("{0:yyMMddHHmm}", DateTimePicker6.Value) & " " & String.Format("{0:yyMMddHHmm}", DateTimePicker5.Value) & vbCrLf)
            End If
        Next
    End Sub

    Private Sub SerialPort1_DataReceived(sender As Object, e As IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        ' Events can overlap on pool threads; one at a time fills ReceivedBytes and shows it.
        SyncLock SerialPort1
            Form1.WaitT(1)
            Dim X As Integer
            ' With no bytes waiting, X is -1, so ReceivedBytes becomes empty and nothing is read.
            X = SerialPort1.BytesToRead - 1
            ReDim ReceivedBytes(X)
            SerialPort1.Read(ReceivedBytes, 0, X + 1)
            Try
                ' Invoke blocks until EventReceiveData finishes on the UI thread, and its
                ' exceptions are swallowed.
                Me.Invoke(New EventHandler(AddressOf EventReceiveData))
            Catch ex As Exception
            End Try
        End SyncLock
    End Sub
    Private Sub EventReceiveData()
        On Error Resume Next
        Dim hexData As String
        Dim asciiData As String
        Dim i As Integer
        For i = 0 To UBound(ReceivedBytes)
            ' Each byte becomes two hex digits plus a space: 0x0A gives Hex "A", then "00A", then
            ' Mid from position 2 for two characters, giving "0A".
            hexData = hexData & Microsoft.VisualBasic.Mid("00" & Hex(ReceivedBytes(i)), ("00" & Hex(ReceivedBytes(i))).Length - 1, 2) & " "
        Next
        hexData = hexData.Trim
        If Len(hexData) > 0 Then
            ' Each byte uses three characters, so i runs 1, 4, 7 and so on; "0A" is parsed as &H0A
            ' and turned back into Chr(10).
            For i = 1 To Len(hexData) - 1 Step 3
                asciiData = asciiData & Chr(CInt("&H" & Trim(Mid(hexData, i, 3))))
            Next
            TextBox4.AppendText(asciiData)
        End If

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        TextBox4.Enabled = False
        Dim s As String = ""
        Dim i As Integer
        Dim pieces() As String
        Dim hexRecord As String
        Dim record As String
        Try
            ' Each "Sn=<selected MCU>" marker becomes a split point, and the marker is added back
            ' to every piece, including the text before the first marker.
            s = TextBox4.Text.Replace("Sn=" & ComboBox2.Text, "*")
            pieces = s.Split("*")
            For a As Integer = 0 To UBound(pieces)
                record = "Sn=" & ComboBox2.Text & " " & pieces(a)
                hexRecord = ""
                ' Pieces of 100 characters or fewer are skipped and never stored.
                If record.Length > 100 Then
                    For i = 1 To record.Length
                        hexRecord = hexRecord & Mid("00" & Hex(Asc(Mid(record, i, 1))), ("00" & Hex(Asc(Mid(record, i, 1)))).Length - 1, 2) & " "
                    Next
                    Form1.MDF8(record, hexRecord)
                End If
            Next
            MsgBox("已全部处理完成并存入数据库！")
        Catch ex As Exception
            ' The failing record is shown so the bad piece can be identified; the loop does not
            ' resume afterwards.
            MsgBox(record & ex.ToString)
        End Try
        TextBox4.Enabled = True
    End Sub
End Class
