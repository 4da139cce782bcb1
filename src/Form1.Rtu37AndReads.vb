Imports System.Threading
Imports System.Data.OleDb
Imports System.IO.Ports
Imports microsoft.VisualBasic

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "数据处理"

    Public Sub DO_37(ByVal index As Integer, ByVal Dstr As String)
        Try
            Dim FBSJ, GCSJ As DateTime
            Dim Time_str As String
            Dim SF1 As Double
            Dim sz1 As Double
            Dim CMD As OleDbCommand

            ' The message must start with a 12-digit yyMMddHHmmss send time. "20" is prefixed for
            ' the century and CDate parses the result under the current culture.
            Time_str = Dstr.Substring(0, 12)
            FBSJ = CDate("20" & Time_str.Substring(0, 2) & "-" & Time_str.Substring(2, 2) & "-" & Time_str.Substring(4, 2) & " " & Time_str.Substring(6, 2) & ":" & Time_str.Substring(8, 2) & ":" & Time_str.Substring(10, 2))

            ' GCSJ is 10 digits, yyMMddHHmm, with no seconds. Reading starts one character past
            ' the end of "TT". If "TT" is absent, InStr gives 0 and the time is read from index 2
            ' of the message.
            Time_str = Dstr.Substring(InStr(Dstr, "TT") + 2, 10)
            GCSJ = CDate("20" & Time_str.Substring(0, 2) & "-" & Time_str.Substring(2, 2) & "-" & Time_str.Substring(4, 2) & " " & Time_str.Substring(6, 2) & ":" & Time_str.Substring(8, 2))

            Dim Current_SJK As String
            Dim idex As Integer = 0
            Dim VALUE_Str As String
            Dim I As Integer
            Dim I_A_Value, I_B_Value, I_C_Value, V_A_Value, V_B_Value, V_C_Value, SF_A_Value, SF_B_Value, SF_C_Value As Double

            idex = 0
            idex = InStr(Dstr, "SJK")
            If idex > 0 Then
                VALUE_Str = ""
                ' idex + 2 is the first character right after "SJK", with no separator skipped.
                ' The code is read up to the next space, which is kept and trimmed off afterwards.
                For I = idex + 2 To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                Current_SJK = VALUE_Str.Trim
            End If

            idex = 0
            ' If there is no "SJK" field, Current_SJK stays Nothing and this and the following
            ' keyed searches use the bare prefix. InStr finds only the first occurrence of each
            ' key.
            idex = InStr(Dstr, "SJK" & Current_SJK)
            If idex > 0 Then
                VALUE_Str = ""
                ' InStr is 1-based and Substring is 0-based, so adding the key length lands one
                ' character past the key and skips the separator. The value ends at a space or at
                ' the end of the text.
                For I = idex + ("SJK" & Current_SJK).Length To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                If VALUE_Str.Trim = "M" Then
                    I_A_Value = 0
                Else
                    ' "M" is stored as 0. Any other non-numeric text fails this implicit Double
                    ' conversion under the current culture, so the whole message is abandoned with
                    ' nothing inserted.
                    I_A_Value = VALUE_Str.Trim
                End If

            End If
            idex = 0
            idex = InStr(Dstr, "XJK" & Current_SJK)
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + ("XJK" & Current_SJK).Length To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                If VALUE_Str.Trim = "M" Then
                    I_B_Value = 0
                Else
                    I_B_Value = VALUE_Str.Trim
                End If

            End If
            idex = 0
            idex = InStr(Dstr, "GD" & Current_SJK)
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + ("GD" & Current_SJK).Length To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                If VALUE_Str.Trim = "M" Then
                    I_C_Value = 0
                Else
                    I_C_Value = VALUE_Str.Trim
                End If

            End If
            idex = 0
            idex = InStr(Dstr, "JD" & Current_SJK)
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + ("JD" & Current_SJK).Length To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                If VALUE_Str.Trim = "M" Then
                    V_A_Value = 0
                Else
                    V_A_Value = VALUE_Str.Trim
                End If

            End If
            idex = 0
            idex = InStr(Dstr, "GC" & Current_SJK)
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + ("GC" & Current_SJK).Length To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                If VALUE_Str.Trim = "M" Then
                    V_B_Value = 0
                Else
                    V_B_Value = VALUE_Str.Trim
                End If

            End If
            idex = 0
            idex = InStr(Dstr, "GCJZ")
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + 4 To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                If VALUE_Str.Trim = "M" Then
                    V_C_Value = 0
                Else
                    V_C_Value = VALUE_Str.Trim
                End If

            End If

            idex = 0
            idex = InStr(Dstr, "AI")
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + 2 To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                If VALUE_Str.Trim = "M" Then
                    SF_A_Value = 0
                Else
                    SF_A_Value = VALUE_Str.Trim
                End If

            End If
            idex = 0
            idex = InStr(Dstr, "VT")
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + 2 To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                If VALUE_Str.Trim = "M" Then
                    SF_B_Value = 0
                Else
                    SF_B_Value = VALUE_Str.Trim
                End If

            End If
            idex = 0
            idex = InStr(Dstr, "SIG")
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + 3 To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                If VALUE_Str.Trim = "M" Then
                    SF_C_Value = 0
                Else
                    SF_C_Value = VALUE_Str.Trim
                End If
            End If

            idex = 0
            idex = InStr(Dstr, "QD" & Current_SJK)
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + ("QD" & Current_SJK).Length To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                If VALUE_Str.Trim = "M" Then
                    SF1 = 0
                Else
                    SF1 = VALUE_Str.Trim
                End If

            End If
            idex = 0
            idex = InStr(Dstr, "DBSL" & Current_SJK)
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + ("DBSL" & Current_SJK).Length To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                If VALUE_Str.Trim = "M" Then
                    SZ1 = 0
                Else
                    SZ1 = VALUE_Str.Trim
                End If

            End If

            ' Every row written by this method has TAG 1.
            Dim lc As Integer = 1
            CMD = New OleDbCommand
            CMD.Connection = CONN
            ' OleDb binds ? placeholders by position and ignores the @ names, so the AddWithValue
            ' calls must stay in column order. GNM is the literal '37' and takes no parameter.
            ' Variable names do not follow the columns: WD gets the "AI" value, VT the "VT" value
            ' and DMBH the code read after "SJK".
            CMD.CommandText = "insert into   [BW37T]  ([RTU_NO], [TAG], [GNM], [FBSJ], [GCSJ], [SJK], [XJK], [GD], [JD], [GC], [VT], [SIG], [DMBH], [WD], [GCJZ],[QD],[DBSL]) values(?, ? , '37',?,?, ? , ? , ? , ?,? , ? , ? ,?, ? , ?,?,? ) "
            ' A Nothing unit number is sent as an empty string so that the parameter still carries
            ' a value.
            CMD.Parameters.AddWithValue("@RTU_NO", If(RTU(index).NO, ""))
            CMD.Parameters.AddWithValue("@TAG", lc)
            ' Times are passed as strings in the current culture's format, not as DateTime values.
            CMD.Parameters.AddWithValue("@FBSJ", CStr(FBSJ))
            CMD.Parameters.AddWithValue("@GCSJ", CStr(GCSJ))
            CMD.Parameters.AddWithValue("@SJK", I_A_Value)
            CMD.Parameters.AddWithValue("@XJK", I_B_Value)
            CMD.Parameters.AddWithValue("@GD", I_C_Value)
            CMD.Parameters.AddWithValue("@JD", V_A_Value)
            CMD.Parameters.AddWithValue("@GC", V_B_Value)
            CMD.Parameters.AddWithValue("@VT", SF_B_Value)
            CMD.Parameters.AddWithValue("@SIG", SF_C_Value)
            CMD.Parameters.AddWithValue("@DMBH", If(Current_SJK, ""))
            CMD.Parameters.AddWithValue("@WD", SF_A_Value)
            CMD.Parameters.AddWithValue("@GCJZ", V_C_Value)
            CMD.Parameters.AddWithValue("@QD", SF1)
            CMD.Parameters.AddWithValue("@DBSL", SZ1)
            CMD.ExecuteNonQuery()
            CMD.Dispose()
        Catch ex As Exception
            ' Any parse or database failure is only logged, and the message is not retried.
            log.Error(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Here index is a unit number compared with MCU_NO, not an array position. Every matching unit
    ''' is marked online with the current time, and slot 0 of myMCU is never checked.
    ''' </summary>
    Public Sub DO_2F(ByVal index As String, ByVal Dstr As String)
        Try
            For I As Integer = 1 To UBound(myMCU)
                If myMCU(I).MCU_NO = index Then
                    myMCU(I).M_Time = Now
                    myMCU(I).Net_state = "在线"
                End If
            Next

        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub


    Public Sub DO_2E(ByVal index As Integer, ByVal Dstr As String)
        Try
            Dim FBSJ As DateTime
            Dim 电压 As Double
            Dim 温度 As Double
            Dim 信号 As Double

            Dim CMD As OleDbCommand

            Dim Time_str As String
            Dim idex As Integer
            Dim VALUE_Str As String
            Dim I As Integer
            Time_str = Dstr.Substring(0, 12)
            FBSJ = CDate("20" & Time_str.Substring(0, 2) & "-" & Time_str.Substring(2, 2) & "-" & Time_str.Substring(4, 2) & " " & Time_str.Substring(6, 2) & ":" & Time_str.Substring(8, 2) & ":" & Time_str.Substring(10, 2))

            idex = 0
            idex = InStr(Dstr, "AI")
            If idex > 0 Then
                VALUE_Str = ""
                ' Unlike DO_37, an "M" value is not mapped to 0. It fails the Double conversion
                ' and no RTU_2E row is written.
                For I = idex + 2 To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                温度 = VALUE_Str.Trim
            End If

            idex = 0
            idex = InStr(Dstr, "VT")
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + 2 To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                电压 = VALUE_Str.Trim
            End If
            idex = 0
            idex = InStr(Dstr, "SIG")
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + 3 To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                信号 = VALUE_Str.Trim
            End If

            CMD = New OleDbCommand
            CMD.Connection = CONN
            ' Line is always written as '在线' and TAG as 0. The other placeholders bind by position
            ' to the remaining listed columns.
            CMD.CommandText = "insert into [RTU_2E] ([RTU_NO],[Time],[V],[T],[Line],[IP],[Port],[S],[SIG],[TAG]) values(?,?,?,?,'在线',? , ?,?,?,0)"
            CMD.Parameters.AddWithValue("@RTU_NO", If(RTU(index).NO, ""))
            CMD.Parameters.AddWithValue("@Time", CStr(FBSJ))
            CMD.Parameters.AddWithValue("@V", 电压)
            CMD.Parameters.AddWithValue("@T", 温度)
            CMD.Parameters.AddWithValue("@IP", If(RTU(index).NET_IP, ""))
            CMD.Parameters.AddWithValue("@Port", If(RTU(index).NET_Port, ""))
            CMD.Parameters.AddWithValue("@S", If(RTU(index).S, ""))
            CMD.Parameters.AddWithValue("@SIG", 信号)
            CMD.ExecuteNonQuery()
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Here index is converted to an array position in myMCU. Read_Data and Read_SD_Data instead
    ''' search by unit number. The centre number comes from the form-wide RTU_ZXZBH, not from the
    ''' unit, and gets no "01" default.
    ''' </summary>
    Public Sub Test_Data(ByVal index As String)
        Try
            Dim MCU_NO As String
            Dim strTime As String
            strTime = Now.ToString("yyMMddHHmmss")
            ' Chr("&H02") relies on implicit conversion of the hex-literal string to the number 2.
            MCU_NO = myMCU(index).MCU_NO & RTU_ZXZBH & "0451308010" & Chr("&H02") & "0001" & strTime
            ' The frame is 0x01, one byte per payload character, 0x05, then four CRC characters.
            ' Dim sets the upper bound to Length + 5, so a 30-character payload makes a 36-byte
            ' frame.
            Dim ADU(MCU_NO.Length + 5) As Byte
            Dim crc As String
            ' "&H01" is converted implicitly to the byte value 1.
            ADU(0) = "&H01"
            For I As Integer = 1 To MCU_NO.Length
                ' Every payload character must be single-byte. Asc of a wider character exceeds
                ' 255, the Byte assignment overflows, and nothing is sent.
                ADU(I) = Asc(Mid(MCU_NO, I, 1))
            Next
            ADU(MCU_NO.Length + 1) = "&H05"
            ' The CRC is computed from the buffer before its last four slots are filled. Only the
            ' first four characters of the returned string are used.
            crc = CRC16(ADU, 0, MCU_NO.Length + 2)
            ADU(MCU_NO.Length + 2) = Asc(Mid(crc, 1, 1))
            ADU(MCU_NO.Length + 3) = Asc(Mid(crc, 2, 1))
            ADU(MCU_NO.Length + 4) = Asc(Mid(crc, 3, 1))
            ADU(MCU_NO.Length + 5) = Asc(Mid(crc, 4, 1))
            ' TCP and serial are independent. With an address set and the port open, the same
            ' frame goes out on both.
            If myMCU(index).Net_IP <> "" And myMCU(index).Net_Port <> "" Then
                Call myServer.SendData(ADU, myMCU(index).Net_IP, myMCU(index).Net_Port)
            End If
            If SerialPort1.IsOpen Then
                SerialPort1.Write(ADU, 0, ADU.Length)
            End If
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try

    End Sub
    Public Sub Read_SD_Data(ByVal index As String, ByVal SD As String, ByVal JG As String, ByVal DH As String)
        Try
            Dim MCU_NO As String
            Dim strTime As String
            Dim ADU() As Byte
            Dim crc As String
            Dim KS As Integer
            For I As Integer = 1 To UBound(myMCU)
                If myMCU(I).MCU_NO = index Then

                    strTime = Now.ToString("yyMMddHHmmss")
                    ' A blank centre number defaults to "01", and the default is written back into
                    ' myMCU, so later sends see it too.
                    If myMCU(I).MCU_ZXZBH = "" Then
                        myMCU(I).MCU_ZXZBH = "01"
                    End If
                    ' KS is the character count of the data part after 0x02, sent as two hex
                    ' digits. This expression must match the tail appended on the next line. For
                    ' example, SD "1", JG "5" and DH "10" give 4+12+1+1+3+1+1+2 = 25, sent as
                    ' "19". The count must stay at most 255 so that X2 gives exactly two digits.
                    KS = ("ffff" & strTime & SD & Chr("&H20") & "DRN" & JG & Chr("&H20") & DH).Length
                    MCU_NO = myMCU(I).MCU_NO & myMCU(I).MCU_ZXZBH & "04513880" & KS.ToString("X2") & Chr("&H02") & "ffff" & strTime & SD & Chr("&H20") & "DRN" & JG & Chr("&H20") & DH

                    ReDim ADU(MCU_NO.Length + 5)
                    ADU(0) = "&H01"
                    For J As Integer = 1 To MCU_NO.Length
                        ADU(J) = Asc(Mid(MCU_NO, J, 1))
                    Next
                    ADU(MCU_NO.Length + 1) = "&H05"
                    crc = CRC16(ADU, 0, MCU_NO.Length + 2)
                    ADU(MCU_NO.Length + 2) = Asc(Mid(crc, 1, 1))
                    ADU(MCU_NO.Length + 3) = Asc(Mid(crc, 2, 1))
                    ADU(MCU_NO.Length + 4) = Asc(Mid(crc, 3, 1))
                    ADU(MCU_NO.Length + 5) = Asc(Mid(crc, 4, 1))
                    If myMCU(I).Net_IP <> "" And myMCU(I).Net_Port <> "" Then
                        Call myServer.SendData(ADU, myMCU(I).Net_IP, myMCU(I).Net_Port)
                    End If
                    If SerialPort1.IsOpen Then
                        SerialPort1.Write(ADU, 0, ADU.Length)
                    End If
                    ' Only the first unit with this number gets the command, unlike DO_2F, which
                    ' updates every match.
                    Exit For
                End If

            Next
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub
    Public Sub Read_Data(ByVal index As String)


        Try

            Dim MCU_NO As String
            Dim strTime As String
            Dim ADU() As Byte
            Dim crc As String
            For I As Integer = 1 To UBound(myMCU)
                If myMCU(I).MCU_NO = index Then
                    strTime = Now.ToString("yyMMddHHmmss")
                    If myMCU(I).MCU_ZXZBH = "" Then
                        myMCU(I).MCU_ZXZBH = "01"
                    End If
                    ' Apart from the unit number, centre number and current local time, the header
                    ' and body are fixed.
                    MCU_NO = myMCU(I).MCU_NO & myMCU(I).MCU_ZXZBH & "0451378010" & Chr("&H02") & "0001" & strTime

                    ReDim ADU(MCU_NO.Length + 5)
                    ADU(0) = "&H01"
                    For J As Integer = 1 To MCU_NO.Length
                        ADU(J) = Asc(Mid(MCU_NO, J, 1))
                    Next
                    ADU(MCU_NO.Length + 1) = "&H05"
                    crc = CRC16(ADU, 0, MCU_NO.Length + 2)
                    ADU(MCU_NO.Length + 2) = Asc(Mid(crc, 1, 1))
                    ADU(MCU_NO.Length + 3) = Asc(Mid(crc, 2, 1))
                    ADU(MCU_NO.Length + 4) = Asc(Mid(crc, 3, 1))
                    ADU(MCU_NO.Length + 5) = Asc(Mid(crc, 4, 1))
                    If myMCU(I).Net_IP <> "" And myMCU(I).Net_Port <> "" Then
                        Call myServer.SendData(ADU, myMCU(I).Net_IP, myMCU(I).Net_Port)
                    End If
                    If SerialPort1.IsOpen Then
                        SerialPort1.Write(ADU, 0, ADU.Length)
                    End If
                    Exit For
                End If

            Next
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try

    End Sub

End Class
