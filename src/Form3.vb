''' <summary>
''' 変位拘束設定: which directions the next rectangle pick fixes, and the displacement prescribed in
''' each.
''' </summary>
Public Class Form3

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Not numbersok(TextBox1, TextBox2) Then Exit Sub
        uflag = If(CheckBox1.Checked, 1, 0)
        vflag = If(CheckBox2.Checked, 1, 0)
        ux = CSng(TextBox1.Text)
        vy = CSng(TextBox2.Text)
        dispflag = 1
        Me.Close()
    End Sub
End Class
