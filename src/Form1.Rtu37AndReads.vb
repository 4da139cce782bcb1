' Turns text records from remote units into database rows, marks matching units online, and builds
' request frames that go back to units. DO_37 and DO_2E read a leading 12-digit timestamp and
' space-terminated values that follow key prefixes, then insert one row through the shared CONN
' connection with positional OleDb parameters. DO_2F updates only in-memory state in myMCU.
' Test_Data, Read_SD_Data and Read_Data build the same frame: &H1, the ASCII text, &H5, then four
' CRC characters from CRC16. Each frame goes to myServer when the unit has an IP and port, and to
' SerialPort1 when it is open. Every method catches its own exceptions and logs them through log,
' so callers never see a failure.
Imports System.Threading
Imports System.Data.OleDb
Imports System.IO.Ports
Imports microsoft.VisualBasic

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "数据处理"

    ''' <summary>
    ''' Reads two timestamps and up to twelve numbers from one record, then writes a single BW37T
    ''' row for RTU(index). Dstr must start with a 12-character timestamp. RTU(index) must exist,
    ''' and CONN must be an open connection. Any exception is caught and logged. That includes a bad
    ''' date, a non-numeric value or a missing row in RTU. In that case nothing is inserted. Keys
    ''' that are absent leave their Double at 0.
    ''' </summary>
    Public Sub DO_37(ByVal index As Integer, ByVal Dstr As String)
        Try
            Dim FBSJ, GCSJ As DateTime
            Dim Time_str As String
            Dim DC_QD As Double
            Dim DC_DBSL As Double
            Dim CMD As OleDbCommand

            ' The first 12 characters are read as yyMMddHHmmss, and "20" is prefixed to the year.
            ' Building a yyyy-MM-dd HH:mm:ss string lets CDate parse it without depending on the
            ' culture's date order.
            Time_str = Dstr.Substring(0, 12)
            FBSJ = CDate("20" & Time_str.Substring(0, 2) & "-" & Time_str.Substring(2, 2) & "-" & Time_str.Substring(4, 2) & " " & Time_str.Substring(6, 2) & ":" & Time_str.Substring(8, 2) & ":" & Time_str.Substring(10, 2))

            ' InStr gives the 1-based position of the first T. Adding 2 as a 0-based start skips
            ' one character after "TT", and the next 10 characters are read as yyMMddHHmm. GCSJ
            ' therefore always has zero seconds. Substring throws if fewer than 10 characters
            ' follow.
            Time_str = Dstr.Substring(InStr(Dstr, "TT") + 2, 10)
            GCSJ = CDate("20" & Time_str.Substring(0, 2) & "-" & Time_str.Substring(2, 2) & "-" & Time_str.Substring(4, 2) & " " & Time_str.Substring(6, 2) & ":" & Time_str.Substring(8, 2))

            Dim DC_DMBM As String
            Dim idex As Integer = 0
            Dim VALUE_Str As String
            Dim I As Integer
            Dim DC_SJK, DC_XJK, DC_GD, DC_JD, DC_GC, DC_GCJZ, DC_WD, DC_VT, DC_SIG As Double

            idex = 0
            ' The code after "SJK" is read with no skipped character, up to and including the
            ' first space, then trimmed. For the text "SJKAB 1.5 ", DC_DMBM becomes "AB". The
            ' keyed search then finds "SJKAB", skips the space and reads "1.5 ", so DC_SJK is 1.5.
            idex = InStr(Dstr, "SJK")
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + 2 To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                DC_DMBM = VALUE_Str.Trim
            End If

            idex = 0
            ' If there is no "SJK" field, DC_DMBM stays Nothing and this and the following
            ' keyed searches use the bare prefix. InStr finds only the first occurrence of each
            ' key.
            idex = InStr(Dstr, "SJK" & DC_DMBM)
            If idex > 0 Then
                VALUE_Str = ""
                ' InStr is 1-based and Substring is 0-based, so adding the key length lands one
                ' character past the key and skips the separator. The value ends at a space or at
                ' the end of the text.
                For I = idex + ("SJK" & DC_DMBM).Length To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                ' "M" is stored as 0. Any other text goes through VB's implicit String-to-Double
                ' conversion. An empty or non-numeric value throws, which drops the whole record
                ' into the Catch. An empty value occurs when the key ends the text.
                If VALUE_Str.Trim = "M" Then
                    DC_SJK = 0
                Else
                    DC_SJK = VALUE_Str.Trim
                End If

            End If
            idex = 0
            idex = InStr(Dstr, "XJK" & DC_DMBM)
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + ("XJK" & DC_DMBM).Length To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                If VALUE_Str.Trim = "M" Then
                    DC_XJK = 0
                Else
                    DC_XJK = VALUE_Str.Trim
                End If

            End If
            idex = 0
            idex = InStr(Dstr, "GD" & DC_DMBM)
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + ("GD" & DC_DMBM).Length To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                If VALUE_Str.Trim = "M" Then
                    DC_GD = 0
                Else
                    DC_GD = VALUE_Str.Trim
                End If

            End If
            idex = 0
            idex = InStr(Dstr, "JD" & DC_DMBM)
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + ("JD" & DC_DMBM).Length To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                If VALUE_Str.Trim = "M" Then
                    DC_JD = 0
                Else
                    DC_JD = VALUE_Str.Trim
                End If

            End If
            idex = 0
            idex = InStr(Dstr, "GC" & DC_DMBM)
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + ("GC" & DC_DMBM).Length To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                If VALUE_Str.Trim = "M" Then
                    DC_GC = 0
                Else
                    DC_GC = VALUE_Str.Trim
                End If

            End If
            idex = 0
            ' This is an unkeyed search: the code is not appended here, nor for AI, VT and SIG.
            ' Adding 4 skips one character after "GCJZ", as adding 2 and 3 do for the shorter keys
            ' below.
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
                    DC_GCJZ = 0
                Else
                    DC_GCJZ = VALUE_Str.Trim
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
                    DC_WD = 0
                Else
                    DC_WD = VALUE_Str.Trim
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
                    DC_VT = 0
                Else
                    DC_VT = VALUE_Str.Trim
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
                    DC_SIG = 0
                Else
                    DC_SIG = VALUE_Str.Trim
                End If
            End If

            idex = 0
            ' QD and DBSL go back to the keyed form, so both depend on the code read after "SJK".
            idex = InStr(Dstr, "QD" & DC_DMBM)
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + ("QD" & DC_DMBM).Length To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                If VALUE_Str.Trim = "M" Then
                    DC_QD = 0
                Else
                    DC_QD = VALUE_Str.Trim
                End If

            End If
            idex = 0
            idex = InStr(Dstr, "DBSL" & DC_DMBM)
            If idex > 0 Then
                VALUE_Str = ""
                For I = idex + ("DBSL" & DC_DMBM).Length To Dstr.Length - 1
                    VALUE_Str = VALUE_Str & Dstr.Substring(I, 1)
                    If Dstr.Substring(I, 1) = " " Then
                        Exit For
                    End If
                Next
                If VALUE_Str.Trim = "M" Then
                    DC_DBSL = 0
                Else
                    DC_DBSL = VALUE_Str.Trim
                End If

            End If

            CMD = New OleDbCommand
            CMD.Connection = CONN
            ' OleDb binds ? placeholders by position and ignores the @ names, so the AddWithValue
            ' calls must stay in column order. GNM is the literal '37' and takes no parameter.
            ' WD gets the "AI" value and DMBH the code read after "SJK".
            CMD.CommandText = "insert into   [BW37T]  ([RTU_NO], [TAG], [GNM], [FBSJ], [GCSJ], [SJK], [XJK], [GD], [JD], [GC], [VT], [SIG], [DMBH], [WD], [GCJZ],[QD],[DBSL]) values(?, ? , '37',?,?, ? , ? , ? , ?,? , ? , ? ,?, ? , ?,?,? ) "
            ' If RTU(index).NO is Nothing, an empty string is sent instead. TAG is always 1 for
            ' rows written here.
            CMD.Parameters.AddWithValue("@RTU_NO", If(RTU(index).NO, ""))
            CMD.Parameters.AddWithValue("@TAG", 1)
            ' Both times are sent as text made by CStr, so their format follows the current
            ' culture.
            CMD.Parameters.AddWithValue("@FBSJ", CStr(FBSJ))
            CMD.Parameters.AddWithValue("@GCSJ", CStr(GCSJ))
            CMD.Parameters.AddWithValue("@SJK", DC_SJK)
            CMD.Parameters.AddWithValue("@XJK", DC_XJK)
            CMD.Parameters.AddWithValue("@GD", DC_GD)
            CMD.Parameters.AddWithValue("@JD", DC_JD)
            CMD.Parameters.AddWithValue("@GC", DC_GC)
            CMD.Parameters.AddWithValue("@VT", DC_VT)
            CMD.Parameters.AddWithValue("@SIG", DC_SIG)
            CMD.Parameters.AddWithValue("@DMBH", If(DC_DMBM, ""))
            CMD.Parameters.AddWithValue("@WD", DC_WD)
            CMD.Parameters.AddWithValue("@GCJZ", DC_GCJZ)
            CMD.Parameters.AddWithValue("@QD", DC_QD)
            CMD.Parameters.AddWithValue("@DBSL", DC_DBSL)
            CMD.ExecuteNonQuery()
            CMD.Dispose()
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Every unit numbered mcu_no is marked online with the current time, and slot 0 of myMCU is
    ''' never checked.
    ''' </summary>
    Public Sub DO_2F(ByVal mcu_no As String, ByVal Dstr As String)
        Try
            For I As Integer = 1 To UBound(myMCU)
                If myMCU(I).MCU_NO = mcu_no Then
                    myMCU(I).M_Time = Now
                    myMCU(I).Net_state = "在线"
                End If
            Next

        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Stores the AI, VT and SIG values of a record as temperature, voltage and signal in one
    ''' RTU_2E row. Connection details are taken from RTU(index). There is no "M" mapping here. Any
    ''' non-numeric value fails the implicit conversion, so the row is not written and the error is
    ''' logged.
    ''' </summary>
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
            ' The timestamp is decoded the same way as in DO_37: yyMMddHHmmss with "20" prefixed
            ' to the year.
            Time_str = Dstr.Substring(0, 12)
            FBSJ = CDate("20" & Time_str.Substring(0, 2) & "-" & Time_str.Substring(2, 2) & "-" & Time_str.Substring(4, 2) & " " & Time_str.Substring(6, 2) & ":" & Time_str.Substring(8, 2) & ":" & Time_str.Substring(10, 2))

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
            ' [Line] is the literal '在线' and [TAG] the literal 0, so only eight placeholders are
            ' bound. The AddWithValue calls below must stay in column order: RTU_NO, Time, V, T,
            ' IP, Port, S, SIG.
            CMD.CommandText = "insert into [RTU_2E] ([RTU_NO],[Time],[V],[T],[Line],[IP],[Port],[S],[SIG],[TAG]) values(?,?,?,?,'在线',? , ?,?,?,0)"
            CMD.Parameters.AddWithValue("@RTU_NO", If(RTU(index).NO, ""))
            CMD.Parameters.AddWithValue("@Time", CStr(FBSJ))
            CMD.Parameters.AddWithValue("@V", 电压)
            CMD.Parameters.AddWithValue("@T", 温度)
            ' IP, Port and S come from the RTU entry, not from the record. Nothing is replaced
            ' with an empty string.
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
    ''' Builds and sends one frame for myMCU(index). The String index is converted to an Integer by
    ''' VB before the array lookup. Unlike Read_Data, the station part comes from RTU_ZXZBH rather
    ''' than the unit's own MCU_ZXZBH, and no default is filled in.
    ''' </summary>
    Public Sub Test_Data(ByVal index As String)
        Try
            Dim SendStr As String
            Dim strTime As String
            strTime = Now.ToString("yyMMddHHmmss")
            ' Layout is unit number, station number, fixed text, &H2, "0001", then the current
            ' time as yyMMddHHmmss.
            SendStr = myMCU(index).MCU_NO & RTU_ZXZBH & "0451308010" & Chr(&H2) & "0001" & strTime
            ' Dim with upper bound Length+5 gives Length+6 bytes. For a 30-character SendStr that
            ' is indices 0 to 35: &H1 at 0, the text at 1 to 30, &H5 at 31 and the CRC at 32 to
            ' 35.
            Dim ADU(SendStr.Length + 5) As Byte
            Dim crc As String
            ADU(0) = &H1
            For I As Integer = 1 To SendStr.Length
                ADU(I) = Asc(Mid(SendStr, I, 1))
            Next
            ADU(SendStr.Length + 1) = &H5
            ' CRC16 is given the buffer from index 0 with count Length+2, which covers &H1, the
            ' text and &H5. Its first four characters are stored as ASCII bytes.
            crc = CRC16(ADU, 0, SendStr.Length + 2)
            ADU(SendStr.Length + 2) = Asc(Mid(crc, 1, 1))
            ADU(SendStr.Length + 3) = Asc(Mid(crc, 2, 1))
            ADU(SendStr.Length + 4) = Asc(Mid(crc, 3, 1))
            ADU(SendStr.Length + 5) = Asc(Mid(crc, 4, 1))
            ' VB compares a Nothing string equal to "", so a missing IP or port skips the network
            ' send. The serial write below is independent, so a frame can go out on both channels
            ' or on neither.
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
    ''' <summary>
    ''' Sends a request frame whose body carries SD, JG and DH to the first myMCU entry matching
    ''' mcu_no. Nothing is sent when no entry matches.
    ''' </summary>
    Public Sub Read_SD_Data(ByVal mcu_no As String, ByVal SD As String, ByVal JG As String, ByVal DH As String)
        Try
            Dim SendStr As String
            Dim strTime As String
            Dim ADU() As Byte
            Dim crc As String
            Dim KS As Integer
            For I As Integer = 1 To UBound(myMCU)
                If myMCU(I).MCU_NO = mcu_no Then

                    strTime = Now.ToString("yyMMddHHmmss")
                    ' An empty station number is replaced with "01". The replacement is stored
                    ' back into myMCU, so later calls see "01" too.
                    If myMCU(I).MCU_ZXZBH = "" Then
                        myMCU(I).MCU_ZXZBH = "01"
                    End If
                    ' KS is the length of the body that follows &H2, written below as two
                    ' uppercase hex digits. With SD "A", JG "5" and DH "1" the body is
                    ' 4+12+1+1+3+1+1+1 = 24 characters, so "18" is sent. Bodies longer than 255
                    ' characters give three or more hex digits.
                    KS = ("ffff" & strTime & SD & Chr(&H20) & "DRN" & JG & Chr(&H20) & DH).Length
                    SendStr = myMCU(I).MCU_NO & myMCU(I).MCU_ZXZBH & "04513880" & KS.ToString("X2") & Chr(&H2) & "ffff" & strTime & SD & Chr(&H20) & "DRN" & JG & Chr(&H20) & DH

                    ' The frame is built exactly as in Test_Data, with ReDim sizing the buffer for
                    ' this SendStr.
                    ReDim ADU(SendStr.Length + 5)
                    ADU(0) = &H1
                    For J As Integer = 1 To SendStr.Length
                        ADU(J) = Asc(Mid(SendStr, J, 1))
                    Next
                    ADU(SendStr.Length + 1) = &H5
                    crc = CRC16(ADU, 0, SendStr.Length + 2)
                    ADU(SendStr.Length + 2) = Asc(Mid(crc, 1, 1))
                    ADU(SendStr.Length + 3) = Asc(Mid(crc, 2, 1))
                    ADU(SendStr.Length + 4) = Asc(Mid(crc, 3, 1))
                    ADU(SendStr.Length + 5) = Asc(Mid(crc, 4, 1))
                    If myMCU(I).Net_IP <> "" And myMCU(I).Net_Port <> "" Then
                        Call myServer.SendData(ADU, myMCU(I).Net_IP, myMCU(I).Net_Port)
                    End If
                    If SerialPort1.IsOpen Then
                        SerialPort1.Write(ADU, 0, ADU.Length)
                    End If
                    ' The loop stops at the first match. DO_2F, by contrast, updates every entry
                    ' with the same number.
                    Exit For
                End If

            Next
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sends a fixed read request, stamped with the current time, to the first myMCU entry whose
    ''' number matches. The unit's own station number is used, defaulting to "01".
    ''' </summary>
    Public Sub Read_Data(ByVal mcu_no As String)


        Try

            Dim SendStr As String
            Dim strTime As String
            Dim ADU() As Byte
            Dim crc As String
            For I As Integer = 1 To UBound(myMCU)
                If myMCU(I).MCU_NO = mcu_no Then
                    strTime = Now.ToString("yyMMddHHmmss")
                    If myMCU(I).MCU_ZXZBH = "" Then
                        myMCU(I).MCU_ZXZBH = "01"
                    End If
                    ' Unlike Read_SD_Data, the text carries no length field. The body after &H2 is
                    ' always "0001" plus the 12-digit time.
                    SendStr = myMCU(I).MCU_NO & myMCU(I).MCU_ZXZBH & "0451378010" & Chr(&H2) & "0001" & strTime

                    ReDim ADU(SendStr.Length + 5)
                    ADU(0) = &H1
                    For J As Integer = 1 To SendStr.Length
                        ADU(J) = Asc(Mid(SendStr, J, 1))
                    Next
                    ADU(SendStr.Length + 1) = &H5
                    crc = CRC16(ADU, 0, SendStr.Length + 2)
                    ADU(SendStr.Length + 2) = Asc(Mid(crc, 1, 1))
                    ADU(SendStr.Length + 3) = Asc(Mid(crc, 2, 1))
                    ADU(SendStr.Length + 4) = Asc(Mid(crc, 3, 1))
                    ADU(SendStr.Length + 5) = Asc(Mid(crc, 4, 1))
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
