' Turns the text of two kinds of station reports into database rows over the shared OleDb
' connection CONN. DO_32 reads one set of keyed readings from a report, using a code found right
' after the SJK key as a suffix for most other keys, and inserts one row into BW. DO_38 reads a
' series of readings for each matching sensor in MCU_SEN, spaces them a fixed number of minutes
' apart from the observation time, and writes each one to s_data_38. WD rows are updated in place
' rather than duplicated. Both methods catch and log every exception without rethrowing it, and
' they stop at the first error.
Imports System.IO.Ports
Imports System.Data.OleDb
Imports System.Management
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class Form1
    Inherits Form


    ''' <summary>
    ''' Parses one function code 32 report and inserts it into BW with GNM '32'; index selects the
    ''' RTU entry whose NO is stored as RTUNO. Each value is the text after its key up to the next
    ''' space, where "M" means missing and becomes 0.
    ''' </summary>
    Sub DO_32(ByVal index As Integer, ByVal Dstr As String)

        ' Readings whose key is absent keep their default 0, so a missing key and an "M" both
        ' store 0.
        Dim DC_SJK, DC_XJK, DC_GD, DC_JD, DC_GC, DC_VT, DC_SIG As Double
        Dim DC_GCJZ As Double, DC_DMBM As String, DC_WD As Double, DC_QD, DC_DBSL As Double
        Dim i As Integer
        Dim STR$
        ' TAG is stored as 1 unless the level check below marks the row 0.
        Dim DC_TAG As Integer
        Dim CMD As OleDbCommand

        Dim FBSJ As DateTime
        Dim GCSJ As DateTime
        Try
            DC_TAG = 1
            STR = Dstr.Substring(0, 12)
            ' The first 12 characters are read as yyMMddHHmmss, two digits each, with "20"
            ' prefixed to the year; a shorter or non-numeric prefix throws, and the report is
            ' logged and dropped.
            FBSJ = CDate("20" & STR.Substring(0, 2) & "-" & STR.Substring(2, 2) & "-" & STR.Substring(4, 2) & " " & STR.Substring(6, 2) & ":" & STR.Substring(8, 2) & ":" & STR.Substring(10, 2))
            ' InStr is 1-based and Substring 0-based, so starting at InStr + 2 skips both key
            ' letters and one separator after them. The 10 characters read are yyMMddHHmm, giving
            ' an observation time with zero seconds.
            STR = Dstr.Substring(InStr(Dstr, "TT") + 2, 10)
            GCSJ = CDate("20" & STR.Substring(0, 2) & "-" & STR.Substring(2, 2) & "-" & STR.Substring(4, 2) & " " & STR.Substring(6, 2) & ":" & STR.Substring(8, 2))
            i = 0
            ' Unlike the value loops below, this loop starts right after the three key letters, so
            ' the characters attached to SJK form the code; for "SJK10 3.5" the code is "10".
            i = InStr(Dstr, "SJK")
            If i > 0 Then
                STR = ""
                ' Characters are collected up to and including the first space, or to the end of
                ' the report.
                For K As Integer = i + 2 To Dstr.Length - 1
                    STR = STR & Dstr.Substring(K, 1)
                    If Dstr.Substring(K, 1) = " " Then
                        Exit For
                    End If
                Next
                ' When there is no SJK key, DC_DMBM stays Nothing. It is then stored as an empty
                ' string, and the suffixed keys below are searched without a code.
                DC_DMBM = STR.Trim
            End If
            i = 0
            ' Searching for the key together with its code picks this station's value. The loop
            ' starts at InStr plus the key length, which in 0-based terms skips the key and one
            ' separator, so "SJK10 3.5 " yields "3.5".
            i = InStr(Dstr, "SJK" & DC_DMBM)
            If i > 0 Then
                STR = ""
                For K As Integer = i + ("SJK" & DC_DMBM).Length To Dstr.Length - 1
                    STR = STR & Dstr.Substring(K, 1)
                    If Dstr.Substring(K, 1) = " " Then
                        Exit For
                    End If
                Next
                ' "M" marks a missing reading and stores 0. Any other text that CDbl cannot
                ' convert throws, so the whole report is logged and nothing is inserted.
                If STR.Trim = "M" Then
                    DC_SJK = 0
                Else
                    DC_SJK = CDbl(STR.Trim)
                End If
            End If
            i = 0
            i = InStr(Dstr, "XJK" & DC_DMBM)
            If i > 0 Then
                STR = ""
                For K As Integer = i + ("XJK" & DC_DMBM).Length To Dstr.Length - 1
                    STR = STR & Dstr.Substring(K, 1)
                    If Dstr.Substring(K, 1) = " " Then
                        Exit For
                    End If
                Next
                If STR.Trim = "M" Then
                    DC_XJK = 0
                Else
                    DC_XJK = CDbl(STR.Trim)
                End If
            End If
            i = 0
            i = InStr(Dstr, "GD" & DC_DMBM)
            If i > 0 Then
                STR = ""
                For K As Integer = i + ("GD" & DC_DMBM).Length To Dstr.Length - 1
                    STR = STR & Dstr.Substring(K, 1)
                    If Dstr.Substring(K, 1) = " " Then
                        Exit For
                    End If
                Next
                If STR.Trim = "M" Then
                    DC_GD = 0
                Else
                    DC_GD = CDbl(STR.Trim)
                End If
            End If
            i = 0
            i = InStr(Dstr, "JD" & DC_DMBM)
            If i > 0 Then
                STR = ""
                For K As Integer = i + ("JD" & DC_DMBM).Length To Dstr.Length - 1
                    STR = STR & Dstr.Substring(K, 1)
                    If Dstr.Substring(K, 1) = " " Then
                        Exit For
                    End If
                Next
                If STR.Trim = "M" Then
                    DC_JD = 0
                Else
                    DC_JD = CDbl(STR.Trim)
                End If
            End If
            i = 0
            i = InStr(Dstr, "GC" & DC_DMBM)
            If i > 0 Then
                STR = ""
                For K As Integer = i + ("GC" & DC_DMBM).Length To Dstr.Length - 1
                    STR = STR & Dstr.Substring(K, 1)
                    If Dstr.Substring(K, 1) = " " Then
                        Exit For
                    End If
                Next
                If STR.Trim = "M" Then
                    DC_GC = 0
                Else
                    DC_GC = CDbl(STR.Trim)
                End If
            End If
            i = 0
            ' GCJZ, AI, VT and SIG are searched without the code suffix, and each loop start again
            ' skips the key and one separator character.
            i = InStr(Dstr, "GCJZ")
            If i > 0 Then
                STR = ""
                For K As Integer = i + 4 To Dstr.Length - 1
                    STR = STR & Dstr.Substring(K, 1)
                    If Dstr.Substring(K, 1) = " " Then
                        Exit For
                    End If
                Next
                If STR.Trim = "M" Then
                    DC_GCJZ = 0
                Else
                    DC_GCJZ = CDbl(STR.Trim)
                End If
            End If
            i = 0
            ' The value after AI is kept in DC_WD and stored in the WD column.
            i = InStr(Dstr, "AI")
            If i > 0 Then
                STR = ""
                For K As Integer = i + 2 To Dstr.Length - 1
                    STR = STR & Dstr.Substring(K, 1)
                    If Dstr.Substring(K, 1) = " " Then
                        Exit For
                    End If
                Next
                If STR.Trim = "M" Then
                    DC_WD = 0
                Else
                    DC_WD = CDbl(STR.Trim)
                End If
            End If
            i = 0
            i = InStr(Dstr, "VT")
            If i > 0 Then
                STR = ""
                For K As Integer = i + 2 To Dstr.Length - 1
                    STR = STR & Dstr.Substring(K, 1)
                    If Dstr.Substring(K, 1) = " " Then
                        Exit For
                    End If
                Next
                If STR.Trim = "M" Then
                    DC_VT = 0
                Else
                    DC_VT = CDbl(STR.Trim)
                End If
            End If
            i = 0
            i = InStr(Dstr, "SIG")
            If i > 0 Then
                STR = ""
                For K As Integer = i + 3 To Dstr.Length - 1
                    STR = STR & Dstr.Substring(K, 1)
                    If Dstr.Substring(K, 1) = " " Then
                        Exit For
                    End If
                Next
                If STR.Trim = "M" Then
                    DC_SIG = 0
                Else
                    DC_SIG = CDbl(STR.Trim)
                End If
            End If
            i = 0
            ' QD and DBSL go back to the code-suffixed keys, like SJK through GC.
            i = InStr(Dstr, "QD" & DC_DMBM)
            If i > 0 Then
                STR = ""
                For K As Integer = i + ("QD" & DC_DMBM).Length To Dstr.Length - 1
                    STR = STR & Dstr.Substring(K, 1)
                    If Dstr.Substring(K, 1) = " " Then
                        Exit For
                    End If
                Next
                If STR.Trim = "M" Then
                    DC_QD = 0
                Else
                    DC_QD = CDbl(STR.Trim)
                End If
            End If
            i = 0
            i = InStr(Dstr, "DBSL" & DC_DMBM)
            If i > 0 Then
                STR = ""
                For K As Integer = i + ("DBSL" & DC_DMBM).Length To Dstr.Length - 1
                    STR = STR & Dstr.Substring(K, 1)
                    If Dstr.Substring(K, 1) = " " Then
                        Exit For
                    End If
                Next
                If STR.Trim = "M" Then
                    DC_DBSL = 0
                Else
                    DC_DBSL = CDbl(STR.Trim)
                End If
            End If
            ' A reading above 99 in SJK, XJK or GD marks the row with TAG 0; for example, SJK
            ' 120.5 gives TAG 0, while SJK 99 keeps TAG 1.
            If DC_SJK > 99 Or DC_XJK > 99 Or DC_GD > 99 Then
                DC_TAG = 0
            End If
            CMD = New OleDbCommand
            CMD.Connection = CONN

            ' OleDb binds "?" placeholders by position, so the AddWithValue calls below must
            ' follow the column order. GNM is supplied as the literal '32' between TAG and FBSJ.
            CMD.CommandText = "insert into   BW  " _
                                & "([RTUNO], [TAG], [GNM], [FBSJ], [GCSJ], [SJK], [XJK], [GD], [JD], [GC], " _
                & "[VT], [SIG], [DMBM], [WD], [GCJZ],[QD],[DBSL]) values(?, ? , '32',?,?, " _
                & "? , ? , ? , ?,? , ? , ? ,?, ? , ?,?,? ) "
            ' Appending "" turns a Nothing NO into an empty string instead of a null parameter.
            CMD.Parameters.AddWithValue("?", RTU(index).NO & "")
            CMD.Parameters.AddWithValue("?", DC_TAG)
            ' Both times are sent as text produced by CStr, so their format follows the current
            ' culture's date settings.
            CMD.Parameters.AddWithValue("?", CStr(FBSJ))
            CMD.Parameters.AddWithValue("?", CStr(GCSJ))
            CMD.Parameters.AddWithValue("?", DC_SJK)
            CMD.Parameters.AddWithValue("?", DC_XJK)
            CMD.Parameters.AddWithValue("?", DC_GD)
            CMD.Parameters.AddWithValue("?", DC_JD)
            CMD.Parameters.AddWithValue("?", DC_GC)
            CMD.Parameters.AddWithValue("?", DC_VT)
            CMD.Parameters.AddWithValue("?", DC_SIG)
            CMD.Parameters.AddWithValue("?", DC_DMBM & "")
            CMD.Parameters.AddWithValue("?", DC_WD)
            CMD.Parameters.AddWithValue("?", DC_GCJZ)
            CMD.Parameters.AddWithValue("?", DC_QD)
            CMD.Parameters.AddWithValue("?", DC_DBSL)

            CMD.ExecuteNonQuery()
            CMD.Dispose()

        Catch ex As Exception
            ' Any failure, from a short report to a failed insert, is only logged; the caller is
            ' not told and no row is written.
            log.Error(ex.ToString)
        Finally
            ' CMD is still Nothing when parsing failed before the command was created, which is
            ' why it is checked here.
            If CMD IsNot Nothing Then CMD.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Parses a function code 38 report into s_data_38. A report can carry several readings per
    ''' sensor, taken DRN minutes apart.
    ''' </summary>
    Sub DO_38(ByVal mcu_no As String, ByVal Dstr As String)
        Me.Tag = 1
        Dim i As Integer
        Dim STR As String, NUM As Integer
        Dim CMD As OleDbCommand

        Dim FBSJ As DateTime
        Dim GCSJ As DateTime
        Try
            ' The send and observation times are read exactly as in DO_32, including the separator
            ' skipped after TT.
            STR = Dstr.Substring(0, 12)
            FBSJ = CDate("20" & STR.Substring(0, 2) & "-" & STR.Substring(2, 2) & "-" & STR.Substring(4, 2) & " " & STR.Substring(6, 2) & ":" & STR.Substring(8, 2) & ":" & STR.Substring(10, 2))
            STR = Dstr.Substring(InStr(Dstr, "TT") + 2, 10)
            GCSJ = CDate("20" & STR.Substring(0, 2) & "-" & STR.Substring(2, 2) & "-" & STR.Substring(4, 2) & " " & STR.Substring(6, 2) & ":" & STR.Substring(8, 2))

            i = 0
            ' DRN gives the interval in minutes between successive readings of a sensor. Without
            ' it, NUM stays 0 and every reading gets the observation time.
            i = InStr(Dstr, "DRN")
            If i > 0 Then
                STR = ""
                ' The loop starts directly after "DRN", and Val reads only the leading number, so
                ' "DRN05 " gives 5.
                For K As Integer = i + 2 To Dstr.Length - 1
                    STR = STR & Dstr.Substring(K, 1)
                    If Dstr.Substring(K, 1) = " " Then
                        Exit For
                    End If
                Next
                NUM = Val(STR.Trim)
            End If

            Dim ARR() As String
            Dim DD() As String
            Dim ss As String
            ' The loop starts at 1, so MCU_SEN(0) is never read, and only sensors whose MCU_NO
            ' equals mcu_no are handled.
            For Z As Integer = 1 To UBound(MCU_SEN)

                If MCU_SEN(Z).MCU_NO = mcu_no Then
                    ' The part of MCU_Index after its first "-" is the key prefix, and the
                    ' sensor's MCU_DH is appended to it; a prefix "LDJD" with MCU_DH "0101"
                    ' searches for "LDJD0101". An MCU_Index without "-" makes ARR(1) throw, which
                    ' ends the whole report.
                    ARR = MCU_SEN(Z).MCU_Index.Split("-")
                    i = InStr(Dstr, ARR(1) & MCU_SEN(Z).MCU_DH)
                    If i > 0 Then '@LDJD0101    3.3762V
                        ' This takes everything after the key plus one separator character to the
                        ' end of the report; the readings end at the next key below.
                        STR = Dstr.Substring(i + Len(ARR(1) & MCU_SEN(Z).MCU_DH), Dstr.Length - i - Len(ARR(1) & MCU_SEN(Z).MCU_DH))
                        ' Trimming and splitting with RemoveEmptyEntries lets any run of spaces
                        ' separate readings, so "3.3762V   3.3801V" gives two tokens.
                        STR = STR.Trim
                        DD = STR.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                        ' ss holds the time of the current reading as text, starting at the
                        ' observation time.
                        ss = GCSJ
                        For Y As Integer = 0 To UBound(DD)
                            ' A token that begins with a letter, other than the "M" of a missing
                            ' reading, is the next field's key.
                            If DD(Y) <> "M" And Char.IsLetter(DD(Y), 0) Then Exit For
                            ' Val keeps only the leading number, so the token "3.3762V" stores
                            ' 3.3762.
                            If DD(Y) <> "M" Then
                                MCU_SEN(Z).M_FBSJ = FBSJ
                                MCU_SEN(Z).D_Time = ss
                                ' WD readings are upserted. A select on sensor and time decides
                                ' between update and insert, so a repeated report does not
                                ' duplicate them.
                                If ARR(1) = "WD" Then
                                    MCU_SEN(Z).D_WD = Val(DD(Y))
                                    CM = New OleDbCommand
                                    CM.CommandText = "select * from  [s_data_38] where [MCU_NO]=? and [MCU_MK]=? and [MCU_DH]=? and [D_Time]=?"
                                    CM.Parameters.AddWithValue("?", MCU_SEN(Z).MCU_NO & "")
                                    CM.Parameters.AddWithValue("?", MCU_SEN(Z).MCU_MK & "")
                                    CM.Parameters.AddWithValue("?", MCU_SEN(Z).MCU_DH & "")
                                    CM.Parameters.AddWithValue("?", CStr(MCU_SEN(Z).D_Time))
                                    CM.Connection = CONN
                                    ' ExecuteScalar returns Nothing when the select finds no row,
                                    ' and that is what sends control to the insert branch.
                                    If CM.ExecuteScalar() IsNot Nothing Then
                                        CM.Dispose()
                                        CM = New OleDbCommand
                                        CM.CommandText = "update  [s_data_38] set [D_WD]=? where [MCU_NO]=? and [MCU_MK]=? and [MCU_DH]=? and [D_Time]=?"
                                        CM.Parameters.AddWithValue("?", MCU_SEN(Z).D_WD)
                                        CM.Parameters.AddWithValue("?", MCU_SEN(Z).MCU_NO & "")
                                        CM.Parameters.AddWithValue("?", MCU_SEN(Z).MCU_MK & "")
                                        CM.Parameters.AddWithValue("?", MCU_SEN(Z).MCU_DH & "")
                                        CM.Parameters.AddWithValue("?", CStr(MCU_SEN(Z).D_Time))
                                        CM.Connection = CONN
                                        CM.ExecuteNonQuery()
                                        CM.Dispose()
                                    Else
                                        CM.Dispose()
                                        CM = New OleDbCommand
                                        ' B_Time records the report's send time next to the
                                        ' reading's own time.
                                        CM.CommandText = "insert  into [s_data_38] ([MCU_NO],[MCU_MK],[MCU_DH],[D_Time],[B_Time], [D_WD])" _
                                       & "values(?,?,?,?,?,?)"
                                        CM.Parameters.AddWithValue("?", MCU_SEN(Z).MCU_NO & "")
                                        CM.Parameters.AddWithValue("?", MCU_SEN(Z).MCU_MK & "")
                                        CM.Parameters.AddWithValue("?", MCU_SEN(Z).MCU_DH & "")
                                        CM.Parameters.AddWithValue("?", CStr(MCU_SEN(Z).D_Time))
                                        CM.Parameters.AddWithValue("?", CStr(MCU_SEN(Z).M_FBSJ))
                                        CM.Parameters.AddWithValue("?", MCU_SEN(Z).D_WD)
                                        CM.Connection = CONN
                                        CM.ExecuteNonQuery()
                                        CM.Dispose()
                                    End If
                                Else
                                    ' Readings from sensors other than WD are always inserted,
                                    ' with no check for an existing row at the same time.
                                    MCU_SEN(Z).D_Value = Val(DD(Y))
                                    CM = New OleDbCommand
                                    CM.CommandText = "insert into [s_data_38] ([MCU_NO],[MCU_MK],[MCU_DH],[D_Time],[B_Time], [D_Value])" _
                                       & "values(?,?,?,?,?,?)"
                                    CM.Parameters.AddWithValue("?", MCU_SEN(Z).MCU_NO & "")
                                    CM.Parameters.AddWithValue("?", MCU_SEN(Z).MCU_MK & "")
                                    CM.Parameters.AddWithValue("?", MCU_SEN(Z).MCU_DH & "")
                                    CM.Parameters.AddWithValue("?", CStr(MCU_SEN(Z).D_Time))
                                    CM.Parameters.AddWithValue("?", CStr(MCU_SEN(Z).M_FBSJ))
                                    CM.Parameters.AddWithValue("?", MCU_SEN(Z).D_Value)
                                    CM.Connection = CONN
                                    CM.ExecuteNonQuery()
                                    CM.Dispose()
                                End If
                            End If
                            ' The time advances for every token, including "M", so a missing
                            ' reading still takes its slot. With DRN 5 and the tokens "1.2 M 1.4",
                            ' the two values get the observation time and the time 10 minutes
                            ' later.
                            ss = DateAdd("n", NUM, ss)
                        Next
                    End If
                End If
            Next
            ' Invoke runs InitGrid on the thread that owns the form and waits for it. This is
            ' reached only when every reading was written without error.
            Me.Invoke(New EventHandler(Sub()
                                           InitGrid()
                                       End Sub))
        Catch ex As Exception
            ' An error skips the remaining readings and sensors, but rows already written stay in
            ' s_data_38.
            log.Error(ex.ToString)
        Finally
            ' CM is declared outside this method, so this disposes whichever command it last held.
            If CM IsNot Nothing Then
                CM.Dispose()
            End If
            If CMD IsNot Nothing Then
                CMD.Dispose()
            End If
        End Try

    End Sub

End Class
