' Decodes text frames received from RTUs and keeps the shared myMCU device table current.
' RTU_check and RTU_Data strip the frame, read the address and 10-character RTU number, and mark
' every matching device online. They then switch on a two-character function code and pass each
' handler the text from 13 characters before the first "ST". Handlers write their result into
' MCU_SET_CZ.DataStr. RTU_Data also acknowledges codes 30–37 through sendOK and stores the raw
' frame in table S_BW over CONN; errors are logged rather than rethrown.
Imports System.Threading
Imports System.Data.OleDb

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub RTU_check(Mystr As String)
        Dim myData As String
        Dim RTU_NO As String
        Dim myFunction As String

        Try
            ' Drops the first character and the last six, so Mystr must be at least 7 characters
            ' long or Substring throws. For example, a 40-character frame yields 33 characters
            ' starting at index 1.
            myData = Mystr.Substring(1, Mystr.Length - 7)
            ' Characters 0–1 of the trimmed text are the address, kept in the shared RTU_ZXZBH
            ' field, and characters 2–11 are the RTU number.
            RTU_NO = myData.Substring(2, 10)
            RTU_ZXZBH = myData.Substring(0, 2)
            ' Index 0 of myMCU is never visited. There is no Exit For, so every entry with a
            ' duplicate number is updated.
            For I = 1 To UBound(myMCU)
                If myMCU(I).MCU_NO = RTU_NO Then
                    myMCU(I).MCU_ZXZBH = RTU_ZXZBH
                    myMCU(I).M_Time = Now
                    myMCU(I).Net_state = "在线"
                End If
            Next
            ' The function code is the two characters at 0-based index 16–17.
            myFunction = myData.Substring(16, 2)
            Select Case myFunction
                ' "2E", "52" and any unlisted code only refresh the device state above.
                Case "2E"
                Case "2F"
                    RTU_ZXZBH = myData.Substring(0, 2)
                    DO_2F(RTU_NO, myData)

                ' InStr is 1-based but Substring is 0-based, so the start is the 0-based index of
                ' "ST" minus 12, and the length runs to the end. For example, with "ST" at index
                ' 30, InStr gives 31, so the slice is the whole text from index 18. If "ST" is
                ' missing, the start is -13 and the exception is caught and logged.
                Case "4A"
                    '下载时间
                    DO_4A(RTU_NO, myData.Substring(InStr(myData, "ST") - 13, myData.Length - InStr(myData, "ST") + 13) & " ")
                Case "30", "31", "32", "33", "34", "35", "37"
                    RTU_ZXZBH = myData.Substring(0, 2)
                    DO_30(RTU_NO, myData.Substring(InStr(myData, "ST") - 13, myData.Length - InStr(myData, "ST") + 13) & " ", myFunction)
                Case "38"
                    '时段切换
                    DO_38(RTU_NO, myData.Substring(InStr(myData, "ST") - 13, myData.Length - InStr(myData, "ST") + 13) & " ")
                Case "42"
                    '设置脉冲输出
                    DO_42(RTU_NO, myData.Substring(InStr(myData, "ST") - 13, myData.Length - InStr(myData, "ST") + 13) & " ")
                Case "43"
                    DO_43(RTU_NO, myData.Substring(InStr(myData, "ST") - 13, myData.Length - InStr(myData, "ST") + 13) & " ")
                Case "51"
                    DO_51(RTU_NO, myData.Substring(InStr(myData, "ST") - 13, myData.Length - InStr(myData, "ST") + 13) & " ")
                Case "52"
            End Select
            ' Invoke marshals InitGrid onto the UI thread and blocks this thread until it returns.
            If myData.Length > 150 Then
                Me.Invoke(New EventHandler(AddressOf InitGrid))
            End If

        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same decoding and dispatch as RTU_check. It also acknowledges codes 30–37 and logs the raw
    ''' frame Dstr with a timestamp.
    ''' </summary>
    Public Sub RTU_Data(Mystr As String, Dstr As String)
        Dim myData As String
        Dim RTU_NO As String
        Dim myFunction As String
        Dim Com As OleDbCommand

        Try
            myData = Mystr.Substring(1, Mystr.Length - 7)
            RTU_NO = myData.Substring(2, 10)
            RTU_ZXZBH = myData.Substring(0, 2)
            For I = 1 To UBound(myMCU)
                If myMCU(I).MCU_NO = RTU_NO Then
                    myMCU(I).MCU_ZXZBH = RTU_ZXZBH
                    myMCU(I).M_Time = Now
                    myMCU(I).Net_state = "在线"
                End If
            Next
            myFunction = myData.Substring(16, 2)
            Select Case myFunction
                Case "2E"
                Case "2F"
                    RTU_ZXZBH = myData.Substring(0, 2)
                    DO_2F(RTU_NO, myData)

                Case "4A"
                    '下载时间
                    DO_4A(RTU_NO, myData.Substring(InStr(myData, "ST") - 13, myData.Length - InStr(myData, "ST") + 13) & " ")
                Case "30", "31", "32", "33", "34", "35", "37"
                    RTU_ZXZBH = myData.Substring(0, 2)
                    DO_30(RTU_NO, myData.Substring(InStr(myData, "ST") - 13, myData.Length - InStr(myData, "ST") + 13) & " ", myFunction)
                    ' Only the 30–37 branch sends an acknowledgement, after DO_30 has handled the
                    ' data.
                    sendOK(RTU_NO)
                Case "38"
                    '时段切换
                    DO_38(RTU_NO, myData.Substring(InStr(myData, "ST") - 13, myData.Length - InStr(myData, "ST") + 13) & " ")
                Case "42"
                    '设置脉冲输出
                    DO_42(RTU_NO, myData.Substring(InStr(myData, "ST") - 13, myData.Length - InStr(myData, "ST") + 13) & " ")
                Case "43"
                    DO_43(RTU_NO, myData.Substring(InStr(myData, "ST") - 13, myData.Length - InStr(myData, "ST") + 13) & " ")
                Case "51"
                    DO_51(RTU_NO, myData.Substring(InStr(myData, "ST") - 13, myData.Length - InStr(myData, "ST") + 13) & " ")

                Case "52"

            End Select
            ' Unlike RTU_check, the refresh test uses the raw frame's length, not the decoded
            ' text's.
            If Dstr.Length > 150 Then
                Me.Invoke(New EventHandler(AddressOf InitGrid))
            End If
            ' The insert runs only if decoding and dispatch did not throw. OleDb binds "?"
            ' placeholders by position, so the parameter order must match the column list.
            Com = New OleDbCommand With {
                   .CommandText = "insert into S_BW(T,BW) values(?,?)",
                   .Connection = CONN
            }
            ' CStr(Now) formats the time with the current culture, so the stored text depends on
            ' regional settings.
            Com.Parameters.AddWithValue("@T", CStr(Now))
            Com.Parameters.AddWithValue("@BW", Dstr)
            Com.ExecuteNonQuery()
        Catch ex As Exception
            log.Error(ex.ToString)
        Finally
            ' Com is still Nothing when an exception occurs before the command is created.
            If Com IsNot Nothing Then Com.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds and sends a timestamped acknowledgement frame to the first device whose number
    ''' matches. The frame is byte 0x01, the ASCII payload, byte 0x03, then four CRC characters.
    ''' </summary>
    Public Sub sendOK(mcu_no As String)
        Try
            Dim I As Integer
            Dim myData As String
            Dim myDate As String
            Dim i2 As Integer
            Dim myTemp As String

            For I = 1 To UBound(myMCU)
                If myMCU(I).MCU_NO = mcu_no Then
                    ' An empty address defaults to "01" and is written back into the table.
                    If myMCU(I).MCU_ZXZBH = "" Then myMCU(I).MCU_ZXZBH = "01"
                    myDate = Now.ToString("yyMMddHHmmss")
                    ' With a 10-character number the payload is 10+2+10+1+4+12 = 39 characters;
                    ' the date is yyMMddHHmmss, 12 characters.
                    myData = mcu_no & myMCU(I).MCU_ZXZBH & "0451378010" & Chr(&H2) & "0000" & myDate
                    ' The upper bound is Length+5, giving Length+6 bytes: start byte, payload, end
                    ' byte and four CRC bytes. For 39 payload characters that is 45 bytes, indices
                    ' 0–44.
                    Dim data(myData.Length + 5) As Byte
                    data(0) = &H1
                    For i2 = 1 To myData.Length
                        data(i2) = Asc(Mid(myData, i2, 1))
                    Next
                    data(myData.Length + 1) = &H3
                    ' The count passed, Length+2, equals the number of bytes from the start byte
                    ' through the end byte.
                    myTemp = CRC16(data, 0, myData.Length + 2)
                    data(myData.Length + 2) = Asc(Mid(myTemp, 1, 1))
                    data(myData.Length + 3) = Asc(Mid(myTemp, 2, 1))
                    data(myData.Length + 4) = Asc(Mid(myTemp, 3, 1))
                    data(myData.Length + 5) = Asc(Mid(myTemp, 4, 1))
                    ' The network and serial sends are independent, so a device with an address
                    ' and an open port gets the frame twice.
                    If myMCU(I).Net_IP <> "" And myMCU(I).Net_Port <> "" Then
                        myServer.SendData(data, myMCU(I).Net_IP, myMCU(I).Net_Port)
                    End If
                    If SerialPort1.IsOpen Then SerialPort1.Write(data, 0, data.Length)
                    ' Exit For limits the acknowledgement to the first matching device.
                    Exit For
                End If
            Next
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the first 12 characters as yyMMddHHmmss and stores the resulting time in
    ''' MCU_SET_CZ.DataStr; mcu_no is not used. For example, "150924101357" becomes "2015-09-24
    ''' 10:13:57".
    ''' </summary>
    Public Sub DO_4A(mcu_no As String, Dstr As String)
        '设置电表内的时钟 
        'FEFE 68 22080006860068 1C 06 000E 20150924101357 16
        '20150924101357
        Dim Tstr As String
        Dim myDate As Date
        Try

            Tstr = Dstr.Substring(0, 12)
            ' The text is converted to Date implicitly using culture rules, and back to text when
            ' assigned to DataStr. An invalid value throws and is logged.
            myDate = "20" & Tstr.Substring(0, 2) & "-" & Tstr.Substring(2, 2) & "-" & Tstr.Substring(4, 2) & " " & _
                    Tstr.Substring(6, 2) & ":" & Tstr.Substring(8, 2) & ":" & Tstr.Substring(10, 2)
            MCU_SET_CZ.DataStr = myDate
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same time parsing as DO_4A, but errors also open a message box, which blocks the calling
    ''' thread until it is dismissed.
    ''' </summary>
    Public Sub DO_51(mcu_no As String, Dstr As String)
        '取电表内的时钟
        'FEFE 68 22080006860068 | 1C 86 02 xx xx xx xx 20007532 16
        '(68 22 08 00 06 86 00 68 86 02 30 75 50 00 20 55 16) front
        '(68 11 08 00 06 86 00 68 87 02 21 94 02 00 11 94 02 00 00 47 26 93 25 10 42 56 16) new 
        Dim Tstr As String
        Dim myDate As Date
        Try
            Tstr = Dstr.Substring(0, 12)
            myDate = "20" & Tstr.Substring(0, 2) & "-" & Tstr.Substring(2, 2) & "-" & Tstr.Substring(4, 2) & " " & _
                    Tstr.Substring(6, 2) & ":" & Tstr.Substring(8, 2) & ":" & Tstr.Substring(10, 2)

            MCU_SET_CZ.DataStr = myDate
        Catch ex As Exception
            MsgBox(ex.ToString)
            log.Error(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Parses the time into a local only, and the dispatcher's "52" case does not call it, so its
    ''' only effect is logging a parse failure.
    ''' </summary>
    Public Sub DO_52(index As Integer, Dstr As String)
        '虚设
        'FEFE 68 22080006860068 | 1C 86 02 xx xx xx xx 20007532 16
        '(68 22 08 00 06 86 00 68 86 02 30 75 50 00 20 55 16) front
        '(68 11 08 00 06 86 00 68 87 02 21 94 02 00 11 94 02 00 00 47 26 93 25 10 42 56 16) new 
        Dim Tstr As String
        Dim myDate As Date
        Try
            Tstr = Dstr.Substring(0, 12)
            myDate = "20" & Tstr.Substring(0, 2) & "-" & Tstr.Substring(2, 2) & "-" & Tstr.Substring(4, 2) & " " & _
                    Tstr.Substring(6, 2) & ":" & Tstr.Substring(8, 2) & ":" & Tstr.Substring(10, 2)

            ' Reads five characters starting 14 positions after the 0-based index of "S" in "ST".
            Tstr = Dstr.Substring(InStr(Dstr, "ST") + 13, 5)
            If Tstr = "00 00" Then
            Else
            End If

        Catch ex As Exception
            log.Error(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Scans the reply for tags 20, 27, 23, 40, 43, 44, 45, 46, 47 and 48 in that order. Each one
    ''' found overwrites MCU_SET_CZ.DataStr, so the last tag present wins.
    ''' </summary>
    Public Sub DO_42(mcu_no As String, Dstr As String)
        '设置脉冲输出
        '01#脉冲宽度（低 1Byte，
        '高 9bit）
        '02#同时输出的故障总数
        '03#最大故障数
        '04#脉冲间隔时间          
        Dim TDstr As String
        Dim FZ As String
        Dim i As Integer

        Try
            ' Starts 11 characters after the 0-based start of mcu_no, skipping the number and one
            ' more character. If mcu_no is absent, InStr returns 0 and the text starts at index
            ' 10.
            TDstr = Dstr.Substring(InStr(Dstr, mcu_no) + 10, Dstr.Length - (InStr(Dstr, mcu_no) + 10))
            i = 0
            ' InStr finds the first "20" anywhere, not only at tag positions, so digits inside an
            ' earlier value can match.
            i = InStr(TDstr, "20") ' 读取电度 
            If i > 0 Then
                FZ = ""
                ' InStr returns the tag's 1-based position i, so 0-based i+2 skips the tag and the
                ' next character. Collection stops after the first space, which Trim then removes.
                ' For example, "20 1234 27 5" gives i=1 and collects "1234 ", stored as "1234".
                For m = i + 2 To TDstr.Length - 1
                    FZ = FZ & TDstr.Substring(m, 1)
                    If TDstr.Substring(m, 1) = " " Then Exit For
                Next
                MCU_SET_CZ.DataStr = FZ.Trim
            End If

            i = 0
            i = InStr(TDstr, "27") ' 读取电量 
            If i > 0 Then
                FZ = ""
                For m = i + 2 To TDstr.Length - 1
                    FZ = FZ & TDstr.Substring(m, 1)
                    If TDstr.Substring(m, 1) = " " Then Exit For
                Next
                MCU_SET_CZ.DataStr = FZ.Trim
            End If

            i = 0
            i = InStr(TDstr, "23") ' 无功脉冲常数
            If i > 0 Then
                FZ = ""
                For m = i + 2 To TDstr.Length - 1
                    FZ = FZ & TDstr.Substring(m, 1)
                    If TDstr.Substring(m, 1) = " " Then Exit For
                Next
                MCU_SET_CZ.DataStr = FZ.Trim
            End If

            i = 0
            i = InStr(TDstr, "40") 'GPRS 初始化AT命令页
            If i > 0 Then
                FZ = ""
                For m = i + 2 To TDstr.Length - 1
                    FZ = FZ & TDstr.Substring(m, 1)
                    If TDstr.Substring(m, 1) = " " Then Exit For
                Next
                MCU_SET_CZ.DataStr = FZ.Trim
            End If

            i = 0
            i = InStr(TDstr, "43") ' GPRS 初始化AT命令页
            If i > 0 Then
                FZ = ""
                For m = i + 2 To TDstr.Length - 1
                    FZ = FZ & TDstr.Substring(m, 1)
                    If TDstr.Substring(m, 1) = " " Then Exit For
                Next

                MCU_SET_CZ.DataStr = FZ.Trim
            End If

            i = 0
            i = InStr(TDstr, "44") ' 读取电度
            If i > 0 Then
                FZ = ""
                For m = i + 2 To TDstr.Length - 1
                    FZ = FZ & TDstr.Substring(m, 1)
                    If TDstr.Substring(m, 1) = " " Then Exit For
                Next
                MCU_SET_CZ.DataStr = FZ.Trim
            End If

            i = 0
            i = InStr(TDstr, "45") ' 读取电量
            If i > 0 Then
                FZ = ""
                For m = i + 2 To TDstr.Length - 1
                    FZ = FZ & TDstr.Substring(m, 1)
                    If TDstr.Substring(m, 1) = " " Then Exit For
                Next
                MCU_SET_CZ.DataStr = FZ.Trim
            End If

            i = 0
            i = InStr(TDstr, "46") ' 无功脉冲常数
            If i > 0 Then
                FZ = ""
                For m = i + 2 To TDstr.Length - 1
                    FZ = FZ & TDstr.Substring(m, 1)
                    If TDstr.Substring(m, 1) = " " Then Exit For
                Next
                MCU_SET_CZ.DataStr = FZ.Trim
            End If

            i = 0
            i = InStr(TDstr, "47") ' GRPS 初始化AT命令页
            If i > 0 Then
                FZ = ""
                For m = i + 2 To TDstr.Length - 1
                    FZ = FZ & TDstr.Substring(m, 1)
                    If TDstr.Substring(m, 1) = " " Then Exit For
                Next

                MCU_SET_CZ.DataStr = FZ.Trim
            End If

            i = 0
            ' A tag near the end with no following space collects everything to the end of the
            ' text.
            i = InStr(TDstr, "48") ' GPRS 心跳报文7C
            If i > 0 Then
                FZ = ""
                For m = i + 2 To TDstr.Length - 1
                    FZ = FZ & TDstr.Substring(m, 1)
                    If TDstr.Substring(m, 1) = " " Then Exit For
                Next

                MCU_SET_CZ.DataStr = FZ.Trim
            End If
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try

    End Sub

End Class
