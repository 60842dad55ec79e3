Imports System.IO

Public Class StartTests
    ''' <summary>
    ''' A strip of n nodes in tension, one element high.
    ''' </summary>
    Shared Function Strip(ByVal n As Integer) As String
        ' n \ 2 - 1 elements by one give two nodes per column; the last two nodes carry 5 each, so
        ' the stress is 1 and the end moves 0.001 × n.
        Return Plate(n \ 2 - 1, 1, n, 10, "1000 , 0.3 , 1", {"1 , 1 , 0 , 1 , 0", "2 , 1 , 0 , 0 , 0"}, {n - 1 & " , 5 , 0", n & " , 5 , 0"})
    End Function

    <Fact>
    Sub StartsWithItsMenusAndUnregisteredAnalysesFewerThan300Nodes()
        Dim main As Form = Restart()
        Assert.Same(Form1, main)
        Assert.Equal("mesh生成,FEM解析", main.Text)
        For Each item As ToolStripMenuItem In {Form1.ファイルToolStripMenuItem, Form1.読み込みToolStripMenuItem, Form1.FEM解析FToolStripMenuItem, Form1.リスタートToolStripMenuItem, Form1.HelpToolStripMenuItem, Form1.送金登録ToolStripMenuItem}
            Assert.True(item.Enabled, item.Text)
        Next
        For Each item As ToolStripMenuItem In {Form1.保存SToolStripMenuItem, Form1.リメッシュRToolStripMenuItem, Form1.実行ToolStripMenuItem, Form1.番号最適化OToolStripMenuItem, Form1.境界条件ToolStripMenuItem, Form1.表示VToolStripMenuItem, Form1.応力表示SToolStripMenuItem}
            Assert.False(item.Enabled, item.Text)
        Next

        ' The work files are deleted before each run so that their presence shows this run wrote
        ' them: 298 nodes writes both, 300 writes neither.
        For Each n In {300, 298}
            Open(Strip(n))
            File.Delete(WorkFile("femtemp"))
            File.Delete(WorkFile("kekka"))
            Choose(Form1.実行ToolStripMenuItem)
            Assert.Equal(n < 300, File.Exists(WorkFile("femtemp")))
            Assert.Equal(n < 300, File.Exists(WorkFile("kekka")))
        Next
        ' The loaded end of the 298-node strip moves 0.001 × 298 = 0.298.
        Assert.Equal(0.298, Displacements()(298)(0), 3)
    End Sub
End Class
