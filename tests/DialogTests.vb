Imports System.IO

Public Class DialogTests
    ''' <summary>
    ''' The 20 x 10 plate of Tension with no supports, no loads and a material to be set.
    ''' </summary>
    Shared ReadOnly Bare As String = Plate(2, 1, 20, 10, "1 , 0 , 1", {}, {})

    Shared Sub SetSupport(ByVal x As Boolean, ByVal y As Boolean, ByVal ux As String, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        ' The answer must be set up before Choose, because the dialog holds Choose until it
        ' closes. Pick then applies the support to the nodes inside the rectangle.
        Answer(Of Form3)(Sub(f)
                             f.CheckBox1.Checked = x
                             f.CheckBox2.Checked = y
                             f.TextBox1.Text = ux
                             f.Button1.PerformClick()
                         End Sub)
        Choose(Form1.変位拘束設定ToolStripMenuItem)
        Pick(x1, y1, x2, y2)
    End Sub

    Shared Sub SetLoad(ByVal fx As String, ByVal fy As String, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        ' As in SetSupport, Form2 is answered first, and the load goes to the nodes of the
        ' rectangle picked next.
        Answer(Of Form2)(Sub(f)
                             f.TextBox1.Text = fx
                             f.TextBox2.Text = fy
                             f.Button1.PerformClick()
                         End Sub)
        Choose(Form1.荷重条件ToolStripMenuItem)
        Pick(x1, y1, x2, y2)
    End Sub

    <Fact>
    Sub TensionSetThroughTheDialogsGivesFLOverEA()
        Open(Bare)
        Dim shown As String = ""
        Answer(Of Form4)(Sub(f)
                             shown = f.TextBox1.Text & " " & f.TextBox2.Text & " " & f.TextBox3.Text & " " & f.TextBox4.Text
                             f.TextBox2.Text = "1000"
                             f.TextBox3.Text = "0.3"
                             f.TextBox4.Text = "1"
                             f.Button1.PerformClick()
                         End Sub)
        Choose(Form1.ヤング率ほかToolStripMenuItem)
        ' Form4 opens on material 1 and shows the E = 1, ν = 0 and t = 1 of Bare through its
        ' TextChanged handler.
        Assert.Equal("1 1 0 1", shown)
        ' The left end held in x, its lower node in y too; the right end pulled with 5 a node.
        SetSupport(True, False, "0", 0.01, 0.01, 0.12, 0.99)
        ' Picture y grows downward, so 0.6 to 0.99 covers only the lower node at x = 0, node 1.
        SetSupport(True, True, "0", 0.01, 0.6, 0.12, 0.99)
        SetLoad("5", "0", 0.8, 0.01, 0.99, 0.99)
        ' 保存 writes the loads as they were set.
        Dim saved As String = Path.Combine(Path.GetTempPath(), "4grid1-loads.dat")
        File.Delete(saved)
        AnswerFile(Form1.SaveFileDialog1, saved)
        Choose(Form1.保存SToolStripMenuItem)
        ' The two lines from index 13 are the load lines, one for each right-hand node.
        Assert.Equal({"5 , 5 , 0", "6 , 5 , 0"}, File.ReadAllLines(saved).Skip(13).Take(2))

        Choose(Form1.実行ToolStripMenuItem)
        Dim uv = Displacements()
        For Each node In {5, 6}
            ' u = F L / (E A) = (5 * 2) * 20 / (1000 * 10 * 1) = 0.02.
            Assert.Equal(5 * 2 * 20 / (1000 * 10 * 1), uv(node)(0), 4)
        Next
        ' The lateral strain is -ν σx / E = -0.3 * 1 / 1000 = -0.0003; over the height of 10, node
        ' 6 moves 0.003 down relative to node 5.
        Assert.Equal(-0.003, uv(6)(1) - uv(5)(1), 4)
    End Sub

    <Fact>
    Sub APrescribedDisplacementSetThroughForm3ComesOutInTheSolution()
        Open(Plate(2, 1, 20, 10, "1000 , 0.3 , 1", {"1 , 1 , 0 , 1 , 0", "2 , 1 , 0 , 0 , 0"}, {}))
        ' The right end is prescribed u = 0.5 through Form3, so the largest displacement reported
        ' is also 0.5.
        SetSupport(True, False, "0.5", 0.8, 0.01, 0.99, 0.99)
        Choose(Form1.実行ToolStripMenuItem)
        Assert.Equal(0.5, Displacements()(5)(0), 4)
        Assert.Equal(0.5, Displacements()(6)(0), 4)
        Assert.StartsWith(" ■最大変位 = 0.5 ", Form1.ToolStripStatusLabel1.Text)
    End Sub

    <Fact>
    Sub ResetClearsLoadsAndSupports()
        Open(Tension())
        Choose(Form1.リセットToolStripMenuItem)
        Dim saved As String = Path.Combine(Path.GetTempPath(), "4grid1-reset.dat")
        File.Delete(saved)
        AnswerFile(Form1.SaveFileDialog1, saved)
        Choose(Form1.保存SToolStripMenuItem)
        ' The header reads 6 nodes, 1 material, 2 elements, no supports and no loads.
        Assert.Equal({"6", "1", "2", "0", "0"}, File.ReadAllLines(saved)(0).Split(","c).Select(Function(s) s.Trim()))

        ' The report lists only the loads set after the reset.
        SetSupport(True, True, "0", 0.01, 0.01, 0.12, 0.99)
        ' The upper half of the picture covers only the top node at the right end, node 6.
        SetLoad("0", "-1", 0.8, 0.01, 0.99, 0.5)
        Choose(Form1.実行ToolStripMenuItem)
        Assert.Equal({6}, Report("X方向荷重", 3).Keys)
    End Sub

    <Fact>
    Sub DialogsRefuseWhatIsNotANumber()
        Open(Tension())
        Dim texts As New List(Of String)
        Dim stayed As New List(Of Boolean)
        Answer(Of Form2)(Sub(f)
                             f.TextBox1.Text = "abc"
                             AnswerMessage(texts)
                             ' numbersok refuses "abc", the dialog stays visible, and Button2 then
                             ' closes it without setting loadflag.
                             f.Button1.PerformClick()
                             stayed.Add(f.Visible)
                             f.Button2.PerformClick()
                         End Sub)
        Choose(Form1.荷重条件ToolStripMenuItem)
        Assert.Equal(0, loadflag)

        Answer(Of Form4)(Sub(f)
                             f.TextBox1.Text = "0"
                             AnswerMessage(texts)
                             f.Button1.PerformClick()
                             stayed.Add(f.Visible)
                             f.Button2.PerformClick()
                         End Sub)
        Choose(Form1.ヤング率ほかToolStripMenuItem)
        Assert.Equal({"数値を入力してください : abc", "材料番号が正しくありません : 0"}, texts)
        Assert.Equal({True, True}, stayed)
        Choose(Form1.実行ToolStripMenuItem)
        ' Neither refused dialog changed the model, so Tension's u = 0.02 at node 5 still holds.
        Assert.Equal(0.02, Displacements()(5)(0), 4)
    End Sub
End Class
