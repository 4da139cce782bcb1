' Form1 handles two kinds of station message, and both work by finding tag text in a string and
' reading the value that follows it up to the next space. DO_43 keeps one such value in
' MCU_SET_CZ.DataStr. DO_30 takes the send time from the message header, reads the observation
' time and the readings, and works out a derived value D_D for each sensor. It keeps the in-memory
' station arrays myMCU and MCU_SEN up to date and writes rows through the shared OleDb connection
' CONN. Chart and alarm work goes to the UI thread through Me.Invoke, and the registry flag RD_EN
' decides whether Write_RD is called.
Imports System.Data.OleDb
Imports System.Threading
Imports Microsoft.Win32
Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the text after the station number mcu_no and copies tagged values into
    ''' MCU_SET_CZ.DataStr. Tags are tried in the order 20, 27, 23, 40, then 43 to 48, and each
    ''' hit overwrites DataStr, so only the last tag present in that order survives.
    ''' </summary>
    Public Sub DO_43(ByVal mcu_no As String, ByVal Dstr As String)
        ' Any exception is logged and leaves DataStr with its last value. For example, if mcu_no
        ' is absent and Dstr has fewer than 10 characters, the start index goes past the end,
        ' Substring throws and no tag is read.
        Try

            Dim i As Integer
            ' Keeps everything from 11 characters after the start of mcu_no. If mcu_no is found
            ' at 1-based position 5, the kept text starts at 0-based 15. If mcu_no is absent,
            ' InStr gives 0 and only the first 10 characters are dropped.
            Dstr = Dstr.Substring(InStr(Dstr, mcu_no) + 10, Dstr.Length - (InStr(Dstr, mcu_no) + 10))

            ' InStr matches the first place the two characters appear anywhere in the remaining
            ' text, not only at a tag boundary. Example: for "20 12.5 27 3 ", tag 20 is found at i
            ' = 1 and its value is read from index 3, giving "12.5". Tag 27 is found at i = 9 and
            ' its value is read from index 11, giving "3", so DataStr ends as "3".
            i = 0
            i = InStr(Dstr, "20")
            If i > 0 Then
                Dim d As String
                d = ""
                ' Values are laid out as "TAG VALUE ". InStr is 1-based and Substring is
                ' 0-based, so for a two-character tag found at i the value starts at index i +
                ' 2, one separator after the tag. d keeps everything up to and including the
                ' next space, or to the end of the text.
                For j = i + 2 To Dstr.Length - 1
                    d = d + Dstr.Substring(j, 1)
                    If Dstr.Substring(j, 1) = " " Then Exit For
                Next
                ' The value is assigned even when d is empty, which happens when the tag is the
                ' last text. An earlier hit is then overwritten with an empty string.
                MCU_SET_CZ.DataStr = d.Trim
            End If


            i = 0
            i = InStr(Dstr, "27")
            If i > 0 Then
                Dim d As String
                d = ""
                For j = i + 2 To Dstr.Length - 1
                    d = d + Dstr.Substring(j, 1)
                    If Dstr.Substring(j, 1) = " " Then Exit For
                Next
                MCU_SET_CZ.DataStr = d.Trim
            End If

            i = 0
            i = InStr(Dstr, "23")
            If i > 0 Then
                Dim d As String
                d = ""
                For j = i + 2 To Dstr.Length - 1
                    d = d + Dstr.Substring(j, 1)
                    If Dstr.Substring(j, 1) = " " Then Exit For

                Next
                MCU_SET_CZ.DataStr = d.Trim
            End If

            i = 0
            i = InStr(Dstr, "40")
            If i > 0 Then
                Dim d As String
                d = ""
                For j = i + 2 To Dstr.Length - 1
                    d = d + Dstr.Substring(j, 1)
                    If Dstr.Substring(j, 1) = " " Then Exit For

                Next
                MCU_SET_CZ.DataStr = d.Trim
            End If

            i = 0
            i = InStr(Dstr, "43")
            If i > 0 Then
                Dim d As String
                d = ""
                For j = i + 2 To Dstr.Length - 1
                    d = d + Dstr.Substring(j, 1)
                    If Dstr.Substring(j, 1) = " " Then Exit For

                Next
                MCU_SET_CZ.DataStr = d.Trim
            End If

            ' Tags 44 to 48 repeat the same scan, so a later tag present in the text always
            ' replaces what an earlier tag stored.
            i = 0
            i = InStr(Dstr, "44")
            If i > 0 Then
                Dim d As String
                d = ""
                For j = i + 2 To Dstr.Length - 1
                    d = d + Dstr.Substring(j, 1)
                    If Dstr.Substring(j, 1) = " " Then Exit For

                Next
                MCU_SET_CZ.DataStr = d.Trim
            End If
            i = 0
            i = InStr(Dstr, "45")
            If i > 0 Then
                Dim d As String
                d = ""
                For j = i + 2 To Dstr.Length - 1
                    d = d + Dstr.Substring(j, 1)
                    If Dstr.Substring(j, 1) = " " Then Exit For

                Next
                MCU_SET_CZ.DataStr = d.Trim
            End If
            i = 0
            i = InStr(Dstr, "46")
            If i > 0 Then
                Dim d As String
                d = ""
                For j = i + 2 To Dstr.Length - 1
                    d = d + Dstr.Substring(j, 1)
                    If Dstr.Substring(j, 1) = " " Then Exit For

                Next
                MCU_SET_CZ.DataStr = d.Trim
            End If
            i = 0
            i = InStr(Dstr, "47")
            If i > 0 Then
                Dim d As String
                d = ""
                For j = i + 2 To Dstr.Length - 1
                    d = d + Dstr.Substring(j, 1)
                    If Dstr.Substring(j, 1) = " " Then Exit For

                Next
                MCU_SET_CZ.DataStr = d.Trim
            End If
            i = 0
            i = InStr(Dstr, "48")
            If i > 0 Then
                Dim d As String
                d = ""
                For j = i + 2 To Dstr.Length - 1
                    d = d + Dstr.Substring(j, 1)
                    If Dstr.Substring(j, 1) = " " Then Exit For

                Next
                MCU_SET_CZ.DataStr = d.Trim
            End If

        Catch ex As Exception
            log.Error(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Parses one telemetry message for station mcu_no and writes S_Rain, S_LON_LAT, mcu_sta,
    ''' S_DATA_STA and s_data rows. GNM is stored unchanged as D_GNM. CONN must already be open,
    ''' since nothing here opens it.
    ''' </summary>
    Public Sub DO_30(ByVal mcu_no As String, ByVal Dstr As String, ByVal GNM As String)
        Dim s As String
        Dim comm As OleDbCommand
        Dim i As Integer
        Dim GCSJ As DateTime
        Dim FBSJ As DateTime
        ' Readings that are missing, or that fail before they are assigned, keep the Double
        ' default of 0, and that 0 is what gets written.
        Dim DV As Double
        Dim DSIG As Double
        Dim DRain As Double
        Dim DACC As Double
        Dim DFL As Double
        Dim DWD As Double
        Dim DLAT As Double
        Dim DLON As Double
        ' If the message is shorter than 12 characters, the header Substring throws and FBSJ keeps
        ' the DateTime default. The log entry then skips every step up to the end of the PJ block.
        Try
            s = Dstr.Substring(0, 12)
            ' The first 12 characters are read as yyMMddHHmmss and rebuilt as "20yy-MM-dd
            ' HH:mm:ss". Implicit string-to-DateTime conversion then turns this into the send time
            ' FBSJ, which later becomes M_Time and B_Time.
            FBSJ = "20" & s.Substring(0, 2) & "-" & s.Substring(2, 2) & "-" & s.Substring(4, 2) & " " & s.Substring(6, 2) & ":" & s.Substring(8, 2) & ":" & s.Substring(10, 2)

            ' TT carries a 10-digit yyMMddHHmm observation time without seconds, used for
            ' D_Time. A missing or short TT throws here and skips VT, SIG and PJ, which then
            ' stay 0, while GCSJ keeps the DateTime default.
            s = Dstr.Substring(InStr(Dstr, "TT") + 2, 10)
            GCSJ = "20" & s.Substring(0, 2) & "-" & s.Substring(2, 2) & "-" & s.Substring(4, 2) & " " & s.Substring(6, 2) & ":" & s.Substring(8, 2)

            i = 0
            i = 0
            ' The value after VT becomes DV. The marker "M" stands for no reading and is stored as
            ' 0.
            i = InStr(Dstr, "VT")
            If i > 0 Then
                Dim d As String
                d = ""
                For j = i + 2 To Dstr.Length - 1
                    d = d + Dstr.Substring(j, 1)
                    If Dstr.Substring(j, 1) = " " Then Exit For
                Next
                If d.Trim = "M" Then
                    DV = 0
                Else
                    ' Implicit string-to-Double conversion throws on text that is not numeric. In
                    ' that case SIG and PJ are not read and stay 0.
                    DV = d.Trim
                End If

            End If

            i = 0
            ' SIG is three characters long, so the value scan starts at i + 3 rather than i + 2.
            i = InStr(Dstr, "SIG")
            DSIG = 0
            If i > 0 Then
                Dim d As String
                d = ""
                For j = i + 3 To Dstr.Length - 1
                    d = d + Dstr.Substring(j, 1)
                    If Dstr.Substring(j, 1) = " " Then Exit For
                Next
                If d.Trim = "M" Then
                    DSIG = 0
                Else
                    DSIG = d.Trim
                End If

            End If
            ' Val reads the leading numeric characters and returns 0 for text like "M" without
            ' throwing. So the PJ value never aborts this Try, unlike VT and SIG.
            i = InStr(Dstr, "PJ")
            If i > 0 Then
                Dim d As String
                d = ""
                For j = i + 2 To Dstr.Length - 1
                    d = d + Dstr.Substring(j, 1)
                    If Dstr.Substring(j, 1) = " " Then Exit For

                Next
                DRain = Val(d.Trim)
            End If
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try
        ' This block and the FL and AI blocks below sit outside any Try; each value ends at a
        ' space or at the end of the text.
        i = InStr(Dstr, "PT")
        If i > 0 Then
            Dim d As String
            d = ""
            For j = i + 2 To Dstr.Length - 1
                d = d + Dstr.Substring(j, 1)
                If Dstr.Substring(j, 1) = " " Then Exit For

            Next
            ' DACC comes from PT, and an S_Rain row is written only when PT is present. DRain
            ' comes from PJ and is 0 if PJ was absent.
            DACC = Val(d.Trim)
            '对于雨量传感器专门写入表中
            If Key2.GetValue("RD_EN") = True Then
                ' Exceptions from the rain Write_RD pass are swallowed without logging, so the
                ' S_Rain insert below still runs.
                Try

                    ' The loop starts at 1, so element 0 of MCU_SEN is never used. Only the first
                    ' sensor whose number matches gets the PT and PJ values and a Write_RD call
                    ' with mode 1. Non-rain sensors get mode 2 further down.
                    For k = 1 To UBound(MCU_SEN)
                        If MCU_SEN(k).MCU_NO = mcu_no Then
                            MCU_SEN(k).D_Time = GCSJ
                            MCU_SEN(k).PT = DACC
                            MCU_SEN(k).PJ = DRain

                            Write_RD(MCU_SEN(k), 1)

                            Exit For
                        End If

                    Next
                Catch ex As Exception

                End Try

            End If
            Try
                comm = New OleDbCommand
                comm.Connection = CONN
                comm.CommandText = "insert into   S_Rain  ( [MCU_NO] ,[D_Time] ,[D_Rain] ,[D_ACC]) values(? , ?,?,? ) "
                comm.Parameters.AddWithValue("?", mcu_no)
                ' CStr on a DateTime produces text in the current culture's format, so the stored
                ' time text depends on the machine's regional settings.
                comm.Parameters.AddWithValue("?", CStr(GCSJ))
                comm.Parameters.AddWithValue("?", DRain)
                comm.Parameters.AddWithValue("?", DACC)
                comm.ExecuteNonQuery()
                comm.Dispose()
            Catch ex As Exception
                log.Error(ex.ToString)
            Finally
                comm.Dispose()
            End Try

        End If
        Try


            ' LAT and LON are read with CDbl, which throws on non-numeric text. The exception is
            ' logged below and no S_LON_LAT row is written.
            i = InStr(Dstr, "LAT")
            If i > 0 Then
                Dim d As String
                d = ""
                For j = i + 3 To Dstr.Length - 1
                    d = d + Dstr.Substring(j, 1)
                    If Dstr.Substring(j, 1) = " " Then Exit For

                Next
                DLAT = CDbl(d.Trim)
            End If
            ' The coordinate row is written only when LON is present. If LAT is missing, 0 is
            ' stored with it.
            i = InStr(Dstr, "LON")
            If i > 0 Then
                Dim d As String
                d = ""
                For j = i + 3 To Dstr.Length - 1
                    d = d + Dstr.Substring(j, 1)
                    If Dstr.Substring(j, 1) = " " Then Exit For
                Next
                DLON = CDbl(d.Trim)
                comm = New OleDbCommand
                comm.Connection = CONN
                comm.CommandText = "insert into  S_LON_LAT  ( MCU_NO ,D_Time ,LAT ,LON) values(? , ?,?,? ) "
                comm.Parameters.AddWithValue("?", mcu_no)
                comm.Parameters.AddWithValue("?", CStr(GCSJ))
                comm.Parameters.AddWithValue("?", CStr(DLAT))
                comm.Parameters.AddWithValue("?", CStr(DLON))
                comm.ExecuteNonQuery()
                comm.Dispose()

            End If
        Catch ex As Exception
            log.Error(ex.ToString)
        End Try

        ' FL and AI are read with Val, so bad or "M" values become 0 and cannot throw here.
        i = InStr(Dstr, "FL")
        If i > 0 Then
            Dim d As String
            d = ""
            For j = i + 2 To Dstr.Length - 1
                d = d + Dstr.Substring(j, 1)
                If Dstr.Substring(j, 1) = " " Then Exit For
            Next
            DFL = Val(d.Trim)


        End If


        i = InStr(Dstr, "AI")
        If i > 0 Then
            Dim d As String
            d = ""
            For j = i + 2 To Dstr.Length - 1
                d = d + Dstr.Substring(j, 1)
                If Dstr.Substring(j, 1) = " " Then Exit For

            Next
            ' The AI value DWD goes into M_T, then into the D_AI column of S_DATA_STA, and becomes
            ' D_WD for MST sensors.
            DWD = Val(d.Trim)
        End If


        Try


            ' Only the first myMCU entry whose number matches is updated, because of the Exit For
            ' below. Index 0 is skipped, as in the MCU_SEN loops.
            For m = 1 To UBound(myMCU)
                If myMCU(m).MCU_NO = mcu_no Then

                    myMCU(m).M_Time = FBSJ
                    myMCU(m).M_V = DV
                    myMCU(m).M_SIG = DSIG
                    myMCU(m).M_T = DWD
                    myMCU(m).M_FL = DFL
                    ' The station is marked with a fixed online status string whenever a message
                    ' parses this far.
                    myMCU(m).Net_state = "在线"
                    comm = New OleDbCommand
                    ' The delete runs before the insert, so mcu_sta keeps at most one
                    ' current-status row per station. S_DATA_STA, by contrast, gains a history row
                    ' for every message.
                    comm.CommandText = "delete from mcu_sta where mcu_no=?"
                    comm.Parameters.AddWithValue("?", myMCU(m).MCU_NO)
                    comm.Connection = CONN
                    comm.ExecuteNonQuery()
                    comm.Dispose()

                    comm = New OleDbCommand
                    comm.CommandText = "insert into mcu_sta ([MCU_NO],[Time],[V],[T],[Line]) values(?,?,?,?,?)"
                    comm.Parameters.AddWithValue("?", myMCU(m).MCU_NO)
                    comm.Parameters.AddWithValue("?", CStr(myMCU(m).M_Time))
                    comm.Parameters.AddWithValue("?", myMCU(m).M_V)
                    comm.Parameters.AddWithValue("?", myMCU(m).M_T)
                    comm.Parameters.AddWithValue("?", myMCU(m).Net_state)
                    comm.Connection = CONN
                    comm.ExecuteNonQuery()
                    comm.Dispose()

                    comm = New OleDbCommand
                    comm.CommandText = "insert into S_DATA_STA ([MCU_NO],[D_Time],[Name],[Line],[D_V],[D_AI],[D_FL],[D_SIG]) values(?,?,?,?,?,?,?,?)"
                    comm.Parameters.AddWithValue("?", myMCU(m).MCU_NO)
                    comm.Parameters.AddWithValue("?", CStr(myMCU(m).M_Time))
                    comm.Parameters.AddWithValue("?", myMCU(m).Name)
                    comm.Parameters.AddWithValue("?", myMCU(m).Net_state)
                    comm.Parameters.AddWithValue("?", myMCU(m).M_V)
                    comm.Parameters.AddWithValue("?", myMCU(m).M_T)
                    comm.Parameters.AddWithValue("?", myMCU(m).M_FL)
                    comm.Parameters.AddWithValue("?", DSIG)
                    comm.Connection = CONN
                    comm.ExecuteNonQuery()
                    comm.Dispose()

                    Exit For
                End If
            Next
            ' This loop has no Exit For, so one message updates every MCU_SEN entry of the
            ' station, and each of them gets its own s_data row.
            For k = 1 To UBound(MCU_SEN)
                If MCU_SEN(k).MCU_NO = mcu_no Then
                    MCU_SEN(k).M_FBSJ = FBSJ
                    MCU_SEN(k).D_Time = GCSJ
                    MCU_SEN(k).M_GCSJ = GCSJ
                    MCU_SEN(k).D_YX = "正常"
                    MCU_SEN(k).M_V = DV
                    MCU_SEN(k).M_SIG = DSIG
                    Dim MARR() As String
                    ' MCU_Index must contain at least one "-". Otherwise MARR(1) is out of range,
                    ' the Catch logs it, and the remaining sensors are skipped. MARR(1) is then
                    ' replaced by MCU_MK, so the tag searched for is the module code.
                    MARR = MCU_SEN(k).MCU_Index.Split("-")
                    MARR(1) = MCU_SEN(k).MCU_MK
                    ' When MCU_DH is 0, the tag is the module code followed by a space. Otherwise
                    ' it is the module code with MCU_DH appended. Example: MCU_MK "AB" and MCU_DH
                    ' 3 give the tag "AB3", and the value scan starts at i + 3, one separator past
                    ' the tag.
                    If MCU_SEN(k).MCU_DH = 0 Then
                        i = InStr(Dstr, MARR(1) & " ")
                        If i > 0 Then
                            Dim d As String
                            d = ""
                            For j = i + Len(MARR(1)) To Dstr.Length - 1
                                d = d + Dstr.Substring(j, 1)
                                If Dstr.Substring(j, 1) = " " Then Exit For

                            Next
                            If d.Trim = "M" Then
                                MCU_SEN(k).D_Value = 0
                            Else
                                MCU_SEN(k).D_Value = Val(d.Trim)
                            End If

                        End If

                    Else
                        i = InStr(Dstr, MARR(1) & MCU_SEN(k).MCU_DH)
                        If i > 0 Then
                            Dim d As String
                            d = ""
                            For j = i + Len(MARR(1) & MCU_SEN(k).MCU_DH) To Dstr.Length - 1
                                d = d + Dstr.Substring(j, 1)
                                If Dstr.Substring(j, 1) = " " Then Exit For

                            Next
                            If d.Trim = "M" Then
                                MCU_SEN(k).D_Value = 0
                            Else
                                MCU_SEN(k).D_Value = Val(d.Trim)
                            End If

                        End If
                    End If
                    ' Starting at i + 3 skips a three-character tag plus one separator, which fits
                    ' a single-digit MCU_DH. When MCU_DH is 0, the tag searched for is "WD0".
                    i = InStr(Dstr, "WD" & MCU_SEN(k).MCU_DH)
                    If i > 0 Then
                        Dim d As String
                        d = ""
                        For j = i + 3 To Dstr.Length - 1
                            d = d + Dstr.Substring(j, 1)
                            If Dstr.Substring(j, 1) = " " Then Exit For
                        Next
                        If d.Trim = "M" Then
                            MCU_SEN(k).D_WD = 0
                        Else
                            MCU_SEN(k).D_WD = Val(d.Trim)
                        End If

                    End If

                    ' Sensors whose MCU_Index contains NBWY use K2 + K3·sin(value − K4), with the
                    ' angle in degrees converted to radians. All others use A·(value² − K1²) +
                    ' B·(WD − T0) + K2 + K3·(value − K4)·K5. Example for the second formula: A =
                    ' 0.001, value = 1000, K1 = 900 and every other constant 0 gives 0.001 ×
                    ' (1,000,000 − 810,000) = 190.
                    If InStr(MCU_SEN(k).MCU_Index, "NBWY") <> 0 Then
                        MCU_SEN(k).D_D = MCU_SEN(k).CGQ_K2 + MCU_SEN(k).CGQ_K3 * Math.Sin((MCU_SEN(k).D_Value - MCU_SEN(k).CGQ_K4) * PI / 180)
                    Else
                        MCU_SEN(k).D_D = MCU_SEN(k).CGQ_A * ((MCU_SEN(k).D_Value ^ 2) - (MCU_SEN(k).CGQ_K1 ^ 2)) + MCU_SEN(k).CGQ_B * (MCU_SEN(k).D_WD - MCU_SEN(k).CGQ_T0) + MCU_SEN(k).CGQ_K2 + MCU_SEN(k).CGQ_K3 * ((MCU_SEN(k).D_Value - MCU_SEN(k).CGQ_K4) * MCU_SEN(k).CGQ_K5)
                    End If
                    ' The status is reset before the range checks. Both checks run, so a value
                    ' above CGQ_MAX ends with the above-maximum text.
                    MCU_SEN(k).D_YX = "正常"
                    If MCU_SEN(k).D_D < MCU_SEN(k).CGQ_MIN Then
                        MCU_SEN(k).D_YX = "小于最小值"
                        ' Me.Invoke runs PlayWMV on the UI thread and waits for it to finish
                        ' before parsing continues.
                        Me.Invoke(New EventHandler(AddressOf Me.PlayWMV))


                    End If
                    If MCU_SEN(k).D_D > MCU_SEN(k).CGQ_MAX Then
                        MCU_SEN(k).D_YX = "大于最大值"
                        Me.Invoke(New EventHandler(AddressOf Me.PlayWMV))

                    End If

                    If Key2.GetValue("RD_EN") = True Then

                        ' Sensors with this table name are skipped here because they were already
                        ' written with mode 1 in the PT block.
                        If "降雨量-tdm_rainfall" = MCU_SEN(k).MCU_Table Then


                        Else

                            '对于非雨量传感器--基本传感器
                            Write_RD(MCU_SEN(k), 2)
                        End If


                    End If


                    Dim cm As New OleDbCommand
                    ' For module MST, the AI value replaces any WD reading just before the row is
                    ' stored.
                    If MCU_SEN(k).MCU_MK = "MST" Then MCU_SEN(k).D_WD = DWD
                    cm.CommandText = "insert into s_data ([MCU_NO],[MCU_MK],[MCU_DH],[D_Time],[B_Time],[D_WD],[D_Value],[D_YX],[D_D],[D_DW],[D_GNM])values(?,?,?,?,?,?,?,?,?,?,?)"
                    cm.Parameters.AddWithValue("?", MCU_SEN(k).MCU_NO)
                    cm.Parameters.AddWithValue("?", MCU_SEN(k).MCU_MK)
                    cm.Parameters.AddWithValue("?", MCU_SEN(k).MCU_DH)
                    ' D_Time holds the observation time from TT, and B_Time holds the send time
                    ' from the header.
                    cm.Parameters.AddWithValue("?", CStr(MCU_SEN(k).D_Time))
                    cm.Parameters.AddWithValue("?", CStr(MCU_SEN(k).M_FBSJ))
                    cm.Parameters.AddWithValue("?", MCU_SEN(k).D_WD)
                    cm.Parameters.AddWithValue("?", MCU_SEN(k).D_Value)
                    cm.Parameters.AddWithValue("?", MCU_SEN(k).D_YX)
                    cm.Parameters.AddWithValue("?", MCU_SEN(k).D_D)
                    cm.Parameters.AddWithValue("?", MCU_SEN(k).CGQ_DW)
                    cm.Parameters.AddWithValue("?", GNM)
                    cm.Connection = CONN
                    cm.ExecuteNonQuery()
                    cm.Dispose()

                    ' The grid is rebuilt on the UI thread after each sensor row, so it runs once
                    ' for every matching sensor.
                    Me.Invoke(New EventHandler(AddressOf Me.InitGrid))
                End If
            Next
        Catch ex As Exception
            log.Error(ex.ToString)
        Finally
            ' comm may still hold the last command from the status writes or from the rain block,
            ' or it may be Nothing if no command was created.
            If comm IsNot Nothing Then comm.Dispose()


        End Try

    End Sub
End Class
