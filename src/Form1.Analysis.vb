' Holds the analysis side of the main form: it writes the model to a comma-separated text file,
' reads it back into shared arrays, runs the analysis chain and draws the results. Each node has
' two degrees of freedom, x at 2n-1 and y at 2n, and the arrays ifix, tu, tf and tf1 are indexed
' that way throughout. fileinput fills coordinates, connectivity, constraints and loads, and sets
' dxy, which deformed and bcdraw use to size what they draw. femanal copies loads and prescribed
' displacements into tf and tu, runs alloc before the other analysis steps, then redraws the mesh
' and its deformed shape. The stress views and boundary symbols are drawn through g with the
' screen mapping sx, sy, xoff and yoff.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mesh extents in model coordinates, set by fileinput from the node coordinates and used there
    ''' to derive dxy. They are declared Object, so the comparisons and the subtraction are done
    ''' late-bound.
    ''' </summary>
    Public xmax As Object
    Public ymax As Object
    Public xmin As Object
    Public ymin As Object

    ''' <summary>
    ''' ヘルプ...バージョン情報
    ''' </summary>
    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        Form6.Show()
    End Sub


    ''' <summary>
    ''' メニュー...ファイル出力、解析実行
    ''' </summary>
    Private Sub 実行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 実行ToolStripMenuItem.Click

        '節点数をチェック
        If npt >= nodelimit Then
            Exit Sub
        End If
        'ファイル出力
        Call fileout()
        '解析処理
        Call femanal()
        ' After one run, the analysis and renumbering items are disabled and only the stress
        ' display is enabled.
        FEM解析FToolStripMenuItem.Enabled = False   '解析実行は不能に　応力表示のみ可能に
        応力表示SToolStripMenuItem.Enabled = True
        番号最適化OToolStripMenuItem.Enabled = False
    End Sub


    ''' <summary>
    ''' femtempにデータをセーブ
    ''' 保存 passes its own file name, which gets the same layout.
    ''' </summary>
    Public Sub fileout(Optional ByVal name As String = "femtemp")
        '-----------------------------
        '  file  "femtemp"  を出力
        '
        '   Test : 96/10/20
        '-----------------------------
        Dim i As Integer


        '自分がいるパスを取得して、カレントディレクトリとする
        System.IO.Directory.SetCurrentDirectory(strCurDir)
        '
        FileOpen(2, name, OpenMode.Output)


        '  CONTROL CARD
        Print(2, Format(npt, " #### "))
        ' Control card holding the node, material, element, constraint and load counts, in the
        ' order fileinput reads them back.
        Print(2, " , " & nm & " , ")
        Print(2, Format(net, ", #### ") & " , ")
        Print(2, nb & " , ")
        Print(2, nf & vbCrLf)

        '  NODE CORD CARD
        For i = 1 To npt
            Print(2, Format(i, "  ####  ") & " , ")
            ' Coordinates are written with a four-digit mantissa in exponent form, so a reloaded
            ' mesh carries this rounding.
            Print(2, Format(xx(i), "#.####e+00 ") & " , ")
            Print(2, Format(yy(i), "#.####e+00") & vbCrLf)
        Next i

        '  MATERIAL CONSTAtTE
        For i = 1 To nm
            ' Material card holding the index, then ee, pp and hh. fileinput reads the index back
            ' and requires it to equal the loop counter.
            Print(2, i & " , ")
            Print(2, ee(i) & " , ")
            Print(2, pp(i) & " , ")
            Print(2, hh(i) & vbCrLf)
        Next i

        '  ELEMENT CARD
        For i = 1 To net
            ' Element card holding the element number, the four corner nodes ii, jj, kk, ll and
            ' the material number mm.
            Print(2, Format(i, " ####  ") & " , ")
            Print(2, Format(ii(i), ",  ####  ") & " , ")
            Print(2, Format(jj(i), ",  ####  ") & " , ")
            Print(2, Format(kk(i), ",  #### ") & " , ")
            Print(2, Format(ll(i), ",  #### "))
            Print(2, " , " & mm(i) & vbCrLf)
        Next i


        ' FRAME CONSTRAINT CARD  (no=6)

        For i = 1 To nb
            ' Constraint card holding the node, the x-fix flag, the prescribed u, the y-fix flag
            ' and the prescribed v. For node 5 the flags come from ifix(9) and ifix(10).
            Print(2, ib(i) & " , ")
            Print(2, ifix(2 * ib(i) - 1) & " , ")
            Print(2, Format(uu(ib(i)), "General Number") & " , ")
            Print(2, ifix(2 * ib(i)) & " , ")
            Print(2, Format(vv(ib(i)), "General Number") & vbCrLf)
        Next i

        ' FRAME LOAD CARD  (no=11)

        For i = 1 To nf
            ' Load card holding the node and its x and y loads, taken from tf1 and not from tf.
            Print(2, ff(i) & " , ")
            Print(2, tf1(2 * ff(i) - 1) & " , ")
            Print(2, tf1(2 * ff(i)) & vbCrLf)


        Next i

        '  frame comment

        Print(2, NAME1 & vbCrLf)
        ' Closing releases file number 2, so the next save can open it again.
        FileClose(2)


    End Sub


    ''' <summary>
    ''' 解析実行
    ''' </summary>
    Public Sub femanal()
        Dim i As Integer

        ' Loads are copied from tf1 into tf at both degrees of freedom of each loaded node. tf1
        ' keeps the values as entered, and fileout and bcdraw read them from there.
        If nf <> 0 Then
            For i = 1 To nf
                tf(2 * ff(i) - 1) = tf1(2 * ff(i) - 1)
                tf(2 * ff(i)) = tf1(2 * ff(i))
            Next
        End If


        ' Each constrained node's prescribed u and v go into tu at 2n-1 and 2n.
        For i = 1 To nb
            tu(2 * ib(i) - 1) = uu(ib(i))
            tu(2 * ib(i)) = vv(ib(i))
        Next

        Me.Cursor = Cursors.WaitCursor

        ' alloc runs first and fills io and lo from the current element connectivity and np2.
        Call alloc()
        Call fmtk()
        Call fix1()
        Call skyline1()
        Call stress1()
        Call output1()
        nodeflag = 0
        elmflag = 0
        ' deformed draws on g after draw1, so the deformed outline lands on top of the mesh.
        Call draw1()
        Call deformed()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' femtemp ファイルから引数に読み込み
    ''' </summary>
    Public Sub fileinput()
        '   読み込み処理
        Dim i, i1, i2, i3, i4 As Integer
        Dim iel As Integer
        Dim x5, y5 As Single
        Dim uuu1, vvv1, ppp1, qqq1 As Single

        Dim ipath As String

        ' The file is looked up in the process's current directory, which fileout sets to
        ' strCurDir before it writes.
        ipath = My.Computer.FileSystem.CurrentDirectory

        ' The name femtemp is fixed here, so a file written by fileout under another name is not
        ' read by this routine.
        FileOpen(1, ipath & "\femtemp", OpenMode.Input)

        ' The counts come first, in the same order as fileout's control card. Every later loop
        ' depends on them.
        Input(1, npt)
        Input(1, nm)
        Input(1, net)
        Input(1, nb)
        Input(1, nf)

        ' Two degrees of freedom per node, so 12 nodes give np2 = 24.
        np2 = 2 * npt

        For i = 1 To np2
            tf(i) = 0.0
            ifix(i) = 0
            tu(i) = 0.0
            tf1(i) = 0
        Next i

        ' Clears the per-node arrays and, over the same range 1 to npt, ee, mm, pp and hh.
        For i = 1 To npt
            xx(i) = 0.0
            yy(i) = 0.0
            ee(i) = 0.0
            mm(i) = 0
            pp(i) = 0.0
            hh(i) = 0.0
        Next i

        For i = 1 To npt
            Input(1, i1)
            Input(1, x5)
            Input(1, y5)

            xx(i) = x5
            yy(i) = y5

            ' The extents start from the first node, not from zero or the last file's.
            If i = 1 Or xx(i1) > xmax Then xmax = xx(i1)
            If i = 1 Or yy(i1) > ymax Then ymax = yy(i1)
            If i = 1 Or xx(i1) < xmin Then xmin = xx(i1)
            If i = 1 Or yy(i1) < ymin Then ymin = yy(i1)
            ' Node records must arrive numbered 1, 2, 3 and so on. Any mismatch shows the node
            ' number and halts at Stop.
            If i <> i1 Then
                MessageBox.Show("節点データエラー  節点No= " & i1)
                Stop
            End If
        Next i
        ' dxy is the larger of the mesh width and height. With x spanning 0 to 100 and y spanning
        ' 0 to 40, dxy is 100.
        dxy = System.Math.Abs(xmax - xmin)
        If System.Math.Abs(ymax - ymin) > dxy Then
            dxy = System.Math.Abs(ymax - ymin)
        End If

        '  MATERIAL CONSTAtTE
        For i = 1 To nm
            ' The index read into mm(i) must equal i, so materials must be listed in order.
            Input(1, mm(i))
            Input(1, ee(i))
            Input(1, pp(i))
            Input(1, hh(i))
            i2 = mm(i)
            If i2 <> i Then
                MessageBox.Show(" 材 料データエラー !! --順序がおかしい ??-- ")
                Stop
            End If
        Next

        'ELEMENTの入力 
        For i = 1 To net
            Input(1, iel)
            Input(1, i1)
            Input(1, i2)
            Input(1, i3)
            Input(1, i4)
            ' mm is reused here. The element's material number overwrites the material index the
            ' previous loop left at the same position.
            Input(1, mm(i))
            ' Connectivity is stored at the element number read, and the order check comes after
            ' the store.
            ii(iel) = i1
            jj(iel) = i2
            kk(iel) = i3
            ll(iel) = i4
            If i <> iel Then
                MessageBox.Show(" 要素データエラー !! 順序がおかしい ?? ")
                Stop
            End If
        Next i

        ''境界条件の入力
        For i = 1 To np2
            ' The degree-of-freedom arrays are cleared again right before constraints and loads
            ' fill them.
            ifix(i) = 0
            tu(i) = 0
            tf(i) = 0
            tf1(i) = 0
        Next i


        For i = 1 To nb
            Input(1, i1)
            Input(1, i2)
            Input(1, ppp1)
            Input(1, i3)
            Input(1, qqq1)

            ib(i) = i1
            ' For node 3 with flags 1 and 0, ifix(5) becomes 1 and ifix(6) becomes 0. The
            ' prescribed values go into tu at the same two positions.
            ifix(2 * i1 - 1) = i2
            ifix(2 * i1) = i3
            tu(2 * i1 - 1) = ppp1
            tu(2 * i1) = qqq1
            ' femanal takes the prescribed values from uu and vv.
            uu(i1) = ppp1
            vv(i1) = qqq1
        Next

        ' Loads go into both tf and tf1, so the working copy and the entered copy start equal.
        If nf <> 0 Then
            For i = 1 To nf
                Input(1, i1)
                Input(1, uuu1)
                Input(1, vvv1)
                ff(i) = i1
                tf(2 * i1 - 1) = uuu1
                tf(2 * i1) = vvv1
                tf1(2 * i1 - 1) = uuu1
                tf1(2 * i1) = vvv1
            Next
        End If


        ' The frame comment is the last field, after the load records.
        Input(1, NAME1)


        FileClose(1)
        ' The mesh is drawn first, and the load arrows and support symbols are drawn on top of it.
        Call draw1()
        Call bcdraw()


    End Sub


    ''' <summary>
    ''' 節点・要素から、メッシュ表示
    ''' </summary>
    Public Sub deformed()
        Dim uumax, u, r As Single
        Dim imax, i1, i As Integer
        Dim dir As String
        Dim Depen As System.Drawing.Pen

        Dim faiz As Single
        Dim xiz(mxnd), yiz(mxnd) As Single
        Dim x1, y1, x2, y2, x3, y3, x4, y4 As Single
        Dim xx1, yy1, xx2, yy2, xx3, yy3, xx4, yy4 As Single

        ' Finds the largest absolute entry of tu, while r keeps its sign. Because the test is >=,
        ' ties go to the later degree of freedom, and when all entries are zero imax ends at
        ' 2*npt.
        uumax = 0.0

        For i = 1 To npt * 2
            u = System.Math.Abs(tu(i))
            If u >= uumax Then
                uumax = u
                r = tu(i)
                imax = i
            End If
        Next

        ' An odd degree of freedom means x and an even one means y. imax 7 gives node 4 in x, and
        ' imax 8 gives node 4 in y.
        i1 = imax Mod 2

        If i1 <> 1 Then
            dir = "y"
            imax = imax / 2
        Else
            dir = "x"
            imax = (imax + 1) / 2
        End If

        ' The scale makes the largest displacement draw as 8% of dxy. With dxy 100 and uumax 0.5,
        ' faiz is 16. A zero maximum uses scale 1 to avoid dividing by zero.
        If uumax = 0.0 Then
            faiz = 1
        Else

            faiz = 0.08 * System.Math.Abs(dxy) / uumax
        End If

        '変位ベクトル初期化
        For i = 1 To npt
            xiz(i) = 0.0
            yiz(i) = 0.0
        Next


        '節点を再度計算
        For i = 1 To npt
            ' Displaced position equals the original coordinate plus the scaled x or y entry of
            ' tu.
            xiz(i) = xx(i) + faiz * tu(2 * i - 1)
            yiz(i) = yy(i) + faiz * tu(2 * i)
        Next


        Depen = New System.Drawing.Pen(Color.Brown, 1.6!)
        Depen.DashStyle = Drawing2D.DashStyle.Dot

        ' Each element is drawn as the closed quad ii, jj, kk, ll and back to ii, mapped to the
        ' screen with sx, sy, xoff and yoff.
        For i = 1 To net
            x1 = xiz(ii(i))
            y1 = yiz(ii(i))
            x2 = xiz(jj(i))
            y2 = yiz(jj(i))
            x3 = xiz(kk(i))
            y3 = yiz(kk(i))
            x4 = xiz(ll(i))
            y4 = yiz(ll(i))
            xx1 = sx * x1 + xoff
            yy1 = sy * y1 + yoff
            xx2 = sx * x2 + xoff
            yy2 = sy * y2 + yoff
            xx3 = sx * x3 + xoff
            yy3 = sy * y3 + yoff
            xx4 = sx * x4 + xoff
            yy4 = sy * y4 + yoff
            g.DrawLine(Depen, xx1, yy1, xx2, yy2)
            g.DrawLine(Depen, xx2, yy2, xx3, yy3)
            g.DrawLine(Depen, xx3, yy3, xx4, yy4)
            g.DrawLine(Depen, xx4, yy4, xx1, yy1)
        Next i

        Depen.Dispose()
        ' The status bar shows the signed largest displacement with its node and direction.
        ToolStripStatusLabel1.Text = " ■最大変位 = " & r & " (節点番号 " & imax & " , " & dir & " 方向)"

    End Sub

    ''' <summary>
    ''' Each stress menu item passes a per-node array to stressdraw, together with the label shown
    ''' in the status bar.
    ''' </summary>
    Private Sub MisesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MisesToolStripMenuItem.Click
        Call stressdraw(vonmis, "Mises")
    End Sub

    Private Sub SigmaxToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SigmaxToolStripMenuItem.Click
        Call stressdraw(sigmax, "Sigma_x")
    End Sub

    Private Sub SigmayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SigmayToolStripMenuItem.Click
        Call stressdraw(sigmay, "Sigma_y")
    End Sub

    Private Sub TauxyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TauxyToolStripMenuItem.Click
        Call stressdraw(tauxy, "Tau_xy")
    End Sub

    Private Sub 変形図ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 変形図ToolStripMenuItem.Click
        Call draw1()
        Call deformed()
    End Sub

    ''' <summary>
    ''' Fills each element in the colour of the mean of its four nodal values of sv, from blue at
    ''' the lowest nodal value to red at the highest, draws the mesh lines on top and a legend of
    ''' the two values, and names the stress and its largest value in the status bar.
    ''' </summary>
    Private Sub stressdraw(ByVal sv() As Single, ByVal sname As String)
        Dim smin, smax, t As Single
        Dim imax As Integer = 1
        Dim nd(3) As Integer
        Dim pt(3) As PointF
        ' Minimum and maximum are taken over nodes 1 to npt. imax starts at node 1, and a later
        ' node replaces it only if it is strictly larger.
        smin = sv(1)
        smax = sv(1)
        For i = 2 To npt
            If sv(i) < smin Then smin = sv(i)
            If sv(i) > smax Then
                smax = sv(i)
                imax = i
            End If
        Next
        Call draw1()
        ' All fills are drawn in the first pass and all outlines in the second, so no later fill
        ' covers an edge that was already drawn.
        For pass = 1 To 2
            For j = 1 To net
                nd(0) = ii(j)
                nd(1) = jj(j)
                nd(2) = kk(j)
                nd(3) = ll(j)
                For k = 0 To 3
                    pt(k) = New PointF(sx * xx(nd(k)) + xoff, sy * yy(nd(k)) + yoff)
                Next
                If pass = 1 Then
                    t = 0
                    ' t is the element's mean nodal value scaled into 0 to 1. With smin 0, smax
                    ' 200 and nodes 50, 100, 150, 100, t is 0.5 and both red and blue are 128.
                    ' When every value is equal, t stays 0 and all elements are blue.
                    If smax > smin Then t = ((sv(nd(0)) + sv(nd(1)) + sv(nd(2)) + sv(nd(3))) / 4 - smin) / (smax - smin)
                    Using fill As New SolidBrush(Color.FromArgb(CInt(255 * t), 0, CInt(255 * (1 - t))))
                        g.FillPolygon(fill, pt)
                    End Using
                Else
                    g.DrawPolygon(Pens.Black, pt)
                End If
            Next
        Next
        ' The legend sits at fixed pixel positions at the top left: a blue swatch for the minimum
        ' and a red swatch for the maximum.
        g.FillRectangle(Brushes.Blue, 10, 10, 16, 12)
        g.DrawString(Format(smin, "0.000e+00"), myfont1, Brushes.Black, 30, 8)
        g.FillRectangle(Brushes.Red, 10, 28, 16, 12)
        g.DrawString(Format(smax, "0.000e+00"), myfont1, Brushes.Black, 30, 26)
        ToolStripStatusLabel1.Text = " ■" & sname & " 最大値 = " & smax & " (節点番号 " & imax & ")"
    End Sub

    ''' <summary>
    '''    境界条件表示
    ''' </summary>
    Public Sub bcdraw()
        Dim faiz As Single
        Dim uuu As Single
        Dim vvv As Single
        Dim i, i1 As Integer
        Dim nx As Integer
        Dim ny As Integer
        Dim x1, y1, x2, y2 As Single
        Dim xx2, yy2 As Single
        Dim x3, y3, x4, y4, x5, y5 As Single
        Dim xx3, yy3, xx4, yy4, xx5, yy5 As Single

        '力の最大値を求める
        faiz = 0.0
        For i = 1 To nf
            i1 = ff(i)
            uuu = tf1(2 * i1 - 1)
            vvv = tf1(2 * i1)
            If System.Math.Abs(uuu) > faiz Then
                faiz = System.Math.Abs(uuu)
            End If
            If System.Math.Abs(vvv) > faiz Then
                faiz = System.Math.Abs(vvv)
            End If
        Next



        '力の表示
        x1 = 0.05 * dxy
        ' Each arrow runs from the node along the load vector, with the largest component drawn at
        ' 5% of dxy. The two head strokes go back from the tip at plus and minus 15 degrees, at
        ' 35% of that length. y1 holds the load angle here, not a coordinate.
        For i = 1 To nf
            i1 = ff(i)
            uuu = tf1(2 * i1 - 1)
            vvv = tf1(2 * i1)
            x2 = xx(i1)
            y2 = yy(i1)
            x3 = x2 + x1 * uuu / faiz
            y3 = y2 + x1 * vvv / faiz
            y1 = System.Math.Atan2(vvv, uuu)
            x4 = x3 - 0.35 * x1 * System.Math.Cos(y1 + 15 * 3.14159 / 180)
            y4 = y3 - 0.35 * x1 * System.Math.Sin(y1 + 15 * 3.14159 / 180)
            x5 = x3 - 0.35 * x1 * System.Math.Cos(y1 - 15 * 3.14159 / 180)
            y5 = y3 - 0.35 * x1 * System.Math.Sin(y1 - 15 * 3.14159 / 180)
            xx2 = x2 * sx + xoff
            yy2 = y2 * sy + yoff
            xx3 = x3 * sx + xoff
            yy3 = y3 * sy + yoff
            xx4 = x4 * sx + xoff
            yy4 = y4 * sy + yoff
            xx5 = x5 * sx + xoff
            yy5 = y5 * sy + yoff

            g.DrawLine(Pens.Red, xx2, yy2, xx3, yy3)
            g.DrawLine(Pens.Red, xx3, yy3, xx4, yy4)
            g.DrawLine(Pens.Red, xx3, yy3, xx5, yy5)
        Next

        '変位の表示   矢印で表示
        x1 = 0.015 * dxy

        For i = 1 To npt
            nx = ifix(2 * i - 1)
            ny = ifix(2 * i)

            ' An x-fixed node gets a triangle with its apex at the node and its base toward lower
            ' model x.
            If nx = 1 Then
                x2 = xx(i)
                y2 = yy(i)
                x3 = x2 - x1 * System.Math.Cos(20 * 3.14159 / 180)
                y3 = y2 + x1 * System.Math.Sin(20 * 3.14159 / 180)
                x4 = x2 - x1 * System.Math.Cos(20 * 3.14159 / 180)
                y4 = y2 - x1 * System.Math.Sin(20 * 3.14159 / 180)
                xx2 = x2 * sx + xoff
                yy2 = y2 * sy + yoff
                xx3 = x3 * sx + xoff
                yy3 = y3 * sy + yoff
                xx4 = x4 * sx + xoff
                yy4 = y4 * sy + yoff
                g.DrawLine(System.Drawing.Pens.Blue, xx2, yy2, xx3, yy3)
                g.DrawLine(System.Drawing.Pens.Blue, xx3, yy3, xx4, yy4)
                g.DrawLine(System.Drawing.Pens.Blue, xx4, yy4, xx2, yy2)
            End If


            ' A y-fixed node gets a triangle with its apex at the node and its base toward lower
            ' model y.
            If ny = 1 Then
                x2 = xx(i)
                y2 = yy(i)
                x3 = x2 + x1 * System.Math.Sin(20 * 3.14159 / 180)
                y3 = y2 - x1 * System.Math.Cos(20 * 3.14159 / 180)
                x4 = x2 - x1 * System.Math.Sin(20 * 3.14159 / 180)
                y4 = y2 - x1 * System.Math.Cos(20 * 3.14159 / 180)
                xx2 = x2 * sx + xoff
                yy2 = y2 * sy + yoff
                xx3 = x3 * sx + xoff
                yy3 = y3 * sy + yoff
                xx4 = x4 * sx + xoff
                yy4 = y4 * sy + yoff
                g.DrawLine(Pens.Blue, xx2, yy2, xx3, yy3)
                g.DrawLine(Pens.Blue, xx3, yy3, xx4, yy4)
                g.DrawLine(Pens.Blue, xx4, yy4, xx2, yy2)
            End If
        Next

    End Sub

    Private Sub ヤング率ほかToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ヤング率ほかToolStripMenuItem.Click
        Dim fm As Form4

        ' A new dialog instance is shown modally each time the item is chosen.
        fm = New Form4
        fm.ShowDialog()
    End Sub

    Private Sub FEM解析FToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FEM解析FToolStripMenuItem.Click

    End Sub

    Private Sub alloc()

        Dim m(4) As Integer
        Dim I1 As Integer
        Dim i, j, k, ii1, k1, ii2 As Integer

        ' io(i) starts at i. Each element then lowers it, for every degree of freedom of its four
        ' nodes, to 2*(smallest node of the element)-1, giving the first coupled row of each
        ' column of the skyline.
        For i = 1 To np2
            io(i) = i
        Next i

        For ii1 = 1 To net
            m(1) = ii(ii1)
            m(2) = jj(ii1)
            m(3) = kk(ii1)
            m(4) = ll(ii1)
            ii2 = ii(ii1)
            If jj(ii1) < ii2 Then
                ii2 = jj(ii1)
            End If
            If kk(ii1) < ii2 Then
                ii2 = kk(ii1)
            End If
            If ll(ii1) < ii2 Then
                ii2 = ll(ii1)
            End If
            I1 = 2 * ii2 - 1

            For j = 1 To 4
                k1 = 2 * m(j) - 1
                k = 2 * m(j)
                If I1 < io(k1) Then
                    io(k1) = I1
                End If
                If I1 < io(k) Then
                    io(k) = I1
                End If
            Next j
        Next ii1

        ' lo(i) is the running position of column i's diagonal in packed storage. With np2 = 4 and
        ' io all 1, lo is 1, 3, 6 and 10.
        lo(1) = 1
        For i = 2 To np2
            lo(i) = lo(i - 1) + (i - io(i)) + 1
        Next

        ' A profile longer than 2,000,000 entries shows a message and halts at Stop.
        If lo(np2) > 2000000 Then
            MessageBox.Show(" MEMORY OVER lo(np2) ")
            Stop
        End If
    End Sub

End Class
