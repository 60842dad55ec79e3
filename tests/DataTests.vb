Imports System.IO
Imports System.Globalization

Public Class DataTests

    ''' <summary>
    ''' A 4 x 1 plate numbered along the bottom, then along the top: band width 2 * (6 + 1).
    ''' </summary>
    Const Rowwise As String = "10 , 1 , 4 , 0 , 0" & vbCrLf &
        "1 , 0 , 0" & vbCrLf & "2 , 10 , 0" & vbCrLf & "3 , 20 , 0" & vbCrLf & "4 , 30 , 0" & vbCrLf & "5 , 40 , 0" & vbCrLf &
        "6 , 0 , 10" & vbCrLf & "7 , 10 , 10" & vbCrLf & "8 , 20 , 10" & vbCrLf & "9 , 30 , 10" & vbCrLf & "10 , 40 , 10" & vbCrLf &
        "1 , 1000 , 0.3 , 1" & vbCrLf &
        "1 , 1 , 2 , 7 , 6 , 1" & vbCrLf & "2 , 2 , 3 , 8 , 7 , 1" & vbCrLf & "3 , 3 , 4 , 9 , 8 , 1" & vbCrLf & "4 , 4 , 5 , 10 , 9 , 1" & vbCrLf &
        "rowwise" & vbCrLf

    <Fact>
    Sub ReadCopiesTheChosenFileToFemtempAndDrawsIt()
        Form1.Show()
        AnswerFile(Form1.OpenFileDialog1, Example)
        Choose(Form1.読み込みToolStripMenuItem)
        Assert.Equal(File.ReadAllText(Example), File.ReadAllText(WorkFile("femtemp")))
        Assert.Contains("総節点数 = 15 , 総要素数 = 8", Form1.ToolStripStatusLabel1.Text)
        ' Ink counts the pixels that are not white, so any drawn mesh gives more than zero.
        Assert.True(Ink() > 0)
        For Each item As ToolStripMenuItem In {Form1.保存SToolStripMenuItem, Form1.実行ToolStripMenuItem, Form1.境界条件ToolStripMenuItem, Form1.表示VToolStripMenuItem}
            Assert.True(item.Enabled, item.Text)
        Next

        ' A cancelled dialog keeps the model.
        AnswerFile(Form1.OpenFileDialog1, Nothing)
        ' Cancelling the open dialog must leave both femtemp and the status line as the first read
        ' left them.
        Choose(Form1.読み込みToolStripMenuItem)
        Assert.Equal(File.ReadAllText(Example), File.ReadAllText(WorkFile("femtemp")))
        Assert.Contains("総節点数 = 15 , 総要素数 = 8", Form1.ToolStripStatusLabel1.Text)
    End Sub

    <Fact>
    Sub SaveWritesWhatReadReadsBack()
        ' Plate(2, 1, ...) writes a header, 6 node lines, a material line and 2 element lines, so
        ' the two supports fall at indexes 10 and 11, the load at 12 and the title at 13.
        Open(Plate(2, 1, 20, -10, "1000 , 0.3 , 1", {"1 , 1 , 0.5 , 1 , 0", "2 , 1 , 0 , 0 , 0"}, {"6 , 3 , -4"}))
        Dim saved As String = Path.Combine(Path.GetTempPath(), "4grid1-saved.dat")
        ' Old files are deleted first, so a file left by an earlier run cannot pass the checks.
        File.Delete(saved)
        File.Delete(saved & "2")
        AnswerFile(Form1.SaveFileDialog1, saved)
        Choose(Form1.保存SToolStripMenuItem)
        Dim lines As String() = File.ReadAllLines(saved)
        Assert.Equal("1 , 1 , 0.5 , 1 , 0", lines(10))
        Assert.Equal("6 , 3 , -4", lines(12))
        Assert.Equal("test plate", lines(13))

        ' Reading the saved file and saving it again must give the same lines, so 保存 and 読み込み
        ' agree on the layout.
        Open(File.ReadAllText(saved))
        AnswerFile(Form1.SaveFileDialog1, saved & "2")
        Choose(Form1.保存SToolStripMenuItem)
        Assert.Equal(lines, File.ReadAllLines(saved & "2"))
    End Sub

    <Fact>
    Sub RestartTakesUpFemtempAfterANewStart()
        ' Restart builds a fresh main form, so リスタート must find its model only in femtemp, which is
        ' written directly here.
        Restart()
        File.WriteAllText(WorkFile("femtemp"), Tension())
        Choose(Form1.リスタートToolStripMenuItem)
        Assert.Contains("総節点数 = 6 , 総要素数 = 2", Form1.ToolStripStatusLabel1.Text)
        Choose(Form1.実行ToolStripMenuItem)
        ' Node 5 lies at x = 20 in Tension, where u = 0.02 for thickness 1; the comparison is to 4
        ' decimals.
        Assert.Equal(0.02, Displacements()(5)(0), 4)
    End Sub

    <Fact>
    Sub RenumberingNarrowsTheBandWidth()
        Restart()
        ' Rowwise element 1 has nodes 1, 2, 7 and 6, which differ by up to 6, so the band width is
        ' 2 * (6 + 1) = 14.
        Open(Rowwise)
        Assert.Contains("バンド幅 = 14", Form1.ToolStripStatusLabel1.Text)
        Choose(Form1.要素番号節点番号非表示ToolStripMenuItem)
        ' 8 is 2 * (3 + 1): after renumbering, no element's node numbers differ by more than 3.
        Assert.Contains("バンド幅 = 8", Form1.ToolStripStatusLabel1.Text)
    End Sub

    <Fact>
    Sub RenumberingKeepsANumberingItCannotImprove()
        Restart()
        ' The nodes of a single element differ by at most 3, which gives a band width of 8 either
        ' before or after renumbering.
        Open(Plate(1, 1, 10, 10, "1000 , 0.3 , 1", {}, {}))
        Choose(Form1.要素番号節点番号表示ToolStripMenuItem)
        Assert.Contains("総節点数 = 4 , 総要素数 = 1 , バンド幅 = 8", Form1.ToolStripStatusLabel1.Text)
    End Sub

    <Fact>
    Sub RenumberingSeesEveryNeighbourOfANodeOfFiveElements()
        ' Five elements around node 5, which has ten neighbours, numbered with a band width of 16
        ' that the renumbering does not better.
        Dim numbers As Integer() = {5, 10, 9, 2, 1, 7, 4, 6, 3, 8, 11}
        Dim rows(17) As String
        rows(0) = "11 , 1 , 5 , 0 , 0"
        For i = 0 To 10
            ' The centre, then five nodes at radius 10 and five between them at radius 13.
            Dim r As Double = If(i = 0, 0, If(i <= 5, 10, 13))
            ' Positions 1 to 5 lie at multiples of 2π/5; positions 6 to 10 add π/5 to these, so
            ' each lies midway between two spokes.
            Dim a As Double = Math.PI / 5 * (2 * ((i - 1) Mod 5) + If(i > 5, 1, 0))
            ' InvariantCulture keeps a period as the decimal mark on any machine.
            rows(numbers(i)) = String.Format(CultureInfo.InvariantCulture, "{0} , {1:0.0000} , {2:0.0000}", numbers(i), r * Math.Cos(a), r * Math.Sin(a))
        Next
        rows(12) = "1 , 1000 , 0.3 , 1"
        For k = 0 To 4
            ' Element k joins the centre, spoke k, the outer node after it and spoke k + 1,
            ' wrapping to spoke 1 for k = 4. Element 2 joins nodes 5, 9, 6 and 2, which differ by
            ' up to 7, hence 2 * (7 + 1) = 16.
            rows(13 + k) = String.Format("{0} , {1} , {2} , {3} , {4} , 1", k + 1, numbers(0), numbers(1 + k), numbers(6 + k), numbers(1 + (k + 1) Mod 5))
        Next
        Restart()
        Open(String.Join(vbCrLf, rows) & vbCrLf & "fan" & vbCrLf)
        Assert.Contains("バンド幅 = 16", Status())
        Choose(Form1.要素番号節点番号非表示ToolStripMenuItem)
        Assert.Contains("バンド幅 = 16", Status())
    End Sub

    <Fact>
    Sub RenumberingTakesTheSupportsAndLoadsAlong()
        ' A 40 x 10 cantilever of 4 x 2 elements numbered along its rows of 5, clamped at x = 0 and
        ' pulled down at x = 40, must bend as the same plate numbered up its columns.
        Dim rows As New List(Of String) From {"15 , 1 , 8 , 3 , 3"}
        For n = 0 To 14
            ' Nodes run along rows of 5: node n + 1 lies at x = 10 * (n Mod 5) and y = 5 * (n \
            ' 5).
            rows.Add(String.Format("{0} , {1} , {2}", n + 1, 10 * (n Mod 5), 5 * (n \ 5)))
        Next
        rows.Add("1 , 1000 , 0.3 , 1")
        For m = 0 To 7
            ' n skips the last node of each row. For m = 0 to 3, n runs from 1 to 4; for m = 4 to
            ' 7, it runs from 6 to 9.
            Dim n As Integer = m + m \ 4 + 1
            rows.Add(String.Format("{0} , {1} , {2} , {3} , {4} , 1", m + 1, n, n + 1, n + 6, n + 5))
        Next
        rows.AddRange({"1 , 1 , 0 , 1 , 0", "6 , 1 , 0 , 1 , 0", "11 , 1 , 0 , 1 , 0", "5 , 0 , -1", "10 , 0 , -1", "15 , 0 , -1", "rows"})
        Restart()
        Open(Plate(4, 2, 40, 10, "1000 , 0.3 , 1", {"1 , 1 , 0 , 1 , 0", "2 , 1 , 0 , 1 , 0", "3 , 1 , 0 , 1 , 0"}, {"13 , 0 , -1", "14 , 0 , -1", "15 , 0 , -1"}))
        Choose(Form1.実行ToolStripMenuItem)
        ' tip is the lowest v of any node in the column-numbered plate, which is the reference
        ' deflection.
        Dim tip As Double = Displacements().Values.Min(Function(uv) uv(1))

        Open(String.Join(vbCrLf, rows) & vbCrLf)
        Choose(Form1.要素番号節点番号表示ToolStripMenuItem)
        Assert.Contains("バンド幅 = 12", Status())
        Dim saved As String = Path.Combine(Path.GetTempPath(), "4grid1-renumbered.dat")
        File.Delete(saved)
        AnswerFile(Form1.SaveFileDialog1, saved)
        Choose(Form1.保存SToolStripMenuItem)
        Dim lines As String() = File.ReadAllLines(saved)
        For i = 25 To 30
            Dim node As Integer = CInt(lines(i).Split(","c)(0))
            ' In the saved file, line k holds node k, so each support line (indexes 25 to 27) must
            ' name a node at x = 0 and each load line (28 to 30) a node at x = 40.
            Assert.Equal(If(i < 28, 0.0, 40.0), Double.Parse(lines(node).Split(","c)(1), CultureInfo.InvariantCulture))
        Next
        Choose(Form1.実行ToolStripMenuItem)
        Assert.Equal(tip, Displacements().Values.Min(Function(uv) uv(1)), 4)
    End Sub

    <Fact>
    Sub RedrawsWithAndWithoutNumbersAndZoomsByTwoClicks()
        Open(Tension())
        Choose(Form1.メッシュ生成番号非表示ToolStripMenuItem)
        Dim plain As Integer = Ink()
        Choose(Form1.メッシュ生成番号表示ToolStripMenuItem)
        Dim numbered As Integer = Ink()
        Assert.True(numbered > plain)

        ' The zoom takes a rectangle picked with two clicks, given as fractions of the picture
        ' size.
        Choose(Form1.ズームZToolStripMenuItem)
        Pick(0.05, 0.05, 0.3, 0.95)
        Dim zoomed As Integer = Ink()
        Assert.NotEqual(numbered, zoomed)
        Choose(Form1.番号なしToolStripMenuItem)
        ' Both counts must match the earlier drawings, so these items draw the whole model again,
        ' not the zoomed view.
        Assert.Equal(plain, Ink())
        Choose(Form1.番号ありToolStripMenuItem)
        Assert.Equal(numbered, Ink())

        ' Removing the image makes 再描画 draw the picture from nothing.
        Form1.PictureBox1.Image = Nothing
        Choose(Form1.再描画ToolStripMenuItem)
        Assert.Equal(numbered, Ink())

        ' Two clicks on one spot pick no rectangle, and the view stays.
        Choose(Form1.ズームZToolStripMenuItem)
        ClickPicture(0.5, 0.5)
        ClickPicture(0.5, 0.5)
        Assert.Equal(numbered, Ink())
    End Sub

    <Fact>
    Sub CopyLeavesThePictureOnTheClipboard()
        Open(Tension())
        ' Text is put on the clipboard first, so the check can only pass if コピー places an image
        ' there.
        Clipboard.SetText("text")
        Choose(Form1.コピーToolStripMenuItem)
        Assert.True(Clipboard.ContainsImage())
    End Sub

    <Fact>
    Sub NodesOutOfOrderAreReported()
        Dim texts As New List(Of String)
        AnswerMessage(texts)
        AnswerMessage(texts)
        ' Nodes 2 and 3 are swapped in the file, so node 3 is the first node out of order, and the
        ' first message names it.
        Open(Tension().Replace(vbCrLf & "2 , 0 , 10" & vbCrLf & "3 , 10 , 0" & vbCrLf, vbCrLf & "3 , 10 , 0" & vbCrLf & "2 , 0 , 10" & vbCrLf))
        Assert.Equal("節点データエラー  節点No= 3", texts(0))
    End Sub
End Class
