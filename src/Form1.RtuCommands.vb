' Builds command frames for concentrator devices and sends them through myServer and SerialPort1,
' to set and read parameters, set and read the clock, read alarms, and issue an open command.
' Every routine builds an ASCII text from a device number, a sub-number, a fixed command code and
' a payload. It wraps that text as 0x01, text, 0x05, and then appends four characters taken from
' CRC16. The MCU routines search myMCU by number, while the RTU routines index RTU directly and
' take the sub-number from the shared RTU_ZXZBH. A frame goes to the network when the entry has
' both an IP and a port, and also to the serial port when it is open, so one call may send it
' twice.
Imports System
Imports System.IO.Ports
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports log4net

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '-----------------------------给mcu集中器设置参数----------------------------
    Sub Write_Para(ByVal mcu_no As String, ByVal BW As String)
        ' Frames go to the first entry whose MCU_NO equals mcu_no; slot 0 is never searched, and an
        ' unknown number sends nothing and reports nothing.
        Try
            Dim SendStr As String, Str2 As String, i As Integer
            Dim str As String
            Dim SendBuffer() As Byte
            For i = 1 To UBound(myMCU)
                If myMCU(i).MCU_NO = mcu_no Then
                    ' The timestamp comes from the local clock as twelve digits in yyMMddHHmmss
                    ' form and follows "0000" in the payload.
                    str = Now.ToString("yyMMddHHmmss")
                    ' An empty sub-number is replaced with "01" and written back into the shared
                    ' myMCU entry, so later calls for this device also see "01".
                    If myMCU(i).MCU_ZXZBH = "" Then
                        myMCU(i).MCU_ZXZBH = "01"
                    End If

                    ' The two-hex-digit length counts "0000", the twelve-digit timestamp and BW;
                    ' for an 8-character BW that is 4+12+8=24, sent as "18". A length above 255
                    ' formats as three digits and shifts the rest of the header.
                    Dim size As Integer = ("0000" & str & BW).Length
                    SendStr = mcu_no & myMCU(i).MCU_ZXZBH & "04514280" & size.ToString("X2") & Chr(&H2) & "0000" & str & BW
                    ' ReDim sets the upper bound to Length+5, so the buffer holds Length+6 bytes:
                    ' the lead byte, the text at 1..Length, the 0x05 byte, and four checksum
                    ' bytes.
                    ReDim SendBuffer(SendStr.Length + 5)
                    SendBuffer(0) = &H1
                    ' Each character becomes one byte through Asc; j starts at 1 because Mid is
                    ' 1-based, which also places each character at buffer index j.
                    For j = 1 To SendStr.Length
                        SendBuffer(j) = Asc(Mid(SendStr, j, 1))
                    Next
                    SendBuffer(SendStr.Length + 1) = &H5
                    ' The arguments 0 and Length+2 match the span from the lead byte through the
                    ' 0x05 byte, so the checksum characters themselves are not covered.
                    Str2 = CRC16(SendBuffer, 0, SendStr.Length + 2)
                    ' Only the first four characters of the CRC16 result are used; a shorter
                    ' result gives Asc an empty string, which throws into the Catch before
                    ' anything is sent.
                    SendBuffer(SendStr.Length + 2) = Asc(Mid(Str2, 1, 1))
                    SendBuffer(SendStr.Length + 3) = Asc(Mid(Str2, 2, 1))
                    SendBuffer(SendStr.Length + 4) = Asc(Mid(Str2, 3, 1))
                    SendBuffer(SendStr.Length + 5) = Asc(Mid(Str2, 4, 1))
                    ' And evaluates both tests; the network send needs both address and port
                    ' non-empty, and the serial write below runs regardless of this check.
                    If myMCU(i).Net_IP <> "" And myMCU(i).Net_Port <> "" Then
                        myServer.SendData(SendBuffer, myMCU(i).Net_IP, myMCU(i).Net_Port)
                    End If
                    If SerialPort1.IsOpen Then
                        SerialPort1.Write(SendBuffer, 0, SendBuffer.Length)
                    End If
                    ' Exit For stops at the first match, so any later entry with the same number
                    ' is never sent to.
                    Exit For
                End If
            Next

        Catch ex As Exception
            ' Errors are only logged; the caller gets no signal that the frame was not sent.
            log.Error(ex.ToString)

            Exit Sub
        End Try
    End Sub
    '-----------------------------读mcu集中器设置参数----------------------------
    Sub Read_Para(ByVal mcu_no As String, ByVal BW As String)
        Try
            Dim SendStr As String, Str2 As String, i As Integer
            Dim str As String
            Dim SendBuffer() As Byte
            For i = 1 To UBound(myMCU)
                If myMCU(i).MCU_NO = mcu_no Then
                    str = Now.ToString("yyMMddHHmmss")
                    If myMCU(i).MCU_ZXZBH = "" Then
                        myMCU(i).MCU_ZXZBH = "01"
                    End If

                    ' Here the length-and-code portion is the fixed text "0451438013", which does
                    ' not change with BW's length, although BW is still appended after the
                    ' timestamp.
                    SendStr = mcu_no & myMCU(i).MCU_ZXZBH & "0451438013" & Chr(&H2) & "0000" & str & BW
                    ReDim SendBuffer(SendStr.Length + 5)
                    SendBuffer(0) = &H1
                    For j = 1 To SendStr.Length
                        SendBuffer(j) = Asc(Mid(SendStr, j, 1))
                    Next
                    SendBuffer(SendStr.Length + 1) = &H5

                    Str2 = CRC16(SendBuffer, 0, SendStr.Length + 2)
                    SendBuffer(SendStr.Length + 2) = Asc(Mid(Str2, 1, 1))
                    SendBuffer(SendStr.Length + 3) = Asc(Mid(Str2, 2, 1))
                    SendBuffer(SendStr.Length + 4) = Asc(Mid(Str2, 3, 1))
                    SendBuffer(SendStr.Length + 5) = Asc(Mid(Str2, 4, 1))
                    If myMCU(i).Net_IP <> "" And myMCU(i).Net_Port <> "" Then
                        myServer.SendData(SendBuffer, myMCU(i).Net_IP, myMCU(i).Net_Port)
                    End If
                    If SerialPort1.IsOpen Then
                        SerialPort1.Write(SendBuffer, 0, SendBuffer.Length)
                    End If
                    Exit For
                End If
            Next

        Catch ex As Exception
            log.Error(ex.ToString)
            Exit Sub
        End Try
    End Sub
    '-----------------------------给mcu集中器对时----------------------------
    Sub Write_Datetime(ByVal mcu_no As String, ByVal t As String)
        Try
            Dim SendStr As String, Str2 As String, i As Integer
            Dim str As String
            Dim SendBuffer() As Byte
            For i = 1 To UBound(myMCU)
                If myMCU(i).MCU_NO = mcu_no Then
                    If myMCU(i).MCU_ZXZBH = "" Then
                        myMCU(i).MCU_ZXZBH = "01"
                    End If
                    ' The caller's time text t is used verbatim as the payload with no format or
                    ' length check, and no clock timestamp is added.
                    str = t
                    SendStr = mcu_no & myMCU(i).MCU_ZXZBH & "04514A8010" & Chr(&H2) & "0000" & str
                    ReDim SendBuffer(SendStr.Length + 5)
                    SendBuffer(0) = &H1
                    For j = 1 To SendStr.Length
                        SendBuffer(j) = Asc(Mid(SendStr, j, 1))
                    Next
                    SendBuffer(SendStr.Length + 1) = &H5
                    Str2 = CRC16(SendBuffer, 0, SendStr.Length + 2)
                    SendBuffer(SendStr.Length + 2) = Asc(Mid(Str2, 1, 1))
                    SendBuffer(SendStr.Length + 3) = Asc(Mid(Str2, 2, 1))
                    SendBuffer(SendStr.Length + 4) = Asc(Mid(Str2, 3, 1))
                    SendBuffer(SendStr.Length + 5) = Asc(Mid(Str2, 4, 1))
                    If myMCU(i).Net_IP <> "" And myMCU(i).Net_Port <> "" Then
                        myServer.SendData(SendBuffer, myMCU(i).Net_IP, myMCU(i).Net_Port)
                    End If
                    If SerialPort1.IsOpen Then
                        SerialPort1.Write(SendBuffer, 0, SendBuffer.Length)
                    End If

                    Exit For
                End If
            Next

        Catch ex As Exception
            log.Error(ex.ToString)

            Exit Sub
        End Try
    End Sub
    '-----------------------------读mcu集中器日期----------------------------
    Sub Read_Datetime(ByVal mcu_no As String)
        Try
            Dim SendStr As String, Str2 As String, i As Integer
            Dim str As String
            Dim SendBuffer() As Byte
            For i = 1 To UBound(myMCU)
                If myMCU(i).MCU_NO = mcu_no Then
                    If myMCU(i).MCU_ZXZBH = "" Then
                        myMCU(i).MCU_ZXZBH = "01"
                    End If
                    ' The payload is only "0000" plus the current twelve-digit timestamp, with
                    ' nothing after it.
                    str = Now.ToString("yyMMddHHmmss")
                    SendStr = mcu_no & myMCU(i).MCU_ZXZBH & "0451518010" & Chr(&H2) & "0000" & str
                    ReDim SendBuffer(SendStr.Length + 5)
                    SendBuffer(0) = &H1
                    For j = 1 To SendStr.Length
                        SendBuffer(j) = Asc(Mid(SendStr, j, 1))
                    Next
                    SendBuffer(SendStr.Length + 1) = &H5
                    Str2 = CRC16(SendBuffer, 0, SendStr.Length + 2)
                    SendBuffer(SendStr.Length + 2) = Asc(Mid(Str2, 1, 1))
                    SendBuffer(SendStr.Length + 3) = Asc(Mid(Str2, 2, 1))
                    SendBuffer(SendStr.Length + 4) = Asc(Mid(Str2, 3, 1))
                    SendBuffer(SendStr.Length + 5) = Asc(Mid(Str2, 4, 1))
                    If myMCU(i).Net_IP <> "" And myMCU(i).Net_Port <> "" Then
                        myServer.SendData(SendBuffer, myMCU(i).Net_IP, myMCU(i).Net_Port)
                    End If
                    If SerialPort1.IsOpen Then
                        SerialPort1.Write(SendBuffer, 0, SendBuffer.Length)
                    End If

                    Exit For
                End If
            Next

        Catch ex As Exception
            log.Error(ex.ToString)

            Exit Sub
        End Try
    End Sub
    '-----------------------------读集中器报警------------------------------
    Sub Read_BJ(ByVal index As String)
        Try
            Dim SendStr As String
            Dim str As String
            Dim SendBuffer() As Byte
            str = Now.ToString("yyMMddHHmmss")
            ' The entry is taken straight from RTU(index) with no search; the string index is
            ' converted to an array index, so a non-numeric or out-of-range value throws and is
            ' only logged. The sub-number comes from the shared RTU_ZXZBH, and the payload ends
            ' with the fixed "0102".
            SendStr = RTU(index).NO & RTU_ZXZBH & "0451528014" & Chr(&H2) & "0000" & str & "0102"
            ReDim SendBuffer(SendStr.Length + 5)
            SendBuffer(0) = &H1
            For j = 1 To SendStr.Length
                SendBuffer(j) = Asc(Mid(SendStr, j, 1))
            Next
            SendBuffer(SendStr.Length + 1) = &H5

            Dim Str2 = CRC16(SendBuffer, 0, SendStr.Length + 2)
            SendBuffer(SendStr.Length + 2) = Asc(Mid(Str2, 1, 1))
            SendBuffer(SendStr.Length + 3) = Asc(Mid(Str2, 2, 1))
            SendBuffer(SendStr.Length + 4) = Asc(Mid(Str2, 3, 1))
            SendBuffer(SendStr.Length + 5) = Asc(Mid(Str2, 4, 1))
            If RTU(index).NET_IP <> "" And RTU(index).NET_Port <> "" Then
                myServer.SendData(SendBuffer, RTU(index).NET_IP, RTU(index).NET_Port)
            End If
            If SerialPort1.IsOpen = True Then
                SerialPort1.Write(SendBuffer, 0, SendBuffer.Length)
            End If

        Catch ex As Exception
            log.Error(ex.ToString)

        End Try
    End Sub
    Private Sub 数据转发设置ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 数据转发设置ToolStripMenuItem.Click
        ' ShowDialog is modal, so recountDValue runs only after RTU_SET has been closed.
        RTU_SET.ShowDialog()
        recountDValue()
    End Sub
    '-----------------------------集中器开闸------------------------------
    Function Write_OpenL(ByVal index As String, ByVal ML As String) As Boolean
        ' The result stays False unless execution reaches the network send.
        Write_OpenL = False
        Try
            Dim SendStr As String
            Dim str As String
            Dim MNo As Integer
            Dim MI As Integer
            ' ML needs at least four characters, and Val keeps only the leading digits of each
            ' pair. For "0712", MNo is 7 and MI is 12; for "7x12", MNo is 7. A shorter ML throws
            ' in Substring, the error is logged, and the function returns False.
            MNo = Val(ML.Substring(0, 2))
            MI = Val(ML.Substring(2, 2))
            Dim SendBuffer() As Byte
            str = Now.ToString("yyMMddHHmmss")
            ' Both numbers are padded back to two digits and joined by a space, so "0712" becomes
            ' "07 12" in the payload; a value above 99 gives three digits.
            SendStr = RTU(index).NO & RTU_ZXZBH & "0451528016" & Chr(&H2) & "0000" & str & MNo.ToString("00") & Chr(&H20) & MI.ToString("00")
            ReDim SendBuffer(SendStr.Length + 5)
            SendBuffer(0) = &H1
            For j = 1 To SendStr.Length
                SendBuffer(j) = Asc(Mid(SendStr, j, 1))
            Next
            SendBuffer(SendStr.Length + 1) = &H5

            Dim Str2 = CRC16(SendBuffer, 0, SendStr.Length + 2)
            SendBuffer(SendStr.Length + 2) = Asc(Mid(Str2, 1, 1))
            SendBuffer(SendStr.Length + 3) = Asc(Mid(Str2, 2, 1))
            SendBuffer(SendStr.Length + 4) = Asc(Mid(Str2, 3, 1))
            SendBuffer(SendStr.Length + 5) = Asc(Mid(Str2, 4, 1))
            If RTU(index).NET_IP <> "" And RTU(index).NET_Port <> "" Then
                myServer.SendData(SendBuffer, RTU(index).NET_IP, RTU(index).NET_Port)
                ' True only means the network send call returned; it does not wait for a reply,
                ' and serial output alone leaves the result False.
                Write_OpenL = True
            End If
            ' If the serial write throws after a network send, the result is still True, because
            ' the Catch does not reset it.
            If SerialPort1.IsOpen = True Then
                SerialPort1.Write(SendBuffer, 0, SendBuffer.Length)
            End If

        Catch ex As Exception
            log.Error(ex.ToString)

        End Try
    End Function

End Class
