Imports System.Management
Imports Microsoft.Win32

Public Class Reg
    Private Sub Reg_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox1.Text = MCU.Reg.GetCpuID()

        Dim rootKey As RegistryKey
        rootKey = My.Computer.Registry.CurrentUser
        Dim childKey As RegistryKey
        childKey = rootKey.OpenSubKey("MCU_REG")
        ' With no saved subkey, TextBox2 stays empty.
        If IsNothing(childKey) Then
        Else
            TextBox2.Text = childKey.GetValue("MCU_REG")
        End If
    End Sub

    Public Shared Function GetDiskID() As String
        Try
            Dim disks As New ManagementObjectSearcher("SELECT * FROM Win32_PhysicalMedia")
            Dim diskID As String = ""

            ' Only the first medium's serial is used, with spaces removed; a null serial throws
            ' and returns "unknow".
            For Each id As ManagementObject In disks.Get()
                diskID = id.Properties("SerialNumber").Value.ToString()
                diskID = diskID.Replace(" ", "")
                Exit For
            Next

            Return diskID
        Catch
            Return "unknow"
        End Try
    End Function

    Public Shared Function GetCpuID() As String 'CPUID
        Try
            Dim cpu As String = ""
            Dim mc As New ManagementClass("Win32_Processor")
            Dim moc As ManagementObjectCollection = mc.GetInstances()
            ' Only the first processor is read.
            For Each mo As ManagementObject In moc
                cpu = mo.Properties("ProcessorId").Value.ToString()
                Exit For
            Next
            moc = Nothing
            mc = Nothing
            Return cpu
        Catch
            Return "unknow"
        End Try
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TextBox2.Text.Trim() <> Module1.EncryptDes(TextBox1.Text.Trim(), "REG_KEY_PLACEHOLDER") Then
            MsgBox("注册失败！请将机器码告知厂商申请注册码，并将正确的注册码填入。")
        Else
            Dim rootKey As RegistryKey
            rootKey = My.Computer.Registry.CurrentUser

            Dim childKey As RegistryKey
            childKey = rootKey.OpenSubKey("MCU_REG")
            ' The code is written only when the subkey is new.
            If (IsNothing(childKey)) Then
                childKey = rootKey.CreateSubKey("MCU_REG")
                childKey.SetValue("MCU_REG", TextBox2.Text.Trim())
            Else

            End If
            MsgBox("注册成功，感谢您的使用！")
        End If
    End Sub
End Class
