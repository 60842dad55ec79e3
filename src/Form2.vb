''' <summary>
''' 荷重設定: the load that the next rectangle pick on the picture puts on the nodes inside it.
''' </summary>
Public Class Form2

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Not numbersok(TextBox1, TextBox2) Then Exit Sub
        fx = CSng(TextBox1.Text)
        fy = CSng(TextBox2.Text)
        loadflag = 1
        Me.Close()
    End Sub
End Class
