' Parses one MDF8 text message and turns it into database rows and in-memory status. MDF8 first
' checks a two-character checksum. It then either stores an accumulated-rain reading in s_rain for
' the matching myMCU entries, or marks the matching myMCU entries online and walks MCU_SEN. In
' that walk, the last three characters of each sensor's MCU_Index pick a parser that pulls its
' channel fields from the message, applies calibration, compares the result with CGQ_MIN and
' CGQ_MAX and inserts a row. All writes share the form's CONN connection, UI work (PlayWMV,
' InitGrid) goes through Invoke, and the raw text Dstr is stored in S_BW at the end.
Imports System.Data.OleDb

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mystr is the text that is parsed; Dstr is only stored as the raw record at the end. Each
    ''' stage has its own Try, so an exception in the rain or sensor stage is logged and the
    ''' following stages still run.
    ''' </summary>
    Public Sub MDF8(Mystr As String, Dstr As String) '处理MDF8协议报文
        Dim MCUID As String

        ' MCUID is the five characters after "Sn=", so "...Sn=00123 ..." gives "00123". With no
        ' "Sn=" InStr returns 0, so Mid starts at position 3 and takes characters 3 to 7 of the
        ' message instead.
        MCUID = Mid(Mystr, InStr(Mystr, "Sn=") + 3, 5)

        Dim Sum As Long
        Dim m_Checksum As String
        Dim K As Integer
        ' IsRain decides whether the sensor stage runs; it becomes True only after the rain loop
        ' has finished without an exception.
        Dim IsRain As Boolean = False
        ' The checksum is only checked when the message contains an "M"; without one no check is
        ' made and ReceiveErrID is left untouched.
        If InStr(Mystr, "M") > 0 Then
            ' Adds the character codes from the first "M" through the last space, with that space
            ' included in the sum.
            For K = InStr(Mystr, "M") To InStrRev(Mystr, " ")
                Sum = Sum + Asc(Mid(Mystr, K, 1))
            Next
            ' The sum is split into a high-byte character and a low-byte character; the Hex and
            ' "&H" round trip leaves each number unchanged. For Sum = 1000 this gives Chr(3) &
            ' Chr(232), since 1000 \ 256 = 3 and 1000 Mod 256 = 232.
            m_Checksum = Chr(CInt("&H" & Hex(Sum \ 256))) & Chr(CInt("&H" & Hex(Sum Mod 256)))
            ' Compared with the two characters right after the last space. A mismatch only sets
            ' ReceiveErrID to 11; parsing and storing below go ahead regardless.
            If m_Checksum <> Mid(Mystr, InStrRev(Mystr, " ") + 1, 2) Then
                ReceiveErrID = 11
            End If
        End If
        Try
            ' A message containing "AccRain" is treated as a rain report, and the sensor stage
            ' below is skipped once this block completes.
            If InStr(Mystr, "AccRain") > 0 Then '雨量
                Dim X As Integer
                ' Index 0 of myMCU is never visited. Every entry whose MCU_NO equals MCUID gets
                ' its own D_Rain value and its own s_rain row, so duplicate numbers give duplicate
                ' rows.
                For X = 1 To UBound(myMCU)
                    If myMCU(X).MCU_NO = MCUID Then
                        Dim dtr As String = ""
                        ' Collects the characters after "AccRain=" up to the first "m", so
                        ' "AccRain=12.5mm" gives "12.5" and Val yields 12.5. Text that does not
                        ' start with a number gives 0.
                        For i = InStr(Mystr, "AccRain=") + 8 To Mystr.Length
                            If Mid(Mystr, i, 1) = "m" Then Exit For
                            dtr = dtr + Mid(Mystr, i, 1)
                        Next
                        myMCU(X).D_Rain = Val(dtr)
                        Dim cmd_rain As New OleDbCommand
                        cmd_rain.CommandText = "insert into s_rain ([MCU_NO],[D_time],[D_Rain] )values(?,?,?)"
                        cmd_rain.Parameters.AddWithValue("@MCU_NO", If(myMCU(X).MCU_NO, ""))
                        ' D_time is the time the message was handled, written as local text, not a
                        ' time read from the message.
                        cmd_rain.Parameters.AddWithValue("@D_time", Now.ToString)
                        cmd_rain.Parameters.AddWithValue("@D_Rain", myMCU(X).D_Rain)
                        ' Reopens CONN when it is Closed or Broken. Calling Close first brings a
                        ' Broken connection back to a state where Open can run. Each s_rain,
                        ' s_data and s_data_KGN insert below is guarded the same way.
                        If (CONN.State = ConnectionState.Broken) Or (CONN.State = ConnectionState.Closed) Then
                            CONN.Close()
                            CONN.Open()
                        End If
                        cmd_rain.Connection = CONN
                        cmd_rain.ExecuteNonQuery()
                        cmd_rain.Dispose()
                    End If
                Next
                ' Reached only if every insert above succeeded. If one throws, IsRain stays False
                ' and the same message is then also run through the sensor stage.
                IsRain = True
            End If
        Catch ex As Exception
            log.Error("MDF8-YL-State：" + ex.ToString)
        End Try

        If Not IsRain Then
            Try
                '刷新MCU-State
                For X = 1 To UBound(myMCU)
                    ' Compares with the same five characters as MCUID. Every matching myMCU entry
                    ' is stamped with the current time and marked online.
                    If myMCU(X).MCU_NO = Mid(Mystr, InStr(Mystr, "Sn=") + 3, 5) Then
                        myMCU(X).M_Time = Now()
                        myMCU(X).Net_state = "在线"
                    End If
                Next
            Catch ex As Exception
                log.Error("刷新MCU-State异常：" + ex.ToString)
            End Try

            Try
                ' Walks MCU_SEN from index 1. The catch sits outside the loop, so an exception on
                ' one sensor (a short MCU_Index or a bad Switch value) stops processing of every
                ' later sensor for this message.
                For a = 1 To UBound(MCU_SEN)
                    If MCU_SEN(a).MCU_NO = MCUID Then
                        ' Each matching sensor is stamped and set back to normal status before its
                        ' module block is looked for, even if no block for it is in the message.
                        MCU_SEN(a).M_Time = Now()
                        MCU_SEN(a).D_YX = "正常"
                        If InStr(Mystr, "T") > 0 Then
                            ' Uses the first "T" anywhere in the message, skips one character and
                            ' reads five, so "T=23.50" gives 23.5. Val stops at the first
                            ' character that cannot be part of a number.
                            MCU_SEN(a).M_T = Val(Mid(Mystr, InStr(Mystr, "T") + 2, 5))
                        End If
                        If InStr(Mystr, "Supply") > 0 Then
                            ' Skips "Supply" plus one more character and reads four, so
                            ' "Supply=12.6V" gives 12.6.
                            MCU_SEN(a).M_V = Val(Mid(Mystr, InStr(Mystr, "Supply") + 7, 4)) '蓄电池电压
                        End If
                        ' Mtr holds the slice of the message that belongs to this sensor's module
                        ' block; each suffix branch rebuilds it.
                        Dim Mtr As String = ""
                        ' The last three characters of MCU_Index choose the parser: ZXN, CXN, UIN,
                        ' RrN, KGN or SWN. Any other suffix leaves the sensor with only its time
                        ' and status updated. Substring throws when MCU_Index is shorter than
                        ' three characters.
                        If MCU_SEN(a).MCU_Index.Substring(MCU_SEN(a).MCU_Index.Length - 3, 3) = "ZXN" Then
                            ' A module block starts with "M", then MCU_MK, then the suffix; the
                            ' sensor is only parsed when that header is in the message.
                            If InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + MCU_SEN(a).MCU_Index.Substring(MCU_SEN(a).MCU_Index.Length - 3, 3)) > 0 Then
                                ' The 18 characters directly before the header are taken as the
                                ' reading time and kept as text. A header closer than 18
                                ' characters to the start makes Mid throw.
                                MCU_SEN(a).D_Time = Mid(Mystr, InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + "ZXN") - 18, 18)
                                ' Starts five characters past the header's "M", the first
                                ' character after the header when MCU_MK is one character long.
                                ' Collection stops at the first space after "T8=" has been seen,
                                ' which ends the block after the eighth channel. Without a T8
                                ' field it runs to the end of the message.
                                For i = InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + "ZXN") + 5 To Mystr.Length
                                    Mtr = Mtr + Mid(Mystr, i, 1)
                                    If InStr(Mtr, "T8=") > 0 And Mid(Mystr, i, 1) = " " Then Exit For
                                Next
                                ' Channel fields are a letter, then MCU_DH, then "="; the +3
                                ' offset assumes a one-character MCU_DH. The value runs to the
                                ' next space or the end of Mtr.
                                If InStr(Mtr, "T" + MCU_SEN(a).MCU_DH + "=") > 0 Then
                                    Dim T As String = ""
                                    For i = InStr(Mtr, "T" + MCU_SEN(a).MCU_DH + "=") + 3 To Mtr.Length
                                        If Mid(Mtr, i, 1) <> " " Then
                                            T = T + Mid(Mtr, i, 1)
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    MCU_SEN(a).D_WD = Val(T)
                                End If
                                ' A ZXN row is stored only when this channel's M field exists. A T
                                ' field alone updates D_WD but writes nothing.
                                If InStr(Mtr, "M" + MCU_SEN(a).MCU_DH + "=") > 0 Then
                                    Dim MV As String = ""
                                    ' When the channel also has a T field, the scan for the M
                                    ' value ends at that T field's position as well as at a space.
                                    If InStr(Mtr, "T" + MCU_SEN(a).MCU_DH) > 0 Then
                                        For i = InStr(Mtr, "M" + MCU_SEN(a).MCU_DH + "=") + 3 To InStr(Mtr, "T" + MCU_SEN(a).MCU_DH)
                                            If Mid(Mtr, i, 1) <> " " Then
                                                MV = MV + Mid(Mtr, i, 1)
                                            Else
                                                Exit For
                                            End If
                                        Next
                                    ElseIf InStr(Mtr, "M" + MCU_SEN(a).MCU_DH) > 0 Then
                                        For i = InStr(Mtr, "M" + MCU_SEN(a).MCU_DH + "=") + 3 To Len(Mtr)
                                            If Mid(Mtr, i, 1) <> " " Then
                                                MV = MV + Mid(Mtr, i, 1)
                                            Else
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    MCU_SEN(a).D_Value = Val(MV)
                                    If InStr(Mtr, "T" + MCU_SEN(a).MCU_DH) > 0 Then
                                        ' With a temperature field: D_D = A*(D_Value-K1)*K5 +
                                        ' B*(D_WD-T0) + K2. With A=2, D_Value=1000, K1=900, K5=1,
                                        ' B=0.5, D_WD=25, T0=20 and K2=0 this gives 200 + 2.5 =
                                        ' 202.5.
                                        MCU_SEN(a).D_D = MCU_SEN(a).CGQ_A * (MCU_SEN(a).D_Value - MCU_SEN(a).CGQ_K1) * MCU_SEN(a).CGQ_K5 + MCU_SEN(a).CGQ_B * (MCU_SEN(a).D_WD - MCU_SEN(a).CGQ_T0) + MCU_SEN(a).CGQ_K2
                                    ElseIf InStr(Mtr, "M" + MCU_SEN(a).MCU_DH) > 0 And InStr(Mtr, "T" + MCU_SEN(a).MCU_DH) <= 0 Then '应变
                                        ' Without a T field, the temperature term is replaced by
                                        ' K3 times the sine of (D_Value-K4) multiplied by a fixed
                                        ' factor.
                                        MCU_SEN(a).D_D = MCU_SEN(a).CGQ_A * (MCU_SEN(a).D_Value - MCU_SEN(a).CGQ_K1) * MCU_SEN(a).CGQ_K5 + MCU_SEN(a).CGQ_K2 + MCU_SEN(a).CGQ_K3 * Math.Sin((MCU_SEN(a).D_Value - MCU_SEN(a).CGQ_K4) * 4.8481368110957005E-05)
                                    End If

                                    ' Status is reset before the range checks, so an alarm from an
                                    ' earlier reading does not carry over.
                                    MCU_SEN(a).D_YX = "正常"
                                    ' The two checks are independent, so if CGQ_MIN were above
                                    ' CGQ_MAX both could fire and the "max" status would be the
                                    ' one kept. Invoke runs PlayWMV on the form's UI thread and
                                    ' waits for it to return.
                                    If MCU_SEN(a).D_D < MCU_SEN(a).CGQ_MIN Then
                                        MCU_SEN(a).D_YX = "小于最小值"
                                        Invoke(New EventHandler(AddressOf PlayWMV))
                                    End If
                                    If MCU_SEN(a).D_D > MCU_SEN(a).CGQ_MAX Then
                                        MCU_SEN(a).D_YX = "大于最大值"
                                        '弹出警告
                                        Invoke(New EventHandler(AddressOf PlayWMV))

                                    End If
                                ' Each stored reading becomes one s_data row. D_DW comes from
                                ' CGQ_DW, and null strings are sent as empty text.
                                Dim cmdData As New OleDbCommand
                                cmdData.CommandText = "insert into s_data ([MCU_NO],[MCU_MK],[MCU_DH],[D_Time],[D_WD],[D_Value],[D_YX],[D_D],[D_DW])values(?,?,?,?,?,?,?,?,?)"
                                cmdData.Parameters.AddWithValue("@MCU_NO", If(MCU_SEN(a).MCU_NO, ""))
                                cmdData.Parameters.AddWithValue("@MCU_MK", If(MCU_SEN(a).MCU_MK, ""))
                                cmdData.Parameters.AddWithValue("@MCU_DH", If(MCU_SEN(a).MCU_DH, ""))
                                cmdData.Parameters.AddWithValue("@D_Time", CStr(MCU_SEN(a).D_Time))
                                cmdData.Parameters.AddWithValue("@D_WD", MCU_SEN(a).D_WD)
                                cmdData.Parameters.AddWithValue("@D_Value", MCU_SEN(a).D_Value)
                                cmdData.Parameters.AddWithValue("@D_YX", MCU_SEN(a).D_YX)
                                cmdData.Parameters.AddWithValue("@D_D", MCU_SEN(a).D_D)
                                cmdData.Parameters.AddWithValue("@D_DW", If(MCU_SEN(a).CGQ_DW, ""))
                                If (CONN.State = ConnectionState.Broken) Or (CONN.State = ConnectionState.Closed) Then
                                    CONN.Close()
                                    CONN.Open()
                                End If
                                cmdData.Connection = CONN
                                cmdData.ExecuteNonQuery()
                                cmdData.Dispose()
                                ' InitGrid runs on the UI thread after each stored row.
                                Invoke(New EventHandler(AddressOf InitGrid))
                                End If
                            End If
                        ElseIf MCU_SEN(a).MCU_Index.Substring(MCU_SEN(a).MCU_Index.Length - 3, 3) = "CXN" Then
                            Mtr = ""
                            If InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + MCU_SEN(a).MCU_Index.Substring(MCU_SEN(a).MCU_Index.Length - 3, 3)) > 0 Then
                                ' Uses the same layout as ZXN: the 18 characters before the header
                                ' become D_Time, and collection stops at the first space after
                                ' "Dig8=".
                                MCU_SEN(a).D_Time = Mid(Mystr, InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + "CXN") - 18, 18)
                                For i = InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + "CXN") + 5 To Mystr.Length
                                    Mtr = Mtr + Mid(Mystr, i, 1)
                                    If InStr(Mtr, "Dig8=") > 0 And Mid(Mystr, i, 1) = " " Then Exit For
                                Next
                                ' As for ZXN, a CXN row is stored only when this channel's Dig
                                ' field is found.
                                If InStr(Mtr, "Dig" + MCU_SEN(a).MCU_DH + "=") > 0 Then
                                    Dim T As String = ""
                                    ' Skips "Dig", MCU_DH and "=", which is five characters when
                                    ' MCU_DH is one character.
                                    For i = InStr(Mtr, "Dig" + MCU_SEN(a).MCU_DH + "=") + 5 To Mtr.Length
                                        If Mid(Mtr, i, 1) <> " " Then
                                            T = T + Mid(Mtr, i, 1)
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    MCU_SEN(a).D_Value = Val(T)
                                    ' Linear calibration with no temperature term: with A=0.5,
                                    ' D_Value=300, K1=100 and K2=1 it gives 0.5*200 + 1 = 101.
                                    MCU_SEN(a).D_D = MCU_SEN(a).CGQ_A * (MCU_SEN(a).D_Value - MCU_SEN(a).CGQ_K1) + MCU_SEN(a).CGQ_K2
                                    MCU_SEN(a).D_YX = "正常"
                                    If MCU_SEN(a).D_D < MCU_SEN(a).CGQ_MIN Then
                                        MCU_SEN(a).D_YX = "小于最小值"
                                        Invoke(New EventHandler(AddressOf PlayWMV))
                                    End If
                                    If MCU_SEN(a).D_D > MCU_SEN(a).CGQ_MAX Then
                                        MCU_SEN(a).D_YX = "大于最大值"
                                        '弹出警告
                                        Invoke(New EventHandler(AddressOf PlayWMV))

                                    End If
                                    Dim cmdData As New OleDbCommand
                                    cmdData.CommandText = "insert into s_data ([MCU_NO],[MCU_MK],[MCU_DH],[D_Time],[D_WD],[D_Value],[D_YX],[D_D],[D_DW])values(?,?,?,?,?,?,?,?,?)"
                                    cmdData.Parameters.AddWithValue("@MCU_NO", If(MCU_SEN(a).MCU_NO, ""))
                                    cmdData.Parameters.AddWithValue("@MCU_MK", If(MCU_SEN(a).MCU_MK, ""))
                                    cmdData.Parameters.AddWithValue("@MCU_DH", If(MCU_SEN(a).MCU_DH, ""))
                                    cmdData.Parameters.AddWithValue("@D_Time", CStr(MCU_SEN(a).D_Time))
                                    cmdData.Parameters.AddWithValue("@D_WD", MCU_SEN(a).D_WD)
                                    cmdData.Parameters.AddWithValue("@D_Value", MCU_SEN(a).D_Value)
                                    cmdData.Parameters.AddWithValue("@D_YX", MCU_SEN(a).D_YX)
                                    cmdData.Parameters.AddWithValue("@D_D", MCU_SEN(a).D_D)
                                    cmdData.Parameters.AddWithValue("@D_DW", If(MCU_SEN(a).CGQ_DW, ""))
                                    If (CONN.State = ConnectionState.Broken) Or (CONN.State = ConnectionState.Closed) Then
                                        CONN.Close()
                                        CONN.Open()
                                    End If
                                    cmdData.Connection = CONN
                                    cmdData.ExecuteNonQuery()
                                    cmdData.Dispose()
                                    Invoke(New EventHandler(AddressOf InitGrid))
                                End If
                            End If
                        ElseIf MCU_SEN(a).MCU_Index.Substring(MCU_SEN(a).MCU_Index.Length - 3, 3) = "UIN" Then
                            Mtr = ""
                            If InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + MCU_SEN(a).MCU_Index.Substring(MCU_SEN(a).MCU_Index.Length - 3, 3)) > 0 Then
                                MCU_SEN(a).D_Time = Mid(Mystr, InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + "UIN") - 18, 18)
                                Mtr = Mystr.Substring(InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + "UIN") + 5, Mystr.Length - InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + "UIN") - 5)
                                If InStr(Mtr, "V8=") > 0 Then
                                    '电压
                                    For i = InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + "UIN") + 5 To Mystr.Length
                                        Mtr = Mtr + Mid(Mystr, i, 1)
                                        If InStr(Mtr, "V8=") > 0 And Mid(Mystr, i, 1) = " " Then Exit For
                                    Next
                                    ' The V value is read like the other fields and calibrated
                                    ' with the same linear form as CXN.
                                    If InStr(Mtr, "V" + MCU_SEN(a).MCU_DH + "=") > 0 Then
                                        Dim T As String = ""
                                        For i = InStr(Mtr, "V" + MCU_SEN(a).MCU_DH + "=") + 3 To Mtr.Length
                                            If Mid(Mtr, i, 1) <> " " Then
                                                T = T + Mid(Mtr, i, 1)
                                            Else
                                                Exit For
                                            End If
                                        Next
                                        MCU_SEN(a).D_Value = Val(T)
                                        MCU_SEN(a).D_D = MCU_SEN(a).CGQ_A * (MCU_SEN(a).D_Value - MCU_SEN(a).CGQ_K1) + MCU_SEN(a).CGQ_K2
                                        MCU_SEN(a).D_YX = "正常"
                                        If MCU_SEN(a).D_D < MCU_SEN(a).CGQ_MIN Then
                                            MCU_SEN(a).D_YX = "小于最小值"
                                            Invoke(New EventHandler(AddressOf PlayWMV))
                                        End If
                                        If MCU_SEN(a).D_D > MCU_SEN(a).CGQ_MAX Then
                                            MCU_SEN(a).D_YX = "大于最大值"
                                            '弹出警告
                                            Invoke(New EventHandler(AddressOf PlayWMV))

                                        End If
                                        Dim cmdData As New OleDbCommand
                                        cmdData.CommandText = "insert into s_data ([MCU_NO],[MCU_MK],[MCU_DH],[D_Time],[D_WD],[D_Value],[D_YX],[D_D],[D_DW])values(?,?,?,?,?,?,?,?,?)"
                                        cmdData.Parameters.AddWithValue("@MCU_NO", If(MCU_SEN(a).MCU_NO, ""))
                                        cmdData.Parameters.AddWithValue("@MCU_MK", If(MCU_SEN(a).MCU_MK, ""))
                                        cmdData.Parameters.AddWithValue("@MCU_DH", If(MCU_SEN(a).MCU_DH, ""))
                                        cmdData.Parameters.AddWithValue("@D_Time", CStr(MCU_SEN(a).D_Time))
                                        cmdData.Parameters.AddWithValue("@D_WD", MCU_SEN(a).D_WD)
                                        cmdData.Parameters.AddWithValue("@D_Value", MCU_SEN(a).D_Value)
                                        cmdData.Parameters.AddWithValue("@D_YX", MCU_SEN(a).D_YX)
                                        cmdData.Parameters.AddWithValue("@D_D", MCU_SEN(a).D_D)
                                        cmdData.Parameters.AddWithValue("@D_DW", If(MCU_SEN(a).CGQ_DW, ""))
                                        If (CONN.State = ConnectionState.Broken) Or (CONN.State = ConnectionState.Closed) Then
                                            CONN.Close()
                                            CONN.Open()
                                        End If
                                        cmdData.Connection = CONN
                                        cmdData.ExecuteNonQuery()
                                        cmdData.Dispose()
                                        Invoke(New EventHandler(AddressOf InitGrid))
                                    End If
                                ElseIf InStr(Mtr, "I8=") > 0 Then
                                    For i = InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + "UIN") + 5 To Mystr.Length
                                        Mtr = Mtr + Mid(Mystr, i, 1)
                                        If InStr(Mtr, "I8=") > 0 And Mid(Mystr, i, 1) = " " Then Exit For
                                    Next
                                    If InStr(Mtr, "I" + MCU_SEN(a).MCU_DH + "=") > 0 Then

                                        Dim T As String = ""
                                        For i = InStr(Mtr, "I" + MCU_SEN(a).MCU_DH + "=") + 3 To Mtr.Length
                                            If Mid(Mtr, i, 1) <> " " Then
                                                T = T + Mid(Mtr, i, 1)
                                            Else
                                                Exit For
                                            End If
                                        Next

                                        MCU_SEN(a).D_Value = Val(T)
                                        ' D_D = A*(D_Value-4)/16 + K2 + K3*D_Value. With A=10,
                                        ' D_Value=12, K2=0 and K3=0 this gives 10*8/16 = 5.
                                        MCU_SEN(a).D_D = MCU_SEN(a).CGQ_A * (MCU_SEN(a).D_Value - 4) / 16 + MCU_SEN(a).CGQ_K2 + MCU_SEN(a).CGQ_K3 * MCU_SEN(a).D_Value '水压变送器
                                        MCU_SEN(a).D_YX = "正常"
                                        If MCU_SEN(a).D_D < MCU_SEN(a).CGQ_MIN Then
                                            MCU_SEN(a).D_YX = "小于最小值"
                                            Invoke(New EventHandler(AddressOf PlayWMV))
                                        End If
                                        If MCU_SEN(a).D_D > MCU_SEN(a).CGQ_MAX Then
                                            MCU_SEN(a).D_YX = "大于最大值"
                                            '弹出警告
                                            Invoke(New EventHandler(AddressOf PlayWMV))

                                        End If
                                        Dim cmdData As New OleDbCommand
                                        cmdData.CommandText = "insert into s_data ([MCU_NO],[MCU_MK],[MCU_DH],[D_Time],[D_WD],[D_Value],[D_YX],[D_D],[D_DW])values(?,?,?,?,?,?,?,?,?)"
                                        cmdData.Parameters.AddWithValue("@MCU_NO", If(MCU_SEN(a).MCU_NO, ""))
                                        cmdData.Parameters.AddWithValue("@MCU_MK", If(MCU_SEN(a).MCU_MK, ""))
                                        cmdData.Parameters.AddWithValue("@MCU_DH", If(MCU_SEN(a).MCU_DH, ""))
                                        cmdData.Parameters.AddWithValue("@D_Time", CStr(MCU_SEN(a).D_Time))
                                        cmdData.Parameters.AddWithValue("@D_WD", MCU_SEN(a).D_WD)
                                        cmdData.Parameters.AddWithValue("@D_Value", MCU_SEN(a).D_Value)
                                        cmdData.Parameters.AddWithValue("@D_YX", MCU_SEN(a).D_YX)
                                        cmdData.Parameters.AddWithValue("@D_D", MCU_SEN(a).D_D)
                                        cmdData.Parameters.AddWithValue("@D_DW", If(MCU_SEN(a).CGQ_DW, ""))
                                        If (CONN.State = ConnectionState.Broken) Or (CONN.State = ConnectionState.Closed) Then
                                            CONN.Close()
                                            CONN.Open()
                                        End If
                                        cmdData.Connection = CONN
                                        cmdData.ExecuteNonQuery()
                                        cmdData.Dispose()
                                        Invoke(New EventHandler(AddressOf InitGrid))
                                    End If
                                End If
                            End If

                        ElseIf MCU_SEN(a).MCU_Index.Substring(MCU_SEN(a).MCU_Index.Length - 3, 3) = "RrN" Then
                            Mtr = ""
                            If InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + MCU_SEN(a).MCU_Index.Substring(MCU_SEN(a).MCU_Index.Length - 3, 3)) > 0 Then
                                MCU_SEN(a).D_Time = Mid(Mystr, InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + "RrN") - 18, 18)
                                ' Collection stops at the first space after "r8=".
                                For i = InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + "RrN") + 5 To Mystr.Length
                                    Mtr = Mtr + Mid(Mystr, i, 1)
                                    If InStr(Mtr, "r8=") > 0 And Mid(Mystr, i, 1) = " " Then Exit For
                                Next
                                ' D1 carries the r value into the calculation in the R block
                                ' below.
                                Dim D1 As Double

                                If InStr(Mtr, "r" + MCU_SEN(a).MCU_DH + "=") > 0 Then

                                    Dim T As String = ""
                                    For i = InStr(Mtr, "r" + MCU_SEN(a).MCU_DH + "=") + 3 To Mtr.Length
                                        If Mid(Mtr, i, 1) <> " " Then
                                            T = T + Mid(Mtr, i, 1)
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    MCU_SEN(a).D_Value = Val(T)
                                    D1 = MCU_SEN(a).D_Value
                                End If
                                ' The R field is read only after the r field, because the sum and
                                ' ratio below need D1.
                                If InStr(Mtr, "R" + MCU_SEN(a).MCU_DH + "=") > 0 Then
                                    Dim T As String = ""
                                    For i = InStr(Mtr, "R" + MCU_SEN(a).MCU_DH + "=") + 3 To Mtr.Length
                                        If Mid(Mtr, i, 1) <> " " Then
                                            T = T + Mid(Mtr, i, 1)
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    Dim D2 As Double
                                    MCU_SEN(a).D_WD = Val(T)
                                    D2 = MCU_SEN(a).D_WD
                                    ' D_WD becomes the sum of the two fields and D_Value becomes R
                                    ' divided by r. With r=20 and R=30, D_WD is 50 and D_Value is
                                    ' 1.5. A zero r gives D_Value 0 rather than a division by
                                    ' zero.
                                    MCU_SEN(a).D_WD = D2 + D1 '温度值
                                    If D1 <> 0 Then '温湿度
                                        MCU_SEN(a).D_Value = D2 / D1 '湿度
                                    Else
                                        MCU_SEN(a).D_Value = 0
                                    End If
                                    ' Calibrated with the temperature, as ZXN is: A*(D_Value-K1)*K5 + B*(D_WD-T0) + K2.
                                    MCU_SEN(a).D_D = MCU_SEN(a).CGQ_A * (MCU_SEN(a).D_Value - MCU_SEN(a).CGQ_K1) * MCU_SEN(a).CGQ_K5 + MCU_SEN(a).CGQ_B * (MCU_SEN(a).D_WD - MCU_SEN(a).CGQ_T0) + MCU_SEN(a).CGQ_K2

                                    MCU_SEN(a).D_YX = "正常"
                                    If MCU_SEN(a).D_D < MCU_SEN(a).CGQ_MIN Then
                                        MCU_SEN(a).D_YX = "小于最小值"
                                        Invoke(New EventHandler(AddressOf PlayWMV))
                                    End If
                                    If MCU_SEN(a).D_D > MCU_SEN(a).CGQ_MAX Then
                                        MCU_SEN(a).D_YX = "大于最大值"
                                        '弹出警告
                                        Invoke(New EventHandler(AddressOf PlayWMV))

                                    End If
                                End If
                                ' Unlike ZXN, CXN, UIN and SWN, this row is inserted whenever the
                                ' RrN header is present, even without r or R fields, using
                                ' whatever values the entry holds at that point.
                                Dim cmdData As New OleDbCommand
                                cmdData.CommandText = "insert into s_data ([MCU_NO],[MCU_MK],[MCU_DH],[D_Time],[D_WD],[D_Value],[D_YX],[D_D],[D_DW])values(?,?,?,?,?,?,?,?,?)"
                                cmdData.Parameters.AddWithValue("@MCU_NO", If(MCU_SEN(a).MCU_NO, ""))
                                cmdData.Parameters.AddWithValue("@MCU_MK", If(MCU_SEN(a).MCU_MK, ""))
                                cmdData.Parameters.AddWithValue("@MCU_DH", If(MCU_SEN(a).MCU_DH, ""))
                                cmdData.Parameters.AddWithValue("@D_Time", CStr(MCU_SEN(a).D_Time))
                                cmdData.Parameters.AddWithValue("@D_WD", MCU_SEN(a).D_WD)
                                cmdData.Parameters.AddWithValue("@D_Value", MCU_SEN(a).D_Value)
                                cmdData.Parameters.AddWithValue("@D_YX", MCU_SEN(a).D_YX)
                                cmdData.Parameters.AddWithValue("@D_D", MCU_SEN(a).D_D)
                                cmdData.Parameters.AddWithValue("@D_DW", If(MCU_SEN(a).CGQ_DW, ""))
                                If (CONN.State = ConnectionState.Broken) Or (CONN.State = ConnectionState.Closed) Then
                                    CONN.Close()
                                    CONN.Open()
                                End If
                                cmdData.Connection = CONN
                                cmdData.ExecuteNonQuery()
                                cmdData.Dispose()
                                Invoke(New EventHandler(AddressOf InitGrid))
                            End If
                        ElseIf MCU_SEN(a).MCU_Index.Substring(MCU_SEN(a).MCU_Index.Length - 3, 3) = "KGN" Then
                            '开关阀
                            Mtr = ""
                            If InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + MCU_SEN(a).MCU_Index.Substring(MCU_SEN(a).MCU_Index.Length - 3, 3)) > 0 Then
                                MCU_SEN(a).D_Time = Mid(Mystr, InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + "KGN") - 18, 18)
                                ' Collection stops at the first space after "W8=".
                                For i = InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + "KGN") + 5 To Mystr.Length
                                    Mtr = Mtr + Mid(Mystr, i, 1)
                                    If InStr(Mtr, "W8=") > 0 And Mid(Mystr, i, 1) = " " Then Exit For
                                Next


                                If InStr(Mtr, "Switch" + MCU_SEN(a).MCU_DH + "=") > 0 Then

                                    Dim T As String = ""
                                    ' Skips "Switch", MCU_DH and "=", which is eight characters
                                    ' when MCU_DH is one character.
                                    For i = InStr(Mtr, "Switch" + MCU_SEN(a).MCU_DH + "=") + 8 To Mtr.Length
                                        If Mid(Mtr, i, 1) <> " " Then
                                            T = T + Mid(Mtr, i, 1)
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    ' The field is read as hexadecimal and stored as a string of
                                    ' binary digits, so "1A" gives 26 and then "11010". An empty
                                    ' or non-hex value throws, which ends the sensor loop for this
                                    ' message.
                                    MCU_SEN(a).D_KG = Convert.ToString(Convert.ToInt32(T, 16), 2)
                                End If

                                If InStr(Mtr, "T" + MCU_SEN(a).MCU_DH + "=") > 0 Then
                                    Dim T As String = ""
                                    For i = InStr(Mtr, "T" + MCU_SEN(a).MCU_DH + "=") + 3 To Mtr.Length
                                        If Mid(Mtr, i, 1) <> " " Then
                                            T = T + Mid(Mtr, i, 1)
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    ' The T value is stored in D_WD and later written to the D_T
                                    ' column.
                                    MCU_SEN(a).D_WD = Val(T)
                                End If
                                If InStr(Mtr, "W" + MCU_SEN(a).MCU_DH + "=") > 0 Then
                                    Dim T As String = ""
                                    For i = InStr(Mtr, "W" + MCU_SEN(a).MCU_DH + "=") + 3 To Mtr.Length
                                        If Mid(Mtr, i, 1) <> " " Then
                                            T = T + Mid(Mtr, i, 1)
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    MCU_SEN(a).D_Value = Val(T)
                                    ' The W value is range-checked as it is, without calibration.
                                    MCU_SEN(a).D_D = MCU_SEN(a).D_Value 'KGN
                                    MCU_SEN(a).D_YX = "正常"
                                    If MCU_SEN(a).D_D < MCU_SEN(a).CGQ_MIN Then
                                        MCU_SEN(a).D_YX = "小于最小值"
                                        Invoke(New EventHandler(AddressOf PlayWMV))
                                    End If
                                    If MCU_SEN(a).D_D > MCU_SEN(a).CGQ_MAX Then
                                        MCU_SEN(a).D_YX = "大于最大值"
                                        Invoke(New EventHandler(AddressOf PlayWMV))

                                    End If
                                End If
                                ' Switch rows go to s_data_KGN, with the T value as D_T, the W
                                ' value as D_W and the bit string as D_KG. The row is written
                                ' whenever the header is found, and no InitGrid call follows.
                                ' Fields missing from the message keep the values from an earlier
                                ' reading.
                                Dim cmdData As New OleDbCommand
                                cmdData.CommandText = "insert into s_data_KGN ([MCU_NO],[MCU_MK],[MCU_DH],[D_Time],[D_T],[D_W],[D_YX],[D_KG])values(?,?,?,?,?,?,?,?)"
                                cmdData.Parameters.AddWithValue("@MCU_NO", If(MCU_SEN(a).MCU_NO, ""))
                                cmdData.Parameters.AddWithValue("@MCU_MK", If(MCU_SEN(a).MCU_MK, ""))
                                cmdData.Parameters.AddWithValue("@MCU_DH", If(MCU_SEN(a).MCU_DH, ""))
                                cmdData.Parameters.AddWithValue("@D_Time", CStr(MCU_SEN(a).D_Time))
                                cmdData.Parameters.AddWithValue("@D_T", MCU_SEN(a).D_WD)
                                cmdData.Parameters.AddWithValue("@D_W", MCU_SEN(a).D_Value)
                                cmdData.Parameters.AddWithValue("@D_YX", MCU_SEN(a).D_YX)
                                cmdData.Parameters.AddWithValue("@D_KG", If(MCU_SEN(a).D_KG, ""))
                                If (CONN.State = ConnectionState.Broken) Or (CONN.State = ConnectionState.Closed) Then
                                    CONN.Close()
                                    CONN.Open()
                                End If
                                cmdData.Connection = CONN
                                cmdData.ExecuteNonQuery()
                                cmdData.Dispose()
                            End If
                        ElseIf MCU_SEN(a).MCU_Index.Substring(MCU_SEN(a).MCU_Index.Length - 3, 3) = "SWN" Then 'SWN,1接口接水位
                            Mtr = ""
                            If InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + MCU_SEN(a).MCU_Index.Substring(MCU_SEN(a).MCU_Index.Length - 3, 3)) > 0 Then
                                MCU_SEN(a).D_Time = Mid(Mystr, InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + "SWN") - 18, 18)
                                ' Pos is the first character after a five-character header.
                                Dim Pos As Integer = InStr(Mystr, "M" + MCU_SEN(a).MCU_MK + "SWN") + 5
                                Mtr = Mtr + Mid(Mystr, Pos, Mystr.Length - Pos)


                                ' An SWN row is stored only when this channel's Water field is
                                ' found.
                                If InStr(Mtr, "Water" + MCU_SEN(a).MCU_DH + "=") > 0 Then

                                    Dim T As String = ""
                                    ' Skips "Water", MCU_DH and "=", which is seven characters
                                    ' when MCU_DH is one character.
                                    For i = InStr(Mtr, "Water" + MCU_SEN(a).MCU_DH + "=") + 7 To Mtr.Length
                                        If Mid(Mtr, i, 1) <> " " Then
                                            T = T + Mid(Mtr, i, 1)
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    MCU_SEN(a).D_Value = Val(T)
                                    ' The water value is used as it is, both for the range check
                                    ' and for D_D.
                                    MCU_SEN(a).D_D = MCU_SEN(a).D_Value
                                    MCU_SEN(a).D_YX = "正常"
                                    If MCU_SEN(a).D_D < MCU_SEN(a).CGQ_MIN Then
                                        MCU_SEN(a).D_YX = "小于最小值"
                                        Invoke(New EventHandler(AddressOf PlayWMV))
                                    End If
                                    If MCU_SEN(a).D_D > MCU_SEN(a).CGQ_MAX Then
                                        MCU_SEN(a).D_YX = "大于最大值"
                                        '弹出警告
                                        Invoke(New EventHandler(AddressOf PlayWMV))

                                    End If
                                    Dim cmdData As New OleDbCommand
                                    cmdData.CommandText = "insert into s_data ([MCU_NO],[MCU_MK],[MCU_DH],[D_Time],[D_WD],[D_Value],[D_YX],[D_D],[D_DW])values(?,?,?,?,?,?,?,?,?)"
                                    cmdData.Parameters.AddWithValue("@MCU_NO", If(MCU_SEN(a).MCU_NO, ""))
                                    cmdData.Parameters.AddWithValue("@MCU_MK", If(MCU_SEN(a).MCU_MK, ""))
                                    cmdData.Parameters.AddWithValue("@MCU_DH", If(MCU_SEN(a).MCU_DH, ""))
                                    cmdData.Parameters.AddWithValue("@D_Time", CStr(MCU_SEN(a).D_Time))
                                    cmdData.Parameters.AddWithValue("@D_WD", MCU_SEN(a).D_WD)
                                    cmdData.Parameters.AddWithValue("@D_Value", MCU_SEN(a).D_Value)
                                    cmdData.Parameters.AddWithValue("@D_YX", MCU_SEN(a).D_YX)
                                    cmdData.Parameters.AddWithValue("@D_D", MCU_SEN(a).D_D)
                                    cmdData.Parameters.AddWithValue("@D_DW", If(MCU_SEN(a).CGQ_DW, ""))
                                    If (CONN.State = ConnectionState.Broken) Or (CONN.State = ConnectionState.Closed) Then
                                        CONN.Close()
                                        CONN.Open()
                                    End If
                                    cmdData.Connection = CONN
                                    cmdData.ExecuteNonQuery()
                                    cmdData.Dispose()
                                    Invoke(New EventHandler(AddressOf InitGrid))
                                End If
                            End If
                        End If

                    End If
                Next
            Catch ex As Exception
                log.Error("MCU-MDF8-Data数据处理异常：" + ex.ToString)
            End Try
        End If

        '更新报文
        Try
            ' Every message is stored in S_BW, whether it was a rain report or a sensor report and
            ' whether or not it passed the checksum. The row holds the current time as text and
            ' Dstr, with null sent as empty text. It uses CONN in whatever state the steps above
            ' left it. An exception here is logged and the method ends.
            Dim Str As String = "insert into S_BW(T,BW) values(?,?)"
            Dim cmd As New OleDbCommand
            cmd.CommandText = Str
            cmd.Parameters.AddWithValue("@T", CStr(Now))
            cmd.Parameters.AddWithValue("@BW", If(Dstr, ""))
            cmd.Connection = CONN
            cmd.ExecuteNonQuery()
            cmd.Dispose()
        Catch ex As Exception
            log.Error("更新报文异常：" + ex.ToString)
        End Try
    End Sub

End Class
