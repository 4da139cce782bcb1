Imports System.Security.Cryptography
Imports System.IO
Module Module1
    ''' <summary>
    ''' Per-sensor record holding station identity, sampling and reporting settings, recent status
    ''' readings, and the sensor range, correction coefficients and last value.
    ''' </summary>
    Public Structure Senior
        Dim MCU_NO As String
        Dim MCU_ZXZBH As String '子系站编号
        Dim MCU_Name As String  ' 电台名称
        Dim MCU_DataLength As Integer
        Dim MCU_Table As String
        Dim MCU_Position As Integer
        Dim D_DateTime As DateTime ' 所采集档案的时间
        Dim C_CYZQ As String ' 采样周期
        Dim C_JSQD As String '初始起点
        Dim C_ZBZQ As String ' 上报周期
        Dim C_YRSJ As Integer ' 采样周期 秒为单位
        Dim C_TX_YRSJ As Integer ' 通讯延迟时间 秒 
        Dim C_TX_DYYS As Integer ' 通讯	单位毫秒
        Dim C_LJYL As Double ' 累计雨量
        Dim M_Time As DateTime ' 时间
        Dim M_GCSJ As DateTime ' 时间
        Dim M_FBSJ As DateTime ' 时间
        Dim M_V As Double '电压
        Dim M_T As Double '电流
        Dim M_SIG As Double '信号
        Dim M_FL As Double
        Dim MCU_MK As String ' mk
        Dim MCU_DH As String ' 电话号码 
        Dim MCU_Index As String ' 索引 
        Dim CGQ_TYPE As String ' 传感器类型
        Dim CGQ_WZ As String '传感器位置
        Dim CGQ_MIN As Double '最小值
        Dim CGQ_MAX As Double '最大值
        Dim CGQ_K1 As Double '修正系数c
        Dim CGQ_K2 As Double
        Dim CGQ_K3 As Double
        Dim CGQ_K4 As Double
        Dim CGQ_K5 As Double
        Dim CGQ_A As Double
        Dim CGQ_B As Double
        Dim CGQ_T0 As Double
        Dim CGQ_DW As String '单位
        Dim D_Time As DateTime '采集时间
        Dim D_WD As Double '温度
        Dim D_Value As Double '测量值
        Dim PJ As Double
        Dim PT As Double
        Dim D_YX As String ' 一位采样值
        Dim D_KG As String ' 一位采样值
        Dim D_D As Decimal '电量
        Dim BZ As String
    End Structure
    ''' <summary>
    ''' Pairs a station number with a start and end time and two integer fields.
    ''' </summary>
    Public Structure _RW
        Dim MCU_NO As String
        Dim Statime As DateTime
        Dim Endtime As DateTime
        Dim ZQ As Integer
        Dim SL As Integer
    End Structure
    ''' <summary>
    ''' Per-station record combining sampling settings, status readings, network address and state,
    ''' and a rain value.
    ''' </summary>
    Public Structure _mcu

        Dim MCU_NO As String
        Dim MCU_Name As String  ' 电台名称
        Dim MCU_ZXZBH As String
        Dim MCU_DataLength As Integer
        Dim D_DateTime As DateTime ' 所采集档案的时间
        Dim C_CYZQ As String ' 采样周期
        Dim C_JSQD As String '初始起点
        Dim C_ZBZQ As String ' 上报周期
        Dim C_YRSJ As Integer ' 采样周期 秒为单位
        Dim C_TX_YRSJ As Integer ' 通讯延迟时间 秒 
        Dim C_TX_DYYS As Integer ' 通讯	单位毫秒
        Dim C_LJYL As Double '累计雨量
        Dim M_Time As DateTime ' 时间
        Dim M_V As Double '电压
        Dim M_T As Double '电流
        Dim M_SIG As Double '信号
        Dim M_FL As Double
        Dim Net_state As String
        Dim Net_IP As String
        Dim Net_Port As String
        Dim D_Rain As Double '测量值
        Dim Name As String '名字位置
        Dim Pnum As String '名字位置 
    End Structure
    ''' <summary>
    ''' Per-RTU record with section number, latest water level with its measured and published
    ''' times, voltage and network address.
    ''' </summary>
    Public Structure _rtu
        Dim NO As String
        Dim XM As String
        Dim BD As String
        Dim GQ As String 'id
        Dim GD As String
        Dim RTU_CLZQ As Double 
        Dim RTU_CCZQ As Double
        Dim RTU_CCCS As Double
        Dim SBZS As Integer
        Dim BJKG As Boolean
        Dim _MIN As Double
        Dim _MAX As Double
        Dim DMBH As String '断面编号
        Dim ZXZ As String '最新水位
        Dim MM As String '密码
        Dim GCSJ As DateTime '测量水位时间
        Dim FBSJ As DateTime '发布水位时间
        Dim GNM As String
        Dim SJK As Double '实测流量
        Dim XJK As Double
        Dim _GD As Double '高度
        Dim JD As Double '经度
        Dim GC As Double '堪测
        Dim VT As Double '电压
        Dim SIG As Double
        Dim S As String
        Dim AI As Double
        Dim GCJZ As Double
        Dim NET_IP As String
        Dim NET_Port As String
        Dim onLine As String
        Dim M_Time As DateTime ' 时间
    End Structure
    ''' <summary>
    ''' Session record; MMXG compares pass with the entered current password and uses name to find
    ''' the s_user row.
    ''' </summary>
    Public Structure _user
        Dim name As String
        Dim pass As String
        Dim bz As String
        Dim qx As Integer
        Dim state As Integer
        Dim login As Boolean
    End Structure
    ''' <summary>
    ''' Public module fields are visible to all code in the project; elements of these structure
    ''' arrays change in place when edited through the index.
    ''' </summary>
    Public MCU_SEN() As Senior
    Public myMCU() As _mcu
    Public RTU() As _rtu 
    ''' <summary>
    ''' Because mUser is a structure field, member assignments such as mUser.pass update the shared
    ''' record directly.
    ''' </summary>
    Public mUser As _user
    Public RW() As _RW
    ''' <summary>
    ''' Encrypts SourceStr with DES in ECB mode with PKCS7 padding, returning uppercase hex with two
    ''' characters per byte, or an empty string on any error.
    ''' </summary>
    Public Function EncryptDes(ByVal SourceStr As String, ByVal myKey As String) As String ' DES加密返回十六进制值
        Dim dvrC As New DESCryptoServiceProvider
        Dim buffer As Byte()
        Dim i As Integer
        EncryptDes = ""
        Try
            buffer = Text.Encoding.Default.GetBytes(SourceStr)
            dvrC.Padding = Security.Cryptography.PaddingMode.PKCS7
            dvrC.Mode = Security.Cryptography.CipherMode.ECB
            ' DES needs an 8-byte key, so any other key length makes this assignment throw, and
            ' the Catch returns an empty string.
            dvrC.Key = Text.Encoding.ASCII.GetBytes(myKey)
            Dim ms As New MemoryStream
            Dim dvrCs As New CryptoStream(ms, dvrC.CreateEncryptor, CryptoStreamMode.Write)
            ' StreamWriter encodes as UTF-8 by default, so those are the bytes that get encrypted.
            Dim sw As New StreamWriter(dvrCs)
            sw.Write(SourceStr)
            sw.Flush()
            ' This writes the final padded block. Padding always adds 1 to 8 bytes, so 5 ASCII
            ' characters become 8 bytes (16 hex characters) and 8 characters become 16 bytes (32
            ' hex characters).
            dvrCs.FlushFinalBlock()
            ms.Flush()
            Dim bee() As Byte = ms.ToArray
            For i = 0 To ms.Length - 1
                EncryptDes = EncryptDes & bee(i).ToString("X2")
            Next
            '顺序为ms,dvrCs,sw，必须dispose，否者不能解密
            sw.Dispose()
            dvrCs.Dispose()
            ms.Dispose()
        Catch ex As Exception
            EncryptDes = ""
            Exit Function
        End Try
        Return EncryptDes
    End Function
    ''' <summary>
    ''' Logger named after the module's type; CRC16 writes caught exceptions to it.
    ''' </summary>
    Public ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)
    ''' <summary>
    ''' Computes CRC-16 with initial value FFFF and reflected polynomial A001 over size bytes of
    ''' Data from start, returning four hex digits with the high byte first; for example, the ASCII
    ''' bytes 123456789 give 4B37.
    ''' </summary>
    Public Function CRC16(ByVal Data() As Byte, ByVal start As Integer, ByVal size As Integer) As String
        ' 0x8005 反序 0xA001
        ' 计算 
        Try
            ' ah acts as the low byte of the register and al as the high byte: data is XORed into
            ' ah, and bits shift from al down into ah.
            Dim ah As Byte = 255
            Dim al As Byte = 255
            Dim d1 As Byte = 1   '0x0001
            Dim d2 As Byte = 160  '0xA000
            Dim i As Integer
            Dim j As Integer
            Dim a As Byte
            Dim b As Byte
            ' A size of zero skips the loop and returns FFFF; a range past the end of Data throws,
            ' is logged and returns an empty string.
            For i = 0 To size - 1 Step 1
                '----- 数据和AH进行异或运算
                ah = ah Xor Data(start + i)
                For j = 0 To 7 Step 1
                    '----- 将AH和AL向右移一位 
                    a = al
                    b = ah
                    ' Integer division by 2 shifts right by one bit; a and b keep the bytes from
                    ' before the shift so the carried bit and the dropped bit can still be tested.
                    al = al \ 2
                    ah = ah \ 2
                    If (a And &H1) = &H1 Then
                        ah = ah Or &H80 '   If the LSB of AL is 1, set the MSB of AH to 1
                    End If
                    '----- 检查AH的LSB 
                    If (b And &H1) = &H1 Then
                        '----- 如果AH的LSB为1
                        '----- 将AH和0xA001进行异或运算 
                        al = al Xor d2
                        ah = ah Xor d1
                    End If
                Next j
            Next i

            ' Hex of a Byte gives one or two characters, so a single digit gets a leading zero and
            ' the result stays four characters long.
            Return (IIf(Hex(al).Length = 2, Hex(al), "0" + Hex(al)) & IIf(Hex(ah).Length = 2, Hex(ah), "0" + Hex(ah)))
        Catch ex As Exception
            log.Error(ex.ToString)
            Return ""
        End Try
    End Function
End Module
