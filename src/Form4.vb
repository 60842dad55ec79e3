''' <summary>
''' ヤング率ほか: Young's modulus, Poisson's ratio and thickness of one material, kept in ee, pp and
''' hh. A thickness of 0 makes fmtk treat the material as plane strain.
''' </summary>
Public Class Form4

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = "1"
    End Sub

    ' The material number typed, or 0 when it names none.
    Private Function material() As Integer
        Dim m As Integer
        If Integer.TryParse(TextBox1.Text, m) AndAlso m >= 1 AndAlso m <= UBound(ee) Then Return m
        Return 0
    End Function

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Dim m As Integer = material()
        If m = 0 Then Exit Sub
        TextBox2.Text = ee(m)
        TextBox3.Text = pp(m)
        TextBox4.Text = hh(m)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim m As Integer = material()
        If m = 0 Then
            MessageBox.Show("材料番号が正しくありません : " & TextBox1.Text)
            Exit Sub
        End If
        If Not numbersok(TextBox2, TextBox3, TextBox4) Then Exit Sub
        ee(m) = CSng(TextBox2.Text)
        pp(m) = CSng(TextBox3.Text)
        hh(m) = CSng(TextBox4.Text)
        Me.Close()
    End Sub
End Class
