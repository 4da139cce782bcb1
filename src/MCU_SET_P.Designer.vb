<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MCU_SET_P
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.D_IP = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.D_DataBase = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.D_SA = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.D_Password = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RD_EN = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.RD_IP = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.RD_DataBase = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.RD_SA = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.RD_Password = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.G_Port = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.S_Port_en = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.S_Port = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.S_Port_Rate = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.S_Port_Databit = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.S_Port_Bits = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.D_IP)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.D_DataBase)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.D_SA)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.D_Password)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(250, 145)
        Me.GroupBox1.Text = "主数据库"
        Me.GroupBox1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.Text = "服务器："
        Me.Label1.TabIndex = 1
        '
        'D_IP
        '
        Me.D_IP.Location = New System.Drawing.Point(91, 22)
        Me.D_IP.Name = "D_IP"
        Me.D_IP.Size = New System.Drawing.Size(140, 21)
        Me.D_IP.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.Text = "数据库："
        Me.Label2.TabIndex = 3
        '
        'D_DataBase
        '
        Me.D_DataBase.Location = New System.Drawing.Point(91, 49)
        Me.D_DataBase.Name = "D_DataBase"
        Me.D_DataBase.Size = New System.Drawing.Size(140, 21)
        Me.D_DataBase.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 12)
        Me.Label3.Text = "用户名："
        Me.Label3.TabIndex = 5
        '
        'D_SA
        '
        Me.D_SA.Location = New System.Drawing.Point(91, 76)
        Me.D_SA.Name = "D_SA"
        Me.D_SA.Size = New System.Drawing.Size(140, 21)
        Me.D_SA.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 12)
        Me.Label4.Text = "密码："
        Me.Label4.TabIndex = 7
        '
        'D_Password
        '
        Me.D_Password.Location = New System.Drawing.Point(91, 103)
        Me.D_Password.Name = "D_Password"
        Me.D_Password.Size = New System.Drawing.Size(140, 21)
        Me.D_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.D_Password.TabIndex = 8
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RD_EN)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.RD_IP)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.RD_DataBase)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.RD_SA)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.RD_Password)
        Me.GroupBox2.Location = New System.Drawing.Point(274, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(250, 170)
        Me.GroupBox2.Text = "远程数据库"
        Me.GroupBox2.TabIndex = 9
        '
        'RD_EN
        '
        Me.RD_EN.Location = New System.Drawing.Point(10, 20)
        Me.RD_EN.Name = "RD_EN"
        Me.RD_EN.Size = New System.Drawing.Size(120, 16)
        Me.RD_EN.Text = "启用数据转发"
        Me.RD_EN.UseVisualStyleBackColor = True
        Me.RD_EN.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 12)
        Me.Label5.Text = "服务器："
        Me.Label5.TabIndex = 11
        '
        'RD_IP
        '
        Me.RD_IP.Location = New System.Drawing.Point(91, 44)
        Me.RD_IP.Name = "RD_IP"
        Me.RD_IP.Size = New System.Drawing.Size(140, 21)
        Me.RD_IP.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 74)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 12)
        Me.Label6.Text = "数据库："
        Me.Label6.TabIndex = 13
        '
        'RD_DataBase
        '
        Me.RD_DataBase.Location = New System.Drawing.Point(91, 71)
        Me.RD_DataBase.Name = "RD_DataBase"
        Me.RD_DataBase.Size = New System.Drawing.Size(140, 21)
        Me.RD_DataBase.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 101)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 12)
        Me.Label7.Text = "用户名："
        Me.Label7.TabIndex = 15
        '
        'RD_SA
        '
        Me.RD_SA.Location = New System.Drawing.Point(91, 98)
        Me.RD_SA.Name = "RD_SA"
        Me.RD_SA.Size = New System.Drawing.Size(140, 21)
        Me.RD_SA.TabIndex = 16
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 128)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 12)
        Me.Label8.Text = "密码："
        Me.Label8.TabIndex = 17
        '
        'RD_Password
        '
        Me.RD_Password.Location = New System.Drawing.Point(91, 125)
        Me.RD_Password.Name = "RD_Password"
        Me.RD_Password.Size = New System.Drawing.Size(140, 21)
        Me.RD_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.RD_Password.TabIndex = 18
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.G_Port)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 163)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(250, 55)
        Me.GroupBox3.Text = "GPRS"
        Me.GroupBox3.TabIndex = 19
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 12)
        Me.Label9.Text = "端口："
        Me.Label9.TabIndex = 20
        '
        'G_Port
        '
        Me.G_Port.Location = New System.Drawing.Point(91, 20)
        Me.G_Port.Name = "G_Port"
        Me.G_Port.Size = New System.Drawing.Size(140, 21)
        Me.G_Port.TabIndex = 21
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.S_Port_en)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.S_Port)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.S_Port_Rate)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.S_Port_Databit)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.S_Port_Bits)
        Me.GroupBox4.Location = New System.Drawing.Point(274, 188)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(250, 170)
        Me.GroupBox4.Text = "串口"
        Me.GroupBox4.TabIndex = 22
        '
        'S_Port_en
        '
        Me.S_Port_en.Location = New System.Drawing.Point(10, 20)
        Me.S_Port_en.Name = "S_Port_en"
        Me.S_Port_en.Size = New System.Drawing.Size(120, 16)
        Me.S_Port_en.Text = "启用串口"
        Me.S_Port_en.UseVisualStyleBackColor = True
        Me.S_Port_en.TabIndex = 23
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 47)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 12)
        Me.Label10.Text = "串口号："
        Me.Label10.TabIndex = 24
        '
        'S_Port
        '
        Me.S_Port.Location = New System.Drawing.Point(91, 44)
        Me.S_Port.Name = "S_Port"
        Me.S_Port.Size = New System.Drawing.Size(140, 21)
        Me.S_Port.TabIndex = 25
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 74)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 12)
        Me.Label11.Text = "波特率："
        Me.Label11.TabIndex = 26
        '
        'S_Port_Rate
        '
        Me.S_Port_Rate.Location = New System.Drawing.Point(91, 71)
        Me.S_Port_Rate.Name = "S_Port_Rate"
        Me.S_Port_Rate.Size = New System.Drawing.Size(140, 21)
        Me.S_Port_Rate.TabIndex = 27
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 101)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 12)
        Me.Label12.Text = "数据位："
        Me.Label12.TabIndex = 28
        '
        'S_Port_Databit
        '
        Me.S_Port_Databit.Location = New System.Drawing.Point(91, 98)
        Me.S_Port_Databit.Name = "S_Port_Databit"
        Me.S_Port_Databit.Size = New System.Drawing.Size(140, 21)
        Me.S_Port_Databit.TabIndex = 29
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 128)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(77, 12)
        Me.Label13.Text = "停止位："
        Me.Label13.TabIndex = 30
        '
        'S_Port_Bits
        '
        Me.S_Port_Bits.Location = New System.Drawing.Point(91, 125)
        Me.S_Port_Bits.Name = "S_Port_Bits"
        Me.S_Port_Bits.Size = New System.Drawing.Size(140, 21)
        Me.S_Port_Bits.TabIndex = 31
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 300)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 34)
        Me.Button1.Text = "保存"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.TabIndex = 32
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(130, 300)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(100, 34)
        Me.Button2.Text = "关闭"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.TabIndex = 33
        '
        'MCU_SET_P
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(539, 370)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Name = "MCU_SET_P"
        Me.Text = "系统参数设置"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents D_IP As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents D_DataBase As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents D_SA As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents D_Password As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RD_EN As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RD_IP As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents RD_DataBase As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents RD_SA As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents RD_Password As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents G_Port As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents S_Port_en As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents S_Port As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents S_Port_Rate As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents S_Port_Databit As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents S_Port_Bits As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
