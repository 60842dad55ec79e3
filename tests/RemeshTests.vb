Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Queues an answer for the Form5 dialog that types n as the division count and confirms it, then
''' opens that dialog through the remesh menu.
''' </summary>
Public Class RemeshTests
    Shared Sub Remesh(ByVal n As String)
        Answer(Of Form5)(Sub(f)
                             f.TextBox1.Text = n
                             f.Button1.PerformClick()
                         End Sub)
        Choose(Form1.リメッシュRToolStripMenuItem)
    End Sub

    <Fact>
    Sub RemeshSplitsEachElementAndKeepsSupportsLoadsAndTitle()
        Open(File.ReadAllText(Example))
        Remesh("2")
        ' Two divisions split every element into four, so the 32 elements come from 8.
        Assert.Contains("総節点数 = 45 , 総要素数 = 32", Status())
        Dim lines As String() = File.ReadAllLines(WorkFile("femtemp"))
        ' femtemp holds a header line, the 45 node rows, one further line and the 32 element rows;
        ' each node row has a leading field and then its coordinates.
        Dim nodes = lines.Skip(1).Take(45).Select(Function(l) l.Split(","c).Select(Function(v) Double.Parse(v)).ToArray()).ToArray()
        ' Turns a boundary row into the coordinates of the node it names plus its other values, so
        ' a row "3 , 1 , 0 , 1 , 0" for a node at (0, 10) gives "0 10 :1,0,1,0".
        Dim at = Function(l As String) String.Join(" ", nodes(CInt(l.Split(","c)(0)) - 1).Skip(1)) & " :" & String.Join(",", l.Split(","c).Skip(1).Select(Function(v) v.Trim()))
        ' The end load of 200 falls as 50, 100, 50 on the three refined edge nodes, because the
        ' middle node takes half the load of each edge beside it.
        Assert.Equal({"0 0 :1,0,1,0", "0 5 :1,0,1,0", "0 10 :1,0,1,0", "40 0 :0,-50", "40 5 :0,-100", "40 10 :0,-50"}, lines.Skip(1 + 45 + 1 + 32).Take(6).Select(at))
        Assert.Equal("cantilever plate", lines.Last())
    End Sub

    <Fact>
    Sub ARefinedPlateInTensionStretchesAsTheSamePlateMeshedByHand()
        ' The load and the supports stay on the corners, so the refined plate is the 4 x 2 plate below.
        Open(Tension())
        Remesh("2")
        Choose(Form1.実行ToolStripMenuItem)
        Dim refined As String = Status()
        Open(Plate(4, 2, 20, 10, "1000 , 0.3 , 1", {"1 , 1 , 0 , 1 , 0", "3 , 1 , 0 , 0 , 0"}, {"13 , 5 , 0", "15 , 5 , 0"}))
        Choose(Form1.実行ToolStripMenuItem)
        ' Uniform tension is solved exactly by both meshes, so their largest displacements agree
        ' to five places.
        Assert.Equal(Largest(Status()), Largest(refined), 5)
    End Sub

    Shared Function Largest(ByVal status As String) As Double
        ' Reads the number after 最大変位 (largest displacement) in the status text.
        Return CDbl(Regex.Match(status, "最大変位 = (\S+)").Groups(1).Value)
    End Function

    <Fact>
    Sub RemeshRefusesFewerThanTwoDivisionsAndCancelKeepsTheModel()
        Open(Tension())
        Dim texts As New List(Of String)
        Dim stayed As New List(Of Boolean)
        ' Each refused value must collect a message and leave the dialog visible; Button2 then
        ' cancels, so the two-element model stays as it was.
        Answer(Of Form5)(Sub(f)
                             For Each n In {"1", "x"}
                                 f.TextBox1.Text = n
                                 AnswerMessage(texts)
                                 f.Button1.PerformClick()
                                 stayed.Add(f.Visible)
                             Next
                             f.Button2.PerformClick()
                         End Sub)
        Choose(Form1.リメッシュRToolStripMenuItem)
        Assert.Equal({"分割数は2以上の整数を入力してください : 1", "分割数は2以上の整数を入力してください : x"}, texts)
        Assert.Equal({True, True}, stayed)
        Assert.Contains("総節点数 = 6 , 総要素数 = 2", Status())
        Choose(Form1.実行ToolStripMenuItem)
        ' Node 6 of the unrefined plate still moves 0.02: stress 1 over E = 1000 is strain 0.001,
        ' over length 20.
        Assert.Equal(0.02, Displacements()(5)(0), 4)
    End Sub
End Class
