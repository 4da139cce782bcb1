' Converts the serial buffer ReceivedBytes into a space-separated hex string and a character
' string. The character form updates the matching Module1.myMCU entries. The frame then goes to
' MDF8 if it contains "Sn"; otherwise it goes to RTU_Data, but only when it passes the CRC16 check
' and names a station.
Imports MCU.Form1



Imports System.IO.Ports '串口通讯，必须Imports
Imports System.Math
Imports System.Threading
Imports Microsoft.VisualBasic
Imports System.Data.OleDb


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "历史数据"

    '历史数据

#End Region

    Private Sub EventReceiveData()
        Dim idx As Integer
        Dim hexData As String = Nothing, asciiData As String = Nothing
        Dim stationNo As String = Nothing
        Try
            For idx = 0 To UBound(ReceivedBytes, 1)
                ' Each byte is prefixed with "00" and only the last two hex digits are kept, so 10
                ' becomes "0A ".
                hexData = hexData & Mid("00" & Hex(ReceivedBytes(idx)), ("00" & Hex(ReceivedBytes(idx))).Length - 1, 2) & " "
            Next
            hexData = hexData.Trim()
            If Len(hexData) > 0 Then
                PortCloseTime = 0
                ' Stepping by 3 visits each "XX " group at positions 1, 4, 7 and turns it back
                ' into one character.
                For idx = 1 To Len(hexData) - 1 Step 3
                    asciiData &= Chr(CInt("&H" & Trim(Mid(hexData, idx, 3))))
                Next
                If checkSerial_str Then My.Forms.MCU_SET_CZ.DataStr = asciiData
                DataStr = hexData
                ' FreshList runs on the UI thread through Invoke, and only once the hex text
                ' reaches 150 characters (50 bytes).
                If Not (DataStr.Length < 150) Then Me.Invoke(New EventHandler(AddressOf FreshList))
                For idx = 1 To UBound(Module1.myMCU, 1)
                    ' Without "Sn=", InStr gives 0, so the five characters compared start at
                    ' position 3.
                    If Module1.myMCU(idx).MCU_NO = Mid(asciiData, InStr(asciiData, "Sn=") + 3, 5) Then
                        Module1.myMCU(idx).M_Time = Now
                        If InStr(asciiData, "AccRain") > 0 Then
                        Else
                            If InStr(asciiData, "T") > 0 Then Module1.myMCU(idx).M_T = Val(Mid(asciiData, InStr(asciiData, "T") + 2, 5))
                            If InStr(asciiData, "Supply") > 0 Then Module1.myMCU(idx).M_V = Val(Mid(asciiData, InStr(asciiData, "Supply") + 7, 4))
                        End If
                        Module1.myMCU(idx).Net_state = "在线"
                    End If
                Next
                If InStr(asciiData, "Sn") > 0 Then
                    MDF8(asciiData, hexData)
                Else
                    ' The last four characters must equal Module1.CRC16 over ReceivedBytes;
                    ' shorter text makes Substring throw into the Catch.
                    If asciiData.Substring(asciiData.Length - 4, 4) = Module1.CRC16(ReceivedBytes, 0, UBound(ReceivedBytes, 1) - 3) Then
                        If InStr(asciiData, "ST") > 0 Or InStr(asciiData, "0451") > 0 Then
                            If InStr(asciiData, "0451") > 0 Then stationNo = asciiData.Substring(InStr(asciiData, "0451") - 11, 10)
                            ' When both markers appear, "ST" wins because it is assigned last.
                            If InStr(asciiData, "ST") > 0 Then stationNo = asciiData.Substring(InStr(asciiData, "ST") + 2, 10)
                            For idx = 1 To UBound(Module1.myMCU, 1)
                                If Module1.myMCU(idx).MCU_NO = stationNo.Trim() Then Module1.myMCU(idx).Net_state = "在线"
                            Next
                            RTU_Data(asciiData, hexData)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure is only logged; the frame is dropped.
            Module1.log.Error("串口数据委托异常：" & ex.ToString())
        End Try
    End Sub

End Class
