' Copies sensor readings from the form's shared state into databases and keeps a sensor tooltip in
' step with the tree. Write_RD takes one reading, turns its table label into a parameterised
' insert and runs it on the remote connection RCONN. recountDValue reads every row of the local
' s_data table through the shared CONN, DA and DS. It recomputes each stored D_D from the row's
' raw values and the matching MCU_SEN entry's coefficients, then writes it back. The tree tooltip
' also reads MCU_SEN, so that array must be filled before hover events or a recount. RCONN must be
' open before Write_RD runs.
Imports System.Threading.Thread
Imports log4net
Imports System.ComponentModel

Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Management

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inserts a single reading D, which must convert to Senior, into one remote table. The table
    ''' is chosen by matching the reading's MCU_Table label, or by forcing the rainfall label when
    ''' st is 1. Nothing is returned, and failures inside the Try are only logged.
    ''' </summary>
    Public Sub Write_RD(ByVal D As Object, ByVal st As Integer)


        ' Declared outside the Select so that the Finally block can reach whichever command a case
        ' created.
        Dim APP_CMD As OleDb.OleDbCommand
        Dim SQL As String
        ' The conversion from Object runs before the Try, so a D that is not a Senior throws to
        ' the caller instead of being logged.
        Dim ZD As Senior = D

        Dim TBL As String = ZD.MCU_Table
        ' Only st = 1 overrides the label, so a rainfall reading is written to tdm_rainfall
        ' whatever table the sensor is set up for. Any other st value keeps the sensor's own
        ' MCU_Table.
        If st = 1 Then TBL = "降雨量-tdm_rainfall"

        Try


            ' Each Case is the full label text, both the prefix and the table name, so a label
            ' must match exactly. A label not listed here falls through and nothing is written.
            Select Case TBL
                Case "应力-gpm_stress"

                    ' OLE DB binds the ? markers by position, not by the @names. The AddWithValue
                    ' calls in each case must therefore follow the column order of that case's
                    ' insert text.
                    SQL = "insert into [gpm_stress] ([date_time] ,[monitoring_position],[frequency] ,[temperature] ,[value]) values( ?,?,?,?,?)"
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    ' The time is sent as text produced by CStr, not as a date value, so the
                    ' remote column must accept that string form.
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    ' Column mapping used by every five-column case: frequency takes D_Value,
                    ' temperature takes D_WD and value takes the computed D_D.
                    APP_CMD.Parameters.AddWithValue("@frequency", ZD.D_Value)
                    APP_CMD.Parameters.AddWithValue("@temperature", ZD.D_WD)
                    APP_CMD.Parameters.AddWithValue("@value", ZD.D_D)
                    APP_CMD.ExecuteNonQuery()
                    ' The command is disposed here on success. The Finally block covers the case
                    ' where ExecuteNonQuery throws before this line is reached.
                    APP_CMD.Dispose()
                Case "应变-gpm_strain"
                    SQL = "insert into [gpm_strain] ([date_time] ,[monitoring_position],[frequency] ,[temperature] ,[value]) values( ?,?,?,?,?)"
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    APP_CMD.Parameters.AddWithValue("@frequency", ZD.D_Value)
                    APP_CMD.Parameters.AddWithValue("@temperature", ZD.D_WD)
                    APP_CMD.Parameters.AddWithValue("@value", ZD.D_D)
                    APP_CMD.ExecuteNonQuery()
                    APP_CMD.Dispose()
                Case "内部位移-tdm_deform_internal"
                    SQL = "insert into [tdm_deform_internal] ([date_time] ,[monitoring_position],[frequency] ,[temperature] ,[value]) values( ?,?,?,?,?)"
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    APP_CMD.Parameters.AddWithValue("@frequency", ZD.D_Value)
                    APP_CMD.Parameters.AddWithValue("@temperature", ZD.D_WD)
                    APP_CMD.Parameters.AddWithValue("@value", ZD.D_D)
                    APP_CMD.ExecuteNonQuery()
                    APP_CMD.Dispose()
                Case "表面位移-tdm_deform_surface"

                Case "内部沉降-tdm_settlement"
                    ' This table has no frequency column, so it uses four markers and skips
                    ' D_Value.
                    SQL = "insert into [tdm_settlement] ([date_time] ,[monitoring_position],[temperature] ,[value]) values( ?,?,?,?)"
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    APP_CMD.Parameters.AddWithValue("@temperature", ZD.D_WD)
                    APP_CMD.Parameters.AddWithValue("@value", ZD.D_D)
                    APP_CMD.ExecuteNonQuery()
                    APP_CMD.Dispose()
                ' This label writes to the same gpm_stress table, with the same columns, as the
                ' first case.
                Case "地压监测应力表-gpm_stress"
                    SQL = "insert into [gpm_stress] ([date_time] ,[monitoring_position],[frequency] ,[temperature] ,[value]) values( ?,?,?,?,?)"
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    APP_CMD.Parameters.AddWithValue("@frequency", ZD.D_Value)
                    APP_CMD.Parameters.AddWithValue("@temperature", ZD.D_WD)
                    APP_CMD.Parameters.AddWithValue("@value", ZD.D_D)
                    APP_CMD.ExecuteNonQuery()
                    APP_CMD.Dispose()
                ' This label shares the gpm_strain insert with the earlier strain case.
                Case "地压监测应变表-gpm_strain"
                    SQL = "insert into [gpm_strain] ([date_time] ,[monitoring_position],[frequency] ,[temperature] ,[value]) values( ?,?,?,?,?)"
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    APP_CMD.Parameters.AddWithValue("@frequency", ZD.D_Value)
                    APP_CMD.Parameters.AddWithValue("@temperature", ZD.D_WD)
                    APP_CMD.Parameters.AddWithValue("@value", ZD.D_D)
                    APP_CMD.ExecuteNonQuery()
                    APP_CMD.Dispose()
                Case "地压监测裂缝位移表-gpm_deform"
                    SQL = "insert into [gpm_deform] ([date_time] ,[monitoring_position],[frequency] ,[temperature] ,[value]) values( ?,?,?,?,?)"
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    APP_CMD.Parameters.AddWithValue("@frequency", ZD.D_Value)
                    APP_CMD.Parameters.AddWithValue("@temperature", ZD.D_WD)
                    APP_CMD.Parameters.AddWithValue("@value", ZD.D_D)
                    APP_CMD.ExecuteNonQuery()
                    APP_CMD.Dispose()
                Case "降雨量-tdm_rainfall"
                    ' Rainfall stores ZD.PT in the acc column instead of D_D, and it records no
                    ' temperature or frequency.
                    SQL = "insert into   tdm_rainfall  ( [date_time], [monitoring_position],[acc]) values(? ,?, ? ) "
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    APP_CMD.Parameters.AddWithValue("@acc", ZD.PT)
                    APP_CMD.ExecuteNonQuery()
                    APP_CMD.Dispose()
                Case "干滩长度-tdm_beach_length"
                    ' The beach, water level, seepage, turbidity and slope tables all take only
                    ' time, position and D_D.
                    SQL = "insert into [tdm_beach_length] ([date_time] ,[monitoring_position] ,[value]) values( ?,?,?)"
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    APP_CMD.Parameters.AddWithValue("@value", ZD.D_D)
                    APP_CMD.ExecuteNonQuery()
                    APP_CMD.Dispose()
                Case "干滩高程-tdm_beach_elevation"
                    SQL = "insert into [tdm_beach_elevation] ([date_time] ,[monitoring_position] ,[value]) values( ?,?,?)"
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    APP_CMD.Parameters.AddWithValue("@value", ZD.D_D)
                    APP_CMD.ExecuteNonQuery()
                    APP_CMD.Dispose()
                Case "干滩斜率-tdm_beach_slope"
                    SQL = "insert into [tdm_beach_slope] ([date_time] ,[monitoring_position] ,[value]) values( ?,?,?)"
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    APP_CMD.Parameters.AddWithValue("@value", ZD.D_D)
                    APP_CMD.ExecuteNonQuery()
                    APP_CMD.Dispose()
                Case "安全超高-tdm_beach_free_height"
                    SQL = "insert into [tdm_beach_free_height] ([date_time] ,[monitoring_position] ,[value]) values( ?,?,?)"
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    APP_CMD.Parameters.AddWithValue("@value", ZD.D_D)
                    APP_CMD.ExecuteNonQuery()
                    APP_CMD.Dispose()
                Case "坝顶高程-tdm_beach_crest_height"
                    SQL = "insert into [tdm_beach_crest_height] ([date_time] ,[monitoring_position] ,[value]) values( ?,?,?)"
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    APP_CMD.Parameters.AddWithValue("@value", ZD.D_D)
                    APP_CMD.ExecuteNonQuery()
                    APP_CMD.Dispose()
                Case "库水位-tdm_water_level"
                    SQL = "insert into [tdm_water_level] ([date_time] ,[monitoring_position] ,[value]) values( ?,?,?)"
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    APP_CMD.Parameters.AddWithValue("@value", ZD.D_D)
                    APP_CMD.ExecuteNonQuery()
                    APP_CMD.Dispose()
                Case "渗流量-tdm_seepage"
                    SQL = "insert into [tdm_seepage] ([date_time] ,[monitoring_position] ,[value]) values( ?,?,?)"
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    APP_CMD.Parameters.AddWithValue("@value", ZD.D_D)
                    APP_CMD.ExecuteNonQuery()
                    APP_CMD.Dispose()
                Case "浸润线-tdm_saturation"
                    ' The widest insert has nine markers. The length column receives the sensor
                    ' coefficient CGQ_K2, while voltage, signal intensity and message time are
                    ' sent as strings.
                    SQL = "insert into [tdm_saturation] ([date_time] ,[monitoring_position],[frequency] ,[temperature] ,[value],[length],[voltage],[signalintensity],[messagetime]) values( ?,?,?,?,?,?,?,?,? ) "
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    APP_CMD.Parameters.AddWithValue("@frequency", ZD.D_Value)
                    APP_CMD.Parameters.AddWithValue("@temperature", ZD.D_WD)
                    APP_CMD.Parameters.AddWithValue("@value", ZD.D_D)
                    APP_CMD.Parameters.AddWithValue("@length", ZD.CGQ_K2)
                    APP_CMD.Parameters.AddWithValue("@voltage", CStr(ZD.M_V))
                    APP_CMD.Parameters.AddWithValue("@signalintensity", CStr(ZD.M_SIG))
                    APP_CMD.Parameters.AddWithValue("@messagetime", CStr(ZD.M_FBSJ))
                    APP_CMD.ExecuteNonQuery()
                    APP_CMD.Dispose()
                Case "混浊度-tdm_turbidity"
                    SQL = "insert into [tdm_turbidity] ([date_time] ,[monitoring_position] ,[value]) values( ?,?,?)"
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    APP_CMD.Parameters.AddWithValue("@value", ZD.D_D)
                    APP_CMD.ExecuteNonQuery()
                    APP_CMD.Dispose()
                Case "外滩坡比-tdm_dam_slope"
                    SQL = "insert into [tdm_dam_slope] ([date_time] ,[monitoring_position] ,[value]) values( ?,?,?)"
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    APP_CMD.Parameters.AddWithValue("@value", ZD.D_D)
                    APP_CMD.ExecuteNonQuery()
                    APP_CMD.Dispose()
                Case "气压监测表-tdm_baro_pressure"
                    ' Same five-column layout as the stress and strain tables.
                    SQL = "insert into [tdm_baro_pressure] ([date_time] ,[monitoring_position],[frequency] ,[temperature] ,[value]) values( ?,?,?,?,?)"
                    APP_CMD = New OleDb.OleDbCommand
                    APP_CMD.CommandText = SQL
                    APP_CMD.Connection = RCONN
                    APP_CMD.Parameters.AddWithValue("@date_time", CStr(ZD.D_Time))
                    APP_CMD.Parameters.AddWithValue("@monitoring_position", ZD.MCU_Position)
                    APP_CMD.Parameters.AddWithValue("@frequency", ZD.D_Value)
                    APP_CMD.Parameters.AddWithValue("@temperature", ZD.D_WD)
                    APP_CMD.Parameters.AddWithValue("@value", ZD.D_D)
                    APP_CMD.ExecuteNonQuery()
                    APP_CMD.Dispose()
                Case "微震事件-msm_event"

                Case Else

            End Select
        Catch ex As Exception
            ' All errors are swallowed here: the reading is not retried and the caller cannot tell
            ' that the insert failed.
            log.Error("更新远程数据库异常：" & ex.ToString())
        Finally
            ' When no case created a command, APP_CMD is still Nothing and this step is skipped.
            If APP_CMD IsNot Nothing Then APP_CMD.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Shows the BZ text of the hovered node's sensor as its tooltip.
    ''' </summary>
    Private Sub TreeView1_NodeMouseHover(sender As Object, e As TreeNodeMouseHoverEventArgs) Handles TreeView1.NodeMouseHover
        Try
            ' Node.Index is the node's position among its siblings. Tree position 0 therefore maps
            ' to MCU_SEN(1), and slot 0 of the array is never shown. An index past the end of the
            ' array throws, gets logged, and leaves the tooltip unchanged.
            e.Node.ToolTipText = MCU_SEN(e.Node.Index + 1).BZ
        Catch ex As Exception
            log.Error(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes D_D for every stored reading in s_data that matches a configured sensor, using
    ''' that sensor's current coefficients.
    ''' </summary>
    Public Sub recountDValue()
        Try
            Dim SQL As String

            ' The whole table is loaded, and the shared DA and DS are replaced, so any earlier
            ' contents of those fields are lost.
            SQL = "select * from s_data "
            DA = New OleDb.OleDbDataAdapter(SQL, CONN)
            DS = New DataSet
            ' Fill opens CONN if it is closed and closes it again afterwards. The later
            ' ExecuteNonQuery calls therefore need CONN to be open before this method is called.
            DA.Fill(DS, "Table")
            Dim APP_CMD As OleDb.OleDbCommand
            Dim d As Double
            ' Every row is compared with every sensor from index 0 to UBound. For R rows and N+1
            ' sensors this is R×(N+1) comparisons.
            For i = 0 To DS.Tables(0).Rows.Count - 1
                For k = 0 To UBound(MCU_SEN)
                    ' Reset so that a value from an earlier sensor is never reused.
                    d = 0
                    ' A row belongs to a sensor only when the trimmed mcu_no, mcu_mk and mcu_dh
                    ' all equal that sensor's fields. A row that matches no sensor is left
                    ' untouched.
                    If DS.Tables(0).Rows(i)("mcu_no").ToString().Trim() = MCU_SEN(k).MCU_NO And DS.Tables(0).Rows(i)("mcu_mk").ToString().Trim = MCU_SEN(k).MCU_MK And DS.Tables(0).Rows(i)("mcu_dh").ToString().Trim = MCU_SEN(k).MCU_DH Then


                        ' With f = d_value and T = d_wd, the result is d = A·(f² − K1²) + B·(T −
                        ' T0) + K2 + K3·(f − K4)·K5. Example: A=0.001, f=1000, K1=900, B=0.5,
                        ' T=25, T0=20, K2=K3=0 gives 0.001·(1,000,000 − 810,000) + 0.5·5 = 190 +
                        ' 2.5 = 192.5.
                        d = MCU_SEN(k).CGQ_A * (DS.Tables(0).Rows(i)("d_value") ^ 2 - Math.Pow(MCU_SEN(k).CGQ_K1, 2)) + MCU_SEN(k).CGQ_B * (DS.Tables(0).Rows(i)("d_wd") - MCU_SEN(k).CGQ_T0) + MCU_SEN(k).CGQ_K2 + MCU_SEN(k).CGQ_K3 * ((DS.Tables(0).Rows(i)("d_value") - MCU_SEN(k).CGQ_K4) * MCU_SEN(k).CGQ_K5)
                        ' The markers are bound by position in the order D_D, mcu_no, mcu_mk,
                        ' mcu_dh, d_time, so the AddWithValue order below must stay the same.
                        SQL = "update s_data set D_D=? where mcu_no=? and mcu_mk=? and mcu_dh=? and d_time=? "
                        ' A new command is built for each matching row. It runs on CONN, the same
                        ' local connection the data was read from, so s_data is updated in place.
                        APP_CMD = New OleDb.OleDbCommand
                        APP_CMD.CommandText = SQL
                        APP_CMD.Connection = CONN
                        APP_CMD.Parameters.AddWithValue("@D_D", d)
                        APP_CMD.Parameters.AddWithValue("@mcu_no", MCU_SEN(k).MCU_NO)
                        APP_CMD.Parameters.AddWithValue("@mcu_mk", MCU_SEN(k).MCU_MK)
                        APP_CMD.Parameters.AddWithValue("@mcu_dh", MCU_SEN(k).MCU_DH)
                        ' The row's own d_time is part of the key, so the update is limited to the
                        ' reading just recomputed rather than all readings of that sensor.
                        APP_CMD.Parameters.AddWithValue("@d_time", DS.Tables(0).Rows(i)("d_time"))
                        APP_CMD.ExecuteNonQuery()
                        APP_CMD.Dispose()
                    End If
                Next

            Next

        Catch ex As Exception
            ' Any exception stops the whole pass here. Rows updated before the failure keep their
            ' new D_D, and later rows keep their old value.
            log.Error(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' The debugger attribute makes the debugger step over this method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Child components are released only on an explicit Dispose call (disposing = True),
            ' not during finalisation.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so that the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
