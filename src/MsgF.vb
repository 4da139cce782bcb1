''' <summary>
''' Shows Mytxt, which must be set before the form loads, converted into characters; the button
''' disposes the form.
''' </summary>
Public Class MsgF
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Dispose()
    End Sub
    Public Mytxt As String
    Private Sub MsgF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '1C7A0D0A        5B4301E8    EC80D125
        Me.TextBox1.Text = ""
        ' Reads Mytxt as three-character groups, each a hex code plus one separator, so "41 42"
        ' becomes "AB".
        For I As Integer = 1 To Len(Mytxt) - 1 Step 3
            Me.TextBox1.Text = Me.TextBox1.Text & Chr(CInt("&H" + Trim(Mid(Mytxt, I, 3))))
        Next
    End Sub
End Class
