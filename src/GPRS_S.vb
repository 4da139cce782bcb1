''' <summary>
''' Lists every entry of the shared myMCU array in a grid and keeps that view current while the form
''' is open. Loading the form fills the grid once and starts Timer1. Each tick rebuilds the grid,
''' and closing the form stops the timer.
''' </summary>
Public Class GPRS_S

    Private Sub GPRS_S_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Timer1.Enabled = False
    End Sub

    Private Sub GPRS_S_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        R()
        Timer1.Enabled = True

    End Sub

    Sub R()
        On Error Resume Next
        ' The grid is emptied and refilled on every call, so its row count always follows the
        ' array's current size.
        DataGridView1.Rows.Clear()
        ' Element 0 is skipped. Grid row i-1 shows element i, and column 0 shows that 1-based
        ' index.
        Dim zz As Integer = UBound(myMCU)
        For i = 1 To zz
            DataGridView1.Rows.Add()
            DataGridView1.Rows(i - 1).Cells(0).Value = i.ToString
            DataGridView1.Rows(i - 1).Cells(1).Value = myMCU(i).MCU_NO
            DataGridView1.Rows(i - 1).Cells(2).Value = myMCU(i).M_Time
            DataGridView1.Rows(i - 1).Cells(3).Value = myMCU(i).Net_IP
            DataGridView1.Rows(i - 1).Cells(4).Value = myMCU(i).Net_Port
            DataGridView1.Rows(i - 1).Cells(5).Value = myMCU(i).Net_state
            DataGridView1.Rows(i - 1).Cells(6).Value = myMCU(i).M_FL
            DataGridView1.Rows(i - 1).Cells(7).Value = myMCU(i).M_T
            DataGridView1.Rows(i - 1).Cells(8).Value = myMCU(i).M_V
        Next
        DataGridView1.Refresh()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        R()
    End Sub
End Class
