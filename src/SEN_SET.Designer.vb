<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SEN_SET
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.MCU_Index = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CGQ_K5 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CGQ_K4 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.BZ = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CGQ_WZ = New System.Windows.Forms.TextBox()
        Me.CGQ_T0 = New System.Windows.Forms.TextBox()
        Me.CGQ_B = New System.Windows.Forms.TextBox()
        Me.CGQ_A = New System.Windows.Forms.TextBox()
        Me.CGQ_K3 = New System.Windows.Forms.TextBox()
        Me.CGQ_K2 = New System.Windows.Forms.TextBox()
        Me.CGQ_K1 = New System.Windows.Forms.TextBox()
        Me.CGQ_MAX = New System.Windows.Forms.TextBox()
        Me.CGQ_MIN = New System.Windows.Forms.TextBox()
        Me.CGQ_DW = New System.Windows.Forms.ComboBox()
        Me.CGQ_TYPE = New System.Windows.Forms.ComboBox()
        Me.MCU_DH = New System.Windows.Forms.ComboBox()
        Me.MCU_MK = New System.Windows.Forms.ComboBox()
        Me.MCU_NO = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.MCU_Index)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.CGQ_K5)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.CGQ_K4)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.BZ)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.CGQ_WZ)
        Me.GroupBox1.Controls.Add(Me.CGQ_T0)
        Me.GroupBox1.Controls.Add(Me.CGQ_B)
        Me.GroupBox1.Controls.Add(Me.CGQ_A)
        Me.GroupBox1.Controls.Add(Me.CGQ_K3)
        Me.GroupBox1.Controls.Add(Me.CGQ_K2)
        Me.GroupBox1.Controls.Add(Me.CGQ_K1)
        Me.GroupBox1.Controls.Add(Me.CGQ_MAX)
        Me.GroupBox1.Controls.Add(Me.CGQ_MIN)
        Me.GroupBox1.Controls.Add(Me.CGQ_DW)
        Me.GroupBox1.Controls.Add(Me.CGQ_TYPE)
        Me.GroupBox1.Controls.Add(Me.MCU_DH)
        Me.GroupBox1.Controls.Add(Me.MCU_MK)
        Me.GroupBox1.Controls.Add(Me.MCU_NO)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(822, 259)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(303, 219)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(263, 12)
        Me.Label19.TabIndex = 58
        Me.Label19.Text = "RTU内部位移：L=K2+K3*sin(（M-K4)）*π/180）"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(10, 236)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(257, 12)
        Me.Label28.TabIndex = 57
        Me.Label28.Text = "其他公式：L=A*(M-K1)+K2  （UIN、485、CXN）"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(16, 219)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(281, 12)
        Me.Label27.TabIndex = 56
        Me.Label27.Text = "RTU公式：L=A*(M²-K1²)+B*(T-TO)+K2+K3*(M-K4)*K5"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(10, 201)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(185, 12)
        Me.Label26.TabIndex = 55
        Me.Label26.Text = "电流公式：L=A*(I-4)/16+K2+K3*I"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(10, 181)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(455, 12)
        Me.Label25.TabIndex = 54
        Me.Label25.Text = "ZX16公式：L=A*(M-K1)*K5+B*(T-T0)+K2+K3*sin(（M-K4)*4.8481368110957×10^-5）"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(16, 161)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(209, 12)
        Me.Label24.TabIndex = 53
        Me.Label24.Text = "ZX8公式：L=A*(M-K1)*K5+B*(T-T0)+K2"
        '
        'MCU_Index
        '
        Me.MCU_Index.FormattingEnabled = True
        Me.MCU_Index.Items.AddRange(New Object() {"振弦-ZXN", "振弦-ZX", "差阻-4-RrN", "差阻-5-RrN", "电压-UIN", "电流-UIN", "测斜-CXN", "开关-KGN", "水文-SWN", "雨量-PT", "位移-WY", "角度-JD", "应力-YL", "水压-WP", "水量-SBL", "温度-WD", "内部位移-NBWY", "水位-Z0", "湿度-WST"})
        Me.MCU_Index.Location = New System.Drawing.Point(411, 16)
        Me.MCU_Index.Name = "MCU_Index"
        Me.MCU_Index.Size = New System.Drawing.Size(76, 20)
        Me.MCU_Index.TabIndex = 48
        Me.MCU_Index.Text = "振弦-ZXN"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(348, 22)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(65, 12)
        Me.Label18.TabIndex = 47
        Me.Label18.Text = "模块名称："
        '
        'CGQ_K5
        '
        Me.CGQ_K5.Location = New System.Drawing.Point(739, 84)
        Me.CGQ_K5.Name = "CGQ_K5"
        Me.CGQ_K5.Size = New System.Drawing.Size(72, 21)
        Me.CGQ_K5.TabIndex = 46
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(689, 87)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 12)
        Me.Label17.TabIndex = 45
        Me.Label17.Text = "参数K5："
        '
        'CGQ_K4
        '
        Me.CGQ_K4.Location = New System.Drawing.Point(562, 84)
        Me.CGQ_K4.Name = "CGQ_K4"
        Me.CGQ_K4.Size = New System.Drawing.Size(94, 21)
        Me.CGQ_K4.TabIndex = 44
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(512, 87)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 12)
        Me.Label16.TabIndex = 43
        Me.Label16.Text = "参数K4："
        '
        'BZ
        '
        Me.BZ.Location = New System.Drawing.Point(70, 122)
        Me.BZ.Name = "BZ"
        Me.BZ.Size = New System.Drawing.Size(327, 21)
        Me.BZ.TabIndex = 42
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(33, 127)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(41, 12)
        Me.Label15.TabIndex = 41
        Me.Label15.Text = "备注："
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(739, 161)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(65, 30)
        Me.Button4.TabIndex = 40
        Me.Button4.Text = "清空"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(662, 161)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(65, 30)
        Me.Button3.TabIndex = 39
        Me.Button3.Text = "删除"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(585, 161)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(65, 30)
        Me.Button2.TabIndex = 38
        Me.Button2.Text = "修改"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(505, 161)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(65, 30)
        Me.Button1.TabIndex = 37
        Me.Button1.Text = "添加"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CGQ_WZ
        '
        Me.CGQ_WZ.Location = New System.Drawing.Point(472, 122)
        Me.CGQ_WZ.Name = "CGQ_WZ"
        Me.CGQ_WZ.Size = New System.Drawing.Size(339, 21)
        Me.CGQ_WZ.TabIndex = 36
        '
        'CGQ_T0
        '
        Me.CGQ_T0.Location = New System.Drawing.Point(739, 48)
        Me.CGQ_T0.Name = "CGQ_T0"
        Me.CGQ_T0.Size = New System.Drawing.Size(73, 21)
        Me.CGQ_T0.TabIndex = 35
        '
        'CGQ_B
        '
        Me.CGQ_B.Location = New System.Drawing.Point(562, 48)
        Me.CGQ_B.Name = "CGQ_B"
        Me.CGQ_B.Size = New System.Drawing.Size(94, 21)
        Me.CGQ_B.TabIndex = 34
        '
        'CGQ_A
        '
        Me.CGQ_A.Location = New System.Drawing.Point(411, 48)
        Me.CGQ_A.Name = "CGQ_A"
        Me.CGQ_A.Size = New System.Drawing.Size(94, 21)
        Me.CGQ_A.TabIndex = 33
        '
        'CGQ_K3
        '
        Me.CGQ_K3.Location = New System.Drawing.Point(411, 84)
        Me.CGQ_K3.Name = "CGQ_K3"
        Me.CGQ_K3.Size = New System.Drawing.Size(94, 21)
        Me.CGQ_K3.TabIndex = 32
        '
        'CGQ_K2
        '
        Me.CGQ_K2.Location = New System.Drawing.Point(223, 84)
        Me.CGQ_K2.Name = "CGQ_K2"
        Me.CGQ_K2.Size = New System.Drawing.Size(122, 21)
        Me.CGQ_K2.TabIndex = 31
        '
        'CGQ_K1
        '
        Me.CGQ_K1.Location = New System.Drawing.Point(70, 84)
        Me.CGQ_K1.Name = "CGQ_K1"
        Me.CGQ_K1.Size = New System.Drawing.Size(103, 21)
        Me.CGQ_K1.TabIndex = 30
        '
        'CGQ_MAX
        '
        Me.CGQ_MAX.Location = New System.Drawing.Point(223, 48)
        Me.CGQ_MAX.Name = "CGQ_MAX"
        Me.CGQ_MAX.Size = New System.Drawing.Size(122, 21)
        Me.CGQ_MAX.TabIndex = 29
        '
        'CGQ_MIN
        '
        Me.CGQ_MIN.Location = New System.Drawing.Point(70, 48)
        Me.CGQ_MIN.Name = "CGQ_MIN"
        Me.CGQ_MIN.Size = New System.Drawing.Size(103, 21)
        Me.CGQ_MIN.TabIndex = 28
        '
        'CGQ_DW
        '
        Me.CGQ_DW.FormattingEnabled = True
        Me.CGQ_DW.Items.AddRange(New Object() {"pa", "Kpa", "Mpa", "mm", "cm", "m", "KN", "℃", "度", "--", "μm", "N", "秒"})
        Me.CGQ_DW.Location = New System.Drawing.Point(739, 16)
        Me.CGQ_DW.Name = "CGQ_DW"
        Me.CGQ_DW.Size = New System.Drawing.Size(73, 20)
        Me.CGQ_DW.TabIndex = 27
        Me.CGQ_DW.Text = "Kpa"
        '
        'CGQ_TYPE
        '
        Me.CGQ_TYPE.FormattingEnabled = True
        Me.CGQ_TYPE.Items.AddRange(New Object() {"水位计", "测斜仪-GN1B", "测斜仪-MI600", "温度计", "测缝计", "钢筋计", "孔隙水压计", "锚索计", "位移计", "压力盒", "应变计", "轴力计", "倾角计", "正空度计", "静力水准仪", "物位计", "雨量计", "温湿度计"})
        Me.CGQ_TYPE.Location = New System.Drawing.Point(562, 16)
        Me.CGQ_TYPE.Name = "CGQ_TYPE"
        Me.CGQ_TYPE.Size = New System.Drawing.Size(94, 20)
        Me.CGQ_TYPE.TabIndex = 26
        Me.CGQ_TYPE.Text = "孔隙水压力计"
        '
        'MCU_DH
        '
        Me.MCU_DH.FormattingEnabled = True
        Me.MCU_DH.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "a", "b", "c", "d", "e", "f", "g", "h", "0"})
        Me.MCU_DH.Location = New System.Drawing.Point(305, 16)
        Me.MCU_DH.Name = "MCU_DH"
        Me.MCU_DH.Size = New System.Drawing.Size(40, 20)
        Me.MCU_DH.TabIndex = 25
        Me.MCU_DH.Text = "1"
        '
        'MCU_MK
        '
        Me.MCU_MK.FormattingEnabled = True
        Me.MCU_MK.Items.AddRange(New Object() {"1", "2", "3", "4", "ZX", "WD", "PT", "WY", "JD", "YL", "WP", "SBL", "Z", "MST"})
        Me.MCU_MK.Location = New System.Drawing.Point(223, 16)
        Me.MCU_MK.Name = "MCU_MK"
        Me.MCU_MK.Size = New System.Drawing.Size(39, 20)
        Me.MCU_MK.TabIndex = 24
        Me.MCU_MK.Text = "1"
        '
        'MCU_NO
        '
        Me.MCU_NO.FormattingEnabled = True
        Me.MCU_NO.Location = New System.Drawing.Point(70, 16)
        Me.MCU_NO.Name = "MCU_NO"
        Me.MCU_NO.Size = New System.Drawing.Size(103, 20)
        Me.MCU_NO.TabIndex = 23
        Me.MCU_NO.Text = "00001"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(689, 52)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 12)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "参数T0："
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(518, 51)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(47, 12)
        Me.Label13.TabIndex = 21
        Me.Label13.Text = "参数B："
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(366, 52)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(47, 12)
        Me.Label12.TabIndex = 20
        Me.Label12.Text = "参数A："
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(361, 87)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 12)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "参数K3："
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(174, 87)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 12)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "参数K2："
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(21, 89)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "参数K1："
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(665, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 12)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "物理量单位："
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(174, 51)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 12)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "上限值："
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(22, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "下限值："
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(411, 125)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "位置信息："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(489, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 12)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "传感器类型："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(268, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "点号："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(186, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "模块："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "设备编号："
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 289)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(822, 258)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 17)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(816, 238)
        Me.DataGridView1.TabIndex = 0
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(12, 10)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(191, 12)
        Me.Label23.TabIndex = 16
        Me.Label23.Text = "RTU设备编号为10位，MCU编号为5位"
        '
        'SEN_SET
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(837, 549)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SEN_SET"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MCU/RTU-传感器设置"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CGQ_WZ As System.Windows.Forms.TextBox
    Friend WithEvents CGQ_T0 As System.Windows.Forms.TextBox
    Friend WithEvents CGQ_B As System.Windows.Forms.TextBox
    Friend WithEvents CGQ_A As System.Windows.Forms.TextBox
    Friend WithEvents CGQ_K3 As System.Windows.Forms.TextBox
    Friend WithEvents CGQ_K2 As System.Windows.Forms.TextBox
    Friend WithEvents CGQ_K1 As System.Windows.Forms.TextBox
    Friend WithEvents CGQ_MAX As System.Windows.Forms.TextBox
    Friend WithEvents CGQ_MIN As System.Windows.Forms.TextBox
    Friend WithEvents CGQ_DW As System.Windows.Forms.ComboBox
    Friend WithEvents CGQ_TYPE As System.Windows.Forms.ComboBox
    Friend WithEvents MCU_DH As System.Windows.Forms.ComboBox
    Friend WithEvents MCU_MK As System.Windows.Forms.ComboBox
    Friend WithEvents MCU_NO As System.Windows.Forms.ComboBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents BZ As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CGQ_K5 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents CGQ_K4 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents MCU_Index As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
End Class
