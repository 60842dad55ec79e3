Imports System.IO
Imports System.Text.RegularExpressions

Public Class ResultTests
    <Fact>
    Sub UniformTensionGivesUniformStressAndTheReportHoldsIt()
        Open(Tension())
        Choose(Form1.実行ToolStripMenuItem)
        Dim uv = Displacements()
        ' A load of 5 + 5 over height 10 and thickness 1 gives stress 1 and strain 0.001, so both
        ' end nodes 5 and 6 shift 0.001 × 20 = 0.02.
        Assert.Equal(0.02, uv(5)(0), 4)
        Assert.Equal(0.02, uv(6)(0), 4)
        ' The end edge narrows by ν ε h = 0.3 × 0.001 × 10 = 0.003.
        Assert.Equal(-0.003, uv(6)(1) - uv(5)(1), 4)
        Dim s = Stresses()
        Assert.Equal(6, s.Count)
        For Each row In s.Values
            ' The columns are σx, σy, τxy and the Mises value, which under pure tension equals σx.
            Assert.Equal({1.0, 0.0, 0.0, 1.0}, row.Select(Function(v) Math.Round(v, 4)))
        Next
        Assert.Contains("semax= 1.0000e+00", File.ReadAllText(WorkFile("kekka")))
        ' Once a run has finished, the analysis menu is disabled and the stress display menu is
        ' enabled.
        Assert.False(Form1.FEM解析FToolStripMenuItem.Enabled)
        Assert.True(Form1.応力表示SToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Sub TheReportListsEachMaterialUnderItsOwnNumber()
        ' A second material with E = 500 is added, and the text "6 , 1 ," is rewritten as "6 , 2
        ' ," so that the model refers to material 2.
        Open(Plate(2, 1, 20, 10, "1000 , 0.3 , 1" & vbCrLf & "2 , 500 , 0.25 , 2", {"1 , 1 , 0 , 1 , 0"}, {}).Replace("6 , 1 ,", "6 , 2 ,"))
        Choose(Form1.実行ToolStripMenuItem)
        ' Report gives the rows under the ヤング率 heading keyed by material number, with Young's
        ' modulus in column 0.
        Dim materials = Report("ヤング率", 4)
        Assert.Equal({1, 2}, materials.Keys)
        Assert.Equal(500, materials(2)(0))
    End Sub

    <Fact>
    Sub ABilinearDisplacementGivesTheExactStressAtEachCorner()
        ' u = c x y, v = 0 on a 2 x 1 element with E = 1000, ν = 0.25, c = 0.001:
        ' σx = E c y / (1 - ν²), σy = ν σx, τxy = E c x / (2 (1 + ν)).
        Open(Plate(1, 1, 2, 1, "1000 , 0.25 , 1", {"1 , 1 , 0 , 1 , 0", "2 , 1 , 0 , 1 , 0", "3 , 1 , 0 , 1 , 0", "4 , 1 , 0.002 , 1 , 0"}, {}))
        Choose(Form1.実行ToolStripMenuItem)
        Dim s = Stresses()
        ' Each entry is node, x, y; node 4 at (2, 1) carries the prescribed u = c x y = 0.002.
        For Each corner In {New Double() {1, 0, 0}, New Double() {2, 0, 1}, New Double() {3, 2, 0}, New Double() {4, 2, 1}}
            ' At y = 1 this gives σx = 1 / 0.9375 ≈ 1.0667, and at y = 0 it gives zero.
            Dim sx As Double = 1000 * 0.001 * corner(2) / (1 - 0.25 ^ 2)
            Dim row As Double() = s(CInt(corner(0)))
            Assert.Equal(sx, row(0), 3)
            Assert.Equal(0.25 * sx, row(1), 3)
            ' E / (2 (1 + ν)) = 1000 / 2.5 = 400, so τxy is 0.8 at x = 2 and zero at x = 0.
            Assert.Equal(400 * 0.001 * corner(1), row(2), 3)
        Next
    End Sub

    <Fact>
    Sub PlaneStrainTakesSigmaZIntoAccount()
        ' Thickness 0: per unit thickness σx = 1 as in plane stress, σz = ν σx, so
        ' εx = (1 - ν²) σx / E and σe = σx sqrt(1 - ν + ν²).
        Open(Tension("0"))
        Choose(Form1.実行ToolStripMenuItem)
        ' With 1 - ν² = 0.91 the end shift is 0.0182 instead of 0.02.
        Assert.Equal(0.02 * (1 - 0.09), Displacements()(5)(0), 4)
        For Each row In Stresses().Values
            Assert.Equal(1.0, row(0), 3)
            ' sqrt(1 - 0.3 + 0.09) = sqrt(0.79) ≈ 0.889.
            Assert.Equal(Math.Sqrt(1 - 0.3 + 0.09), row(3), 3)
        Next
    End Sub

    <Fact>
    Sub StressMenusColourTheMeshAndNameTheStressWithItsLargestValue()
        Open(File.ReadAllText(Example))
        Choose(Form1.実行ToolStripMenuItem)
        Dim s = Stresses()
        Dim menus = {Form1.SigmaxToolStripMenuItem, Form1.SigmayToolStripMenuItem, Form1.TauxyToolStripMenuItem, Form1.MisesToolStripMenuItem}
        Dim names = {"Sigma_x", "Sigma_y", "Tau_xy", "Mises"}
        For column = 0 To 3
            Choose(menus(column))
            ' The status names the stress, its largest value and the node where that value occurs.
            Dim m As Match = Regex.Match(Status(), names(column) & " 最大値 = (\S+) \(節点番号 (\d+)\)")
            Assert.True(m.Success, Status())
            Dim largest As Double = s.Values.Max(Function(row) row(column))
            ' The shown value may be rounded, so it is checked as a ratio to three places.
            Assert.Equal(1, Math.Round(CDbl(m.Groups(1).Value) / largest, 3))
            Assert.Equal(largest, s(CInt(m.Groups(2).Value))(column))
            ' Elements are filled in colours from blue to red.
            Assert.True(Ink(Function(c) c.G = 0 AndAlso c.R + c.B >= 254) > 10000)
        Next
    End Sub

    <Fact>
    Sub DeformedShapeAndItsCopy()
        Open(Tension())
        Choose(Form1.実行ToolStripMenuItem)
        ' Numbers are hidden first so that the pixel counts depend only on the drawing.
        Choose(Form1.メッシュ生成番号非表示ToolStripMenuItem)
        Dim mesh As Integer = Ink()
        Choose(Form1.変形図ToolStripMenuItem)
        ' The deformed shape adds inked pixels to the plain mesh picture.
        Assert.True(Ink() > mesh)
        Assert.Equal(0.02, CDbl(Regex.Match(Status(), "最大変位 = (\S+)").Groups(1).Value), 4)
        ' Text goes on the clipboard first, so finding an image afterwards shows that the copy
        ' command replaced it.
        Clipboard.SetText("text")
        Choose(Form1.コピーToolStripMenuItem1)
        Assert.True(Clipboard.ContainsImage())
    End Sub
End Class
