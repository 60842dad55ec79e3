''' <summary>
''' 送金登録: stores the registration password as typed, under the value that Form1_Load reads at
''' the next start and checks there.
''' </summary>
Public Class Form7

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\isop4mshanal", "pass", TextBox1.Text)
        MessageBox.Show("登録は次回の起動から有効になります。")
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
