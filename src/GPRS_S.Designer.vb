<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GPRS_S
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
        Me.components = New System.ComponentModel.Container()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.XH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MCU_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.M_Time = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Port = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.State = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.气压 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.T = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.V = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.XH, Me.MCU_NO, Me.M_Time, Me.IP, Me.Port, Me.State, Me.气压, Me.T, Me.V})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(854, 387)
        Me.DataGridView1.TabIndex = 0
        '
        'Timer1
        '
        Me.Timer1.Interval = 10000
        '
        'XH
        '
        Me.XH.HeaderText = "序号"
        Me.XH.Name = "XH"
        Me.XH.ReadOnly = True
        '
        'MCU_NO
        '
        Me.MCU_NO.HeaderText = "MCU编号"
        Me.MCU_NO.Name = "MCU_NO"
        Me.MCU_NO.ReadOnly = True
        '
        'M_Time
        '
        Me.M_Time.HeaderText = "时间"
        Me.M_Time.Name = "M_Time"
        Me.M_Time.ReadOnly = True
        '
        'IP
        '
        Me.IP.HeaderText = "IP"
        Me.IP.Name = "IP"
        Me.IP.ReadOnly = True
        '
        'Port
        '
        Me.Port.HeaderText = "端口"
        Me.Port.Name = "Port"
        Me.Port.ReadOnly = True
        '
        'State
        '
        Me.State.HeaderText = "状态"
        Me.State.Name = "State"
        Me.State.ReadOnly = True
        '
        '气压
        '
        Me.气压.HeaderText = "气压(mbar)"
        Me.气压.Name = "气压"
        Me.气压.ReadOnly = True
        '
        'T
        '
        Me.T.HeaderText = "温度(℃)"
        Me.T.Name = "T"
        Me.T.ReadOnly = True
        '
        'V
        '
        Me.V.HeaderText = "电压(V)"
        Me.V.Name = "V"
        Me.V.ReadOnly = True
        '
        'GPRS_S
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(854, 387)
        Me.Controls.Add(Me.DataGridView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GPRS_S"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MCU终端在线一览表"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents XH As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MCU_NO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents M_Time As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Port As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents State As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 气压 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents T As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents V As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
