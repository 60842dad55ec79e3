''' <summary>
''' Opens the version window from the help menu, checks its label text and that its button closes
''' it. A second test types a password that is not accepted into the Form7 window; the text is still
''' stored as the registry value "pass", and exactly one message is collected. After a restart the
''' registration menu stays enabled and a 300-node strip still writes no report. The Finally block
''' removes the stored value whether or not an assertion fails.
''' </summary>
Public Class VersionTests
    <Fact>
    Sub VersionWindowShowsTheProgramAndItsVersion()
        Form1.Show()
        Choose(Form1.HelpToolStripMenuItem1)
        Dim window As Form6 = Application.OpenForms.OfType(Of Form6)().Single()
        Assert.Contains("Ver.4.04 (2007)", window.Label1.Text)
        window.Button1.PerformClick()
        Assert.Empty(Application.OpenForms.OfType(Of Form6)())
    End Sub

    <Fact>
    Sub APasswordThatDoesNotWorkLeavesTheNextStartLimited()
        Form1.Show()
        Try
            Choose(Form1.送金登録ToolStripMenuItem)
            Dim window As Form7 = Application.OpenForms.OfType(Of Form7)().Single()
            window.TextBox1.Text = "not a password"
            Dim texts As New List(Of String)
            AnswerMessage(texts)
            window.Button1.PerformClick()
            Assert.Equal("not a password", My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\isop4mshanal", "pass", Nothing))
            Assert.Single(texts)

            Restart()
            Assert.True(Form1.送金登録ToolStripMenuItem.Enabled)
            Open(StartTests.Strip(300))
            IO.File.Delete(WorkFile("kekka"))
            Choose(Form1.実行ToolStripMenuItem)
            Assert.False(IO.File.Exists(WorkFile("kekka")))
        Finally
            My.Computer.Registry.CurrentUser.OpenSubKey("Software\isop4mshanal", True).DeleteValue("pass", False)
        End Try
    End Sub
End Class
