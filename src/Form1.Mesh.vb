' Builds and shows a finite-element mesh of four-node elements. The model lives in shared arrays:
' coordinates xx/yy, element corners ii/jj/kk/ll, supports ib/ifix and loads ff/tf1. draw1 maps
' model coordinates into the PictureBox with one scale for both axes, then draws the elements, the
' optional numbers, the load arrows and the support marks. Renumbering always runs setup first,
' because optnum reads the adjacency that setup builds (jmem/memjt/idiff). optnum then applies the
' new numbers to every node-indexed array and rebuilds that adjacency.
Imports System.IO
Imports System.Drawing.Imaging

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picture x at which draw1 places the model's smallest x; the largest x goes to xg2.
    ''' </summary>
    Dim xg1 As Single

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '  ********** register security **********

        保存SToolStripMenuItem.Enabled = False
        リメッシュRToolStripMenuItem.Enabled = False
        実行ToolStripMenuItem.Enabled = False
        リスタートToolStripMenuItem.Enabled = True
        番号最適化OToolStripMenuItem.Enabled = False
        境界条件ToolStripMenuItem.Enabled = False
        表示VToolStripMenuItem.Enabled = False
        応力表示SToolStripMenuItem.Enabled = False

        strCurDir = System.IO.Directory.GetCurrentDirectory()

        ' The key is created first so that GetValue finds it and returns the default "no" when the
        ' value is absent, rather than Nothing.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\isop4mshanal")
        ' The stored "pass" value sets nodelimit. Any value other than the three tested leaves
        ' nodelimit as it was.
        Dim passstr As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\isop4mshanal", "pass", "no")

        If passstr = "isop4" Or passstr = "ISOP4" Then
            nodelimit = 20000
        End If
        If passstr = "no" Then
            nodelimit = 300
        End If

        If passstr = "isop4" Or passstr = "ISOP4" Then
            送金登録ToolStripMenuItem.Enabled = False
        End If

        ' ********* end of registration ********

        strCurDir = System.IO.Directory.GetCurrentDirectory()

    End Sub

    Private Sub 拘束条件ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' One handler serves both menu items; iremeshcode tells dataread which one was chosen, and a
    ''' loaded model enables the editing, display and analysis menus.
    ''' </summary>
    Private Sub 読み込みToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 読み込みToolStripMenuItem.Click, リスタートToolStripMenuItem.Click
        ' リスタート takes up the model that femtemp holds, without asking for a file.
        iremeshcode = If(sender Is リスタートToolStripMenuItem, 1, 0)
        Call dataread()
        保存SToolStripMenuItem.Enabled = True
        リメッシュRToolStripMenuItem.Enabled = True
        FEM解析FToolStripMenuItem.Enabled = True
        実行ToolStripMenuItem.Enabled = True
        番号最適化OToolStripMenuItem.Enabled = True
        境界条件ToolStripMenuItem.Enabled = True
        表示VToolStripMenuItem.Enabled = True

    End Sub

    ''' <summary>
    ''' End stops the whole process at once, without further form closing events.
    ''' </summary>
    Private Sub 終了XToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了XToolStripMenuItem.Click
        End
    End Sub


    Private Sub RENUMBERToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RENUMBERToolStripMenuItem.Click, 番号最適化OToolStripMenuItem.Click, 再描画ToolStripMenuItem.Click
        ' ######################### RENUMBERToolStripMenuItem_Click ######################
        Call draw1()
    End Sub

    ''' <summary>
    ''' Takes zoomflag, sx/sy/xoff/yoff, the mesh arrays and the display flags. It redraws
    ''' everything from scratch and finally refreshes the bandwidth shown in the status bar.
    ''' </summary>
    Private Sub draw1()
        Dim n1 As Integer, n2 As Integer, n3 As Integer, n4 As Integer, xgmin As Single, xgmax As Single, ygmin As Single, ygmax As Single
        Dim dx As Single, dy As Single, x1 As Object, x2 As Object, x3 As Object, x4 As Object, y1 As Object, y2 As Object, y3 As Object, y4 As Object
        Dim dum As Single, dum1 As Single, dum2 As Single, dum3 As Object, dum4 As Object, dum5 As Object, dum6 As Object, dum7 As Object, dum8 As Object, dum9 As Object, dum10 As Object
        Dim i1 As Integer, i2 As Integer
        ' ######################### draw1 関数 ######################
        If zoomflag <> 1 Then
            ' A fit is computed only when zoomflag is not 1. Otherwise the scale and offsets
            ' already set are reused.
            xgmin = xx(1)
            ygmin = yy(1)
            xgmax = xx(1)
            ygmax = yy(1)
            For i = 2 To npt
                If xx(i) > xgmax Then xgmax = xx(i)
                If yy(i) > ygmax Then ygmax = yy(i)
                If xx(i) < xgmin Then xgmin = xx(i)
                If yy(i) < ygmin Then ygmin = yy(i)
            Next
            dum = Math.Abs(xgmax - ygmax)
            If Math.Abs(ygmax - ygmin) > dum Then dum = Math.Abs(ygmax - ygmin)
            ' A zero extent, such as all nodes on one line, is widened slightly so the divisions
            ' below don't divide by zero.
            If ygmax - ygmin = 0.0 Then ygmax = ygmin + 0.0001
            If xgmax - xgmin = 0.0 Then xgmax = xgmin + 0.0001
            ' The mapping sends xgmin to xg1 and xgmax to xg2. For y it sends ygmax to yg1 and
            ' ygmin to yg2, so y is flipped.
            sx = (xg2 - xg1) / (xgmax - xgmin)
            xoff = (xg1 * xgmax - xg2 * xgmin) / (xgmax - xgmin)
            sy = (yg1 - yg2) / (ygmax - ygmin)
            yoff = (yg2 * ygmax - yg1 * ygmin) / (ygmax - ygmin)
            ' The smaller scale magnitude is used for both axes, keeping each sign, and the other
            ' axis is centred. Example: xg1=10, xg2=410 and x from 0 to 10 give sx=40. With
            ' yg1=10, yg2=410 and y from 0 to 5, sy is -80 and becomes -40. yoff is then
            ' 210+40*2.5=310, so y runs from 310 down to 110 around the centre 210.
            If Math.Abs(sx) < Math.Abs(sy) Then
                If sy < 0.0 Then sy = -Math.Abs(sx)
                If sy > 0.0 Then sy = Math.Abs(sx)
                yoff = (yg1 + yg2) / 2 - sy * (ygmax + ygmin) / 2
            End If
            If Math.Abs(sy) < Math.Abs(sx) Then
                If sx < 0.0 Then sx = -Math.Abs(sy)
                If sx > 0.0 Then sx = Math.Abs(sy)
                xoff = (xg1 + xg2) / 2 - sx * (xgmax + xgmin) / 2
            End If

            ' ******** zoom データの保存 **********
            sx0 = sx
            sy0 = sy
            xoff0 = xoff
            yoff0 = yoff

        End If

        ' A new bitmap sized to the current PictureBox is made on every redraw. The old bitmap
        ' is kept, as コピー may have left it on the clipboard; its Graphics is released.
        bmp = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        ' g draws onto the bitmap now shown, so everything below appears in the PictureBox.
        PictureBox1.Image = bmp
        If g IsNot Nothing Then g.Dispose()
        g = Graphics.FromImage(PictureBox1.Image)
        Dim ppen As New Pen(Color.Black, 1.5)
        g.Clear(Color.White)
        ' Each element is drawn as the closed outline corner1-2-3-4-1 in screen coordinates.
        For j = 1 To net
            n1 = ii(j)
            n2 = jj(j)
            n3 = kk(j)
            n4 = ll(j)
            x1 = xx(n1)
            y1 = yy(n1)
            x2 = xx(n2)
            y2 = yy(n2)
            x3 = xx(n3)
            y3 = yy(n3)
            x4 = xx(n4)
            y4 = yy(n4)
            dum3 = sx * x1 + xoff
            dum4 = sy * y1 + yoff
            dum5 = sx * x2 + xoff
            dum6 = sy * y2 + yoff
            dum7 = sx * x3 + xoff
            dum8 = sy * y3 + yoff
            dum9 = sx * x4 + xoff
            dum10 = sy * y4 + yoff
            g.DrawLine(ppen, dum3, dum4, dum5, dum6)
            g.DrawLine(ppen, dum5, dum6, dum7, dum8)
            g.DrawLine(ppen, dum7, dum8, dum9, dum10)
            g.DrawLine(ppen, dum9, dum10, dum3, dum4)
        Next

        ' Node numbers are written at the node's screen position, from its top-left corner.
        If nodecode = 1 Then
            For i = 1 To npt
                dx = xx(i)
                dy = yy(i)
                dum1 = sx * dx + xoff
                dum2 = sy * dy + yoff
                g.DrawString(Str(i), myfont2, Brushes.Black, dum1, dum2)
            Next
        End If

        Dim ppen2 As New Pen(Color.Red, 1.5)
        If elmcode = 1 Then
            For i = 1 To net
                n1 = ii(i)
                n2 = jj(i)
                n3 = kk(i)
                n4 = ll(i)
                x1 = xx(n1)
                y1 = yy(n1)
                x2 = xx(n2)
                y2 = yy(n2)
                x3 = xx(n3)
                y3 = yy(n3)
                x4 = xx(n4)
                y4 = yy(n4)
                dum3 = sx * x1 + xoff
                dum4 = sy * y1 + yoff
                dum5 = sx * x2 + xoff
                dum6 = sy * y2 + yoff
                dum7 = sx * x3 + xoff
                dum8 = sy * y3 + yoff
                dum9 = sx * x4 + xoff
                dum10 = sy * y4 + yoff
                ' An element number sits at the mean of its four corners. Its x is scaled by 0.99,
                ' which moves it a little toward the picture's left edge.
                dx = (x1 + x2 + x3 + x4) / 4
                dy = (y1 + y2 + y3 + y4) / 4
                dum3 = sx * dx + xoff
                dum4 = sy * dy + yoff
                dum3 = 0.99 * dum3
                g.DrawString(Str(i), myfont2, Brushes.Red, dum3, dum4)

                If i >= 10 And i < 100 Then dum = 0.012 * PictureBox1.Width
                If i >= 10 And i < 100 Then dum = 0.015 * PictureBox1.Width
            Next
        End If

        ' *************  分布荷重 ******************
        dum = 0.0035 * PictureBox1.Width
        ' Load k acts on node ff(k). Node n keeps its two load entries at tf1(2n-1) and tf1(2n).
        For k = 1 To nf
            x1 = xx(ff(k))
            y1 = yy(ff(k))
            Call drawloadvec(x1, y1, tf1(2 * ff(k) - 1), tf1(2 * ff(k)))
        Next

        ' ****************** 支点マークの描画 *********************

        For m = 1 To nb
            ' Support m sits on node ib(m). Its two fixity codes use the same 2n-1/2n layout in
            ' ifix.
            x1 = xx(ib(m))
            y1 = yy(ib(m))
            i1 = ifix(2 * ib(m) - 1)
            i2 = ifix(2 * ib(m))
            Call drawfixmark(x1, y1, i1, i2)
        Next
        ppen.Dispose()
        ppen2.Dispose()
        ' Recomputed here because renumbering changes ibandwidth.
        Call bandwidth()
        ToolStripStatusLabel1.Text = "( 総節点数 = " & npt & " , 総要素数 = " & net & " , バンド幅 = " & ibandwidth & " )"
    End Sub

    ''' <summary>
    ''' Hides the numbers, then renumbers and redraws. setup must come before optnum, because optnum
    ''' reads jmem, memjt and idiff. optnum also redraws and re-runs setup itself.
    ''' </summary>
    Private Sub 番号非表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 要素番号節点番号非表示ToolStripMenuItem.Click
        elmcode = 0
        nodecode = 0

        Me.Cursor = Cursors.WaitCursor

        ' ############## 節点の番号の並べ直し ############
        Call setup()
        Call optnum()

        ' After renumbering, the RENUMBER menu item is disabled as long as renumflag is at least
        ' 1.
        renumflag = renumflag + 1
        Call draw1()
        Me.Cursor = Cursors.Default
        If renumflag >= 1 Then
            RENUMBERToolStripMenuItem.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Same as the handler above, but it shows node and element numbers in the redraw.
    ''' </summary>
    Private Sub 番号表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 要素番号節点番号表示ToolStripMenuItem.Click
        elmcode = 1
        nodecode = 1

        Me.Cursor = Cursors.WaitCursor

        ' ############## 節点の番号の並べ直し ############

        Call setup()
        Call optnum()

        renumflag = renumflag + 1
        Call draw1()
        Me.Cursor = Cursors.Default
        If renumflag >= 1 Then
            RENUMBERToolStripMenuItem.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Only redraws, without renumbering.
    ''' </summary>
    Private Sub メッシュ生成番号非表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メッシュ生成番号非表示ToolStripMenuItem.Click
        elmcode = 0
        nodecode = 0
        Call draw1()
    End Sub

    Private Sub メッシュ生成番号表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メッシュ生成番号表示ToolStripMenuItem.Click
        elmcode = 1
        nodecode = 1
        Call draw1()
    End Sub

    ''' <summary>
    ''' Builds node adjacency from the element corners. jt stores corner n of element m at
    ''' jt(mxnd*(n-1)+m). Each node has mxjoin slots in memjt, starting at (node-1)*mxjoin+1, and
    ''' jmem counts the ones used. So a node may have at most mxjoin distinct neighbours.
    ''' </summary>
    Private Sub setup()
        Dim nodiff As Integer, it As Integer, nojoin As Integer, l As Integer
        ' ################################ setup 関数 #############################

        For n = 1 To net
            ' Example: with mxnd=1000, element 5's third corner is stored at jt(2005).
            jt(n) = ii(n)
            jt(n + mxnd) = jj(n)
            jt(n + 2 * mxnd) = kk(n)
            jt(n + 3 * mxnd) = ll(n)
        Next

        idiff = 1
        For js = 1 To npt
            jmem(js) = 0
        Next

        For m = 1 To net
            For n = 1 To 4
                nodiff = jt(mxnd * (n - 1) + m)
                ' A zero corner ends that element's corner list.
                If nodiff = 0 Then Exit For
                it = (nodiff - 1) * mxjoin
                For k = 1 To 4
                    If k <> n Then
                        nojoin = jt(mxnd * (k - 1) + m)
                        If nojoin = 0 Then Exit For
                        l = jmem(nodiff)
                        If l <> 0 Then
                            For km = 1 To l
                                ' A neighbour already recorded is skipped. Jumping to 450 moves on
                                ' to the next k.
                                If memjt(it + km) = nojoin Then GoTo 450
                            Next
                        End If
                        jmem(nodiff) = jmem(nodiff) + 1
                        memjt(it + jmem(nodiff)) = nojoin
                        ' idiff ends as the largest number gap between any two nodes sharing an
                        ' element. For corners 3,7,8,4 it is 8-3=5. It starts at 1.
                        If Math.Abs(nodiff - nojoin) > idiff Then idiff = Math.Abs(nodiff - nojoin)
                    End If
450:
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' Tries every node as a start for breadth-first numbering. numo(p) is the old node given new
    ''' number p, and numn(old) is its new number. The start whose largest gap between a node and a
    ''' neighbour it numbers is smallest wins; ties keep the earlier one. jnt(old) holds the winning
    ''' new numbers, and all node-indexed data is then permuted by it.
    ''' </summary>
    Private Sub optnum()
        ' ################################ optnum 関数 #############################

        Dim numo(mxnd) As Object, numn(mxnd) As Object, xmbmem(mxnd) As Object, ymbmem(mxnd) As Object
        Dim m As Integer, n As Integer, l1 As Integer, l2 As Integer, iand As Integer
        Dim j As Integer, nj As Integer, js As Integer
        Dim idiffold As Integer, l As Integer

        ' idiffold holds the best gap so far, at first the gap of the current numbering.
        idiffold = idiff
        ' The numbering stays as it is unless a start node improves on it.
        For jk = 1 To npt
            jnt(jk) = jk
        Next
        For js = 1 To npt
            For jk = 1 To npt
                numn(jk) = 0
                numo(jk) = 0
            Next
            ' ******* 起点セット ************
            j = 0
            n = 1
            numo(1) = js
            numn(js) = 1
            nj = 1
300:        l = jmem(numo(n))
            If l <> 0 Then
                iand = (numo(n) - 1) * mxjoin
                For k = 1 To l
                    l1 = memjt(iand + k)
                    If numn(l1) <= 0 Then
                        nj = nj + 1
                        numo(nj) = l1
                        numn(l1) = nj
                        l2 = Math.Abs(n - nj)
                        ' Once a gap reaches the best so far, this start cannot do better, so it
                        ' is dropped. Only a strictly smaller gap replaces the current best.
                        If l2 >= idiffold Then GoTo 340  ' *** 計算を打ち切る ***
                        If l2 > j Then j = l2
                    End If
                Next
                If nj = npt Then GoTo 330  '  *** 完了 ***
            End If
            n = n + 1
            ' Every numbered node is expanded and some are left over: the mesh is in parts that
            ' this start cannot reach, so it is given up.
            If n > nj Then GoTo 340
            GoTo 300
330:        idiffold = j
            For jk = 1 To npt
                jnt(jk) = numn(jk)
            Next
            ' ************* 計算が不完全で打ち切りの場合 *************
340:
        Next

        ' *********** 新しい節点番号を要素データに記入 **********

        For m = 1 To net
            ' Element corners take the new numbers of their old nodes.
            ii(m) = jnt(ii(m))
            jj(m) = jnt(jj(m))
            kk(m) = jnt(kk(m))
            ll(m) = jnt(ll(m))
        Next

        For j = 1 To npt
            ' Coordinates are scattered to their new positions in a temporary array first. Moving
            ' them in place would overwrite nodes not yet moved.
            xmbmem(jnt(j)) = xx(j)
            ymbmem(jnt(j)) = yy(j)
        Next

        For j = 1 To npt
            xx(j) = xmbmem(j)
            yy(j) = ymbmem(j)
        Next

        ' Supports and loads move to the new numbers of their nodes in the same way.
        For k = 1 To nb
            ib(k) = jnt(ib(k))
        Next
        For k = 1 To nf
            ff(k) = jnt(ff(k))
        Next
        Dim uumem(npt) As Object, vvmem(npt) As Object, ifixmem(2 * npt) As Object, tf1mem(2 * npt) As Single, tumem(2 * npt) As Single
        For j = 1 To npt
            uumem(jnt(j)) = uu(j)
            vvmem(jnt(j)) = vv(j)
            For d = 0 To 1
                ' With d=1 and d=0 this moves both entries of old node j, 2j-1 and 2j, to
                ' 2*jnt(j)-1 and 2*jnt(j).
                ifixmem(2 * jnt(j) - d) = ifix(2 * j - d)
                tf1mem(2 * jnt(j) - d) = tf1(2 * j - d)
                tumem(2 * jnt(j) - d) = tu(2 * j - d)
            Next
        Next
        ' The copies start at index 1 because the arrays are used 1-based.
        Array.Copy(uumem, 1, uu, 1, npt)
        Array.Copy(vvmem, 1, vv, 1, npt)
        Array.Copy(ifixmem, 1, ifix, 1, 2 * npt)
        Array.Copy(tf1mem, 1, tf1, 1, 2 * npt)
        Array.Copy(tumem, 1, tu, 1, 2 * npt)

        Call draw1()


        ' The adjacency is rebuilt so that it matches the new numbers for any later renumbering.
        Call setup()

    End Sub

    ''' <summary>
    ''' Finds, over all elements, the largest gap between the highest and lowest corner numbers. It
    ''' then counts two entries per node: corners 3,7,8,4 give a gap of 5 and ibandwidth = 2*(5+1) =
    ''' 12.
    ''' </summary>
    Public Sub bandwidth()
        Dim maxnode As Integer = 0, n1 As Integer, n2 As Integer, n3 As Integer, n4 As Integer, iwwk As Integer
        Dim iminbd As Integer, imaxbd As Integer

        ' ##################################### bandwidth 関数 ##################################

        For mel = 1 To net
            n1 = ii(mel)
            n2 = jj(mel)
            n3 = kk(mel)
            n4 = ll(mel)
            iminbd = n1
            imaxbd = n1
            If n2 <= iminbd Then iminbd = n2
            If n2 >= imaxbd Then imaxbd = n2
            If n3 <= iminbd Then iminbd = n3
            If n3 >= imaxbd Then imaxbd = n3
            If n4 <= iminbd Then iminbd = n4
            If n4 >= imaxbd Then imaxbd = n4
            iwwk = Math.Abs(imaxbd - iminbd)
            If iwwk >= maxnode Then maxnode = iwwk
        Next

        ibandwidth = 2 * (maxnode + 1)
    End Sub

    ''' <summary>
    ''' loadflag is reset before Form2 opens. The dialog is modal, so the analysis menu is enabled
    ''' only after it closes.
    ''' </summary>
    Private Sub 荷重条件ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 荷重条件ToolStripMenuItem.Click
        Dim f2 As New Form2
        loadflag = 0
        f2.ShowDialog()
        FEM解析FToolStripMenuItem.Enabled = True
    End Sub

    ''' <summary>
    ''' Works like the load dialog, with dispflag and Form3.
    ''' </summary>
    Private Sub 変位拘束設定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 変位拘束設定ToolStripMenuItem.Click
        Dim myform As New Form3
        dispflag = 0
        Call myform.ShowDialog()
        FEM解析FToolStripMenuItem.Enabled = True
    End Sub

End Class
