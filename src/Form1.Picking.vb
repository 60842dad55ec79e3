' Lets the user pick mesh nodes, or a zoom region, on PictureBox1 with two clicks and shows a
' dashed rubber-band frame between them. The mode flags zoomflag, dispflag and loadflag are set
' before the first click and decide what the second click does. zooming refits the model-to-pixel
' mapping (sx, sy, xoff, yoff). numbersearch adds the nodes inside the frame to the support list
' ib or the load list ff and draws their symbols. Every drawing routine maps model values to
' pixels as s·value + off, so they all share those four fields, and the menu handlers reset, save,
' restore the view, copy the picture or re-read data.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' Clicks do nothing unless a zoom, support or load pick is pending.
        If loadflag = 0 And dispflag = 0 And zoomflag = 0 Then Exit Sub
        ' The first click anchors a corner, and ptend.X = -1 marks that no frame is on screen yet,
        ' so the first move has nothing to erase.
        If drawflag = False Then
            ptstart.X = e.X
            ptstart.Y = e.Y
            drawflag = True
            ptend.X = -1
            ptend.Y = -1
        Else
            ' A reversible frame toggles the pixels, so drawing the last frame again erases it
            ' before the pick is applied.
            If ptend.X <> -1 Then Me.DrawRubberRectangle(ptstart, ptend)
            ptend.X = e.X
            ptend.Y = e.Y
            Dim x, y, wid, hgt As Integer
            ' Turns the two clicks into a top-left corner with a positive size, whichever way the
            ' drag went.
            If ptstart.X < ptend.X Then x = ptstart.X Else x = ptend.X
            If ptstart.Y < ptend.Y Then y = ptstart.Y Else y = ptend.Y
            wid = Math.Abs(ptstart.X - ptend.X)
            hgt = Math.Abs(ptstart.Y - ptend.Y)
            Dim g2 As Graphics = PictureBox1.CreateGraphics()
            If zoomflag = 1 Then
                Call zooming(x, y, wid, hgt)
                draw1()
                ' Both flags are cleared, so the next click starts a new frame in whatever mode is
                ' then set.
                zoomflag = 0
                drawflag = False
                g2.Dispose()
            Else
                Call numbersearch(x, y, wid, hgt)
                ' All pick flags are cleared, so each support or load assignment needs its mode
                ' set again.
                dispflag = 0
                loadflag = 0
                uflag = 0
                vflag = 0
                g2.Dispose()
                drawflag = False
            End If
        End If
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        If drawflag = False Then Exit Sub
        ' The old frame is erased by redrawing it before the new one is drawn; without this the
        ' drag would leave trails.
        If ptend.X <> -1 Then Me.DrawRubberRectangle(ptstart, ptend)
        ptend.X = e.X
        ptend.Y = e.Y
        Me.DrawRubberRectangle(ptstart, ptend)
    End Sub
    Private Sub DrawRubberRectangle(ByVal p1 As Point, ByVal p2 As Point)
        ' DrawReversibleFrame works in screen coordinates, hence the conversion from control
        ' coordinates.
        p1 = PictureBox1.PointToScreen(p1)
        p2 = PictureBox1.PointToScreen(p2)
        Dim r As Rectangle
        If p1.X < p2.X Then r.X = p1.X Else r.X = p2.X
        If p1.Y < p2.Y Then r.Y = p1.Y Else r.Y = p2.Y
        r.Width = Math.Abs(p2.X - p1.X)
        r.Height = Math.Abs(p2.Y - p1.Y)
        ControlPaint.DrawReversibleFrame(r, Color.White, FrameStyle.Dashed)
    End Sub
    Public Sub numbersearch(ByVal x, ByVal y, ByVal w, ByVal h)
        Dim k, ifx1, ifx2 As Integer
        Dim x6, y6 As Single
        ' A fresh bitmap wipes earlier frames and symbols, and g becomes the shared Graphics that
        ' draw1, drawloadvec and drawfixmark paint on.
        bmp = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        PictureBox1.Image = bmp
        If g IsNot Nothing Then g.Dispose()
        g = Graphics.FromImage(PictureBox1.Image)
        draw1()
        Dim xl As Single = 0.0035 * PictureBox1.Width
        Dim xp, yp, xl1, yl1, xr1, yr1 As Single
        For k = 1 To nf
            xp = xx(ff(k))
            yp = yy(ff(k))
            Call drawloadvec(xp, yp, tf1(2 * ff(k) - 1), tf1(2 * ff(k)))
        Next
        For k = 1 To nb
            xp = xx(ib(k))
            yp = yy(ib(k))
            ifx1 = ifix(2 * ib(k) - 1)
            ifx2 = ifix(2 * ib(k))
            Call drawfixmark(xp, yp, ifx1, ifx2)
        Next
        xr1 = x
        yr1 = y
        xl1 = x + w
        yl1 = y + h

        ' Gives each node's pixel position under the current mapping; the strict comparisons skip
        ' nodes lying exactly on the frame edge.
        For k = 1 To npt
            x6 = sx * xx(k) + xoff
            y6 = sy * yy(k) + yoff
            xp = xx(k)
            yp = yy(k)
            If x6 > xr1 AndAlso x6 < xl1 AndAlso y6 > yr1 AndAlso y6 < yl1 Then
                ' dispflag takes precedence over loadflag, and a node that is already listed is
                ' appended again as a second entry.
                If dispflag = 1 Then
                    nb = nb + 1
                    ib(nb) = k
                    ' ifix holds two slots per node, 2k-1 for x and 2k for y; 1 fixes that
                    ' direction at ux or vy, and 0 frees it with zero displacement. If uflag and
                    ' vflag are both 0, the node is still added to ib, but ifix, uu, vv and bccode
                    ' keep their old values.
                    If uflag = 1 And vflag = 1 Then
                        ifix(2 * ib(nb) - 1) = 1
                        uu(k) = ux
                        ifix(2 * ib(nb)) = 1
                        vv(k) = vy
                        bccode(k) = 1
                    ElseIf uflag = 1 And vflag = 0 Then
                        ifix(2 * ib(nb) - 1) = 1
                        uu(k) = ux
                        ifix(2 * ib(nb)) = 0
                        vv(k) = 0
                        bccode(k) = 1
                    ElseIf uflag = 0 And vflag = 1 Then
                        ifix(2 * ib(nb) - 1) = 0
                        uu(k) = 0
                        ifix(2 * ib(nb)) = 1
                        vv(k) = vy
                        bccode(k) = 1
                    End If
                ElseIf loadflag = 1 Then
                    nf = nf + 1
                    ff(nf) = k
                    ' tf1 uses the same two-slot layout, and the picked node takes the current fx
                    ' and fy.
                    tf1(2 * ff(nf) - 1) = fx
                    tf1(2 * ff(nf)) = fy
                    ldcode(k) = 1
                End If
                If loadflag = 1 Then Call drawloadvec(xp, yp, fx, fy)
                If dispflag = 1 Then Call drawfixmark(xp, yp, ifix(2 * ib(nb) - 1), ifix(2 * ib(nb)))
            End If
        Next k
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a red arrow from the node along (fx, fy) with a fixed length of 5% of dxy, whatever
    ''' the force size. With dxy = 100, fx = 3 and fy = 4, xl = 5 and rs = 5, so the tip is at
    ''' (x1+3, y1+4).
    ''' </summary>
    Public Sub drawloadvec(ByVal x1, ByVal y1, ByVal fx, ByVal fy)
        Dim xk1, yk1, rs, phai1, xl As Single
        Dim xk2, yk2, xk3, yk3 As Single
        Dim xl1, yl1, xl2, yl2, xl3, yl3, xl4, yl4

        xl = 0.05 * dxy
        rs = Math.Sqrt(fx * fx + fy * fy)
        xk1 = x1 + (xl * fx) / rs
        yk1 = y1 + (xl * fy) / rs
        phai1 = Math.Atan2(fy, fx)
        ' Each head barb is 0.35 of the shaft length, turned ±15° (π/12) from the shaft and
        ' pointing back from the tip.
        xk2 = xk1 - 0.35 * xl * Math.Cos(phai1 + 3.14159 / 12)
        yk2 = yk1 - 0.35 * xl * Math.Sin(phai1 + 3.14159 / 12)
        xk3 = xk1 - 0.35 * xl * Math.Cos(phai1 - 3.14159 / 12)
        yk3 = yk1 - 0.35 * xl * Math.Sin(phai1 - 3.14159 / 12)
        ' Points are built in model units and mapped to pixels only here, so the arrow follows the
        ' zoom.
        xl1 = x1 * sx + xoff
        yl1 = y1 * sy + yoff
        xl2 = xk1 * sx + xoff
        yl2 = yk1 * sy + yoff
        xl3 = xk2 * sx + xoff
        yl3 = yk2 * sy + yoff
        xl4 = xk3 * sx + xoff
        yl4 = yk3 * sy + yoff
        g.DrawLine(Pens.Red, xl1, yl1, xl2, yl2)
        g.DrawLine(Pens.Red, xl2, yl2, xl3, yl3)
        g.DrawLine(Pens.Red, xl2, yl2, xl4, yl4)
    End Sub
    ''' <summary>
    ''' Draws one blue triangle per fixed direction, with the apex on the node, side length l =
    ''' 0.02·dxy and half-angle 20° (π/9).
    ''' </summary>
    Public Sub drawfixmark(ByVal x1, ByVal y1, ByVal ifx1, ByVal ifx2)
        Dim l, xk1, yk1, xk2, yk2, xl1, yl1, xl2, yl2, xl3, yl3 As Single
        l = 0.02 * dxy
        ' For a fixed x, the base sits at x1 − l·cos20°, with its corners ±l·sin20° apart in y.
        If ifx1 = 1 Then
            xk1 = x1 - l * Math.Cos(3.14159 / 9)
            yk1 = y1 + l * Math.Sin(3.14159 / 9)
            xk2 = x1 - l * Math.Cos(3.14159 / 9)
            yk2 = y1 - l * Math.Sin(3.14159 / 9)
            xl1 = x1 * sx + xoff
            yl1 = y1 * sy + yoff
            xl2 = xk1 * sx + xoff
            yl2 = yk1 * sy + yoff
            xl3 = xk2 * sx + xoff
            yl3 = yk2 * sy + yoff
            g.DrawLine(Pens.Blue, xl1, yl1, xl2, yl2)
            g.DrawLine(Pens.Blue, xl2, yl2, xl3, yl3)
            g.DrawLine(Pens.Blue, xl3, yl3, xl1, yl1)
        End If
        ' For a fixed y, the base sits at y1 − l·cos20° in model y, with its corners ±l·sin20°
        ' apart in x.
        If ifx2 = 1 Then
            xk1 = x1 + l * Math.Sin(3.14159 / 9)
            yk1 = y1 - l * Math.Cos(3.14159 / 9)
            xk2 = x1 - l * Math.Sin(3.14159 / 9)
            yk2 = y1 - l * Math.Cos(3.14159 / 9)
            xl1 = x1 * sx + xoff
            yl1 = y1 * sy + yoff
            xl2 = xk1 * sx + xoff
            yl2 = yk1 * sy + yoff
            xl3 = xk2 * sx + xoff
            yl3 = yk2 * sy + yoff
            g.DrawLine(Pens.Blue, xl1, yl1, xl2, yl2)
            g.DrawLine(Pens.Blue, xl2, yl2, xl3, yl3)
            g.DrawLine(Pens.Blue, xl3, yl3, xl1, yl1)
        End If
    End Sub

    Private Sub リセットToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles リセットToolStripMenuItem.Click
        Dim j As Integer
        ' Clears every per-node pick array up to npt and empties both lists; uu and vv are left
        ' unchanged.
        For j = 1 To npt
            ib(j) = 0
            ldcode(j) = 0
            ff(j) = 0
            bccode(j) = 0
            ifix(2 * j - 1) = 0
            ifix(2 * j) = 0
            ' The report lists every node whose load in tf1 is not zero.
            tf1(2 * j - 1) = 0
            tf1(2 * j) = 0
        Next j
        nf = 0
        nb = 0
        PictureBox1.Refresh()
        draw1()
    End Sub

    Private Sub 保存SToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 保存SToolStripMenuItem.Click
        ' The pattern accepts "da" followed by any one character as the extension.
        SaveFileDialog1.Filter = "データファイル(*.da?)|*.da?"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FNAME = SaveFileDialog1.FileName
            Call fileout(FNAME)
        End If
    End Sub
    ''' <summary>
    ''' Opens Form4 modally and waits for it to close.
    ''' </summary>
    Private Sub 縦弾性定数ほかToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim f4 As New Form4
        f4.ShowDialog()
    End Sub
    Private Sub 番号なしToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 番号なしToolStripMenuItem.Click
        ' Restores the stored default mapping, which discards any zoom, and sets elmcode and
        ' nodecode to 0 before redrawing.
        sx = sx0
        sy = sy0
        xoff = xoff0
        yoff = yoff0
        elmcode = 0
        nodecode = 0
        draw1()
    End Sub

    Private Sub 番号ありToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 番号ありToolStripMenuItem.Click
        sx = sx0
        sy = sy0
        xoff = xoff0
        yoff = yoff0
        ' Same reset of the view as the handler above, but sets elmcode and nodecode to 1.
        elmcode = 1
        nodecode = 1
        draw1()
    End Sub

    Private Sub ズームZToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ズームZToolStripMenuItem.Click
        ' Only arms the zoom; the next two clicks on PictureBox1 supply the rectangle.
        zoomflag = 1
    End Sub
    ''' <summary>
    ''' Fits the dragged rectangle into 6%–86% of the box width and 8%–88% of its height. Example:
    ''' width 1000 and model x from 0 to 10 give sx = (860 - 60) / 10 = 80 and xoff = 60. A
    ''' zero-width or zero-height drag takes its scale from the other side; two clicks on one spot
    ''' keep the view as it is.
    ''' </summary>
    Public Sub zooming(ByVal x, ByVal y, ByVal w, ByVal h)
        If w = 0 And h = 0 Then Exit Sub
        Dim x3, x4, x5, y3, y4, y5, dx0, dy0, dx1, dy1 As Single
        Dim cx As Single
        Dim x1 As Single = x + w
        Dim y1 As Single = y + h
        x5 = x
        y5 = y
        ' Inverts pixel = s·model + off to get the model coordinates of both frame corners.
        x4 = (x1 - xoff) / sx
        y4 = (y1 - yoff) / sy
        x3 = (x5 - xoff) / sx
        y3 = (y5 - yoff) / sy
        ' Swaps so that x3 is the smaller model x, which maps to the left margin dx0.
        If x4 < x3 Then cx = x4 : x4 = x3 : x3 = cx

        ' Swaps so that y3 is the larger model y; since dy0 < dy1, sy comes out negative, so model
        ' y rises upward and y3 lands on the top margin dy0.
        If y3 < y4 Then cx = y3 : y3 = y4 : y4 = cx

        dx0 = 0.06 * PictureBox1.Width
        dy0 = 0.08 * PictureBox1.Height
        dx1 = 0.86 * PictureBox1.Width
        dy1 = 0.88 * PictureBox1.Height
        sx = (dx1 - dx0) / (x4 - x3)
        xoff = (dx0 * x4 - dx1 * x3) / (x4 - x3)
        sy = (dy0 - dy1) / (y3 - y4)
        yoff = (dy1 * y3 - dy0 * y4) / (y3 - y4)

        ' Keeps equal scale on both axes: the smaller magnitude wins with the sign kept, and the
        ' other offset is re-solved so the model centre falls on the pixel centre of the dragged
        ' frame. For a 1000×800 box with model x 0–10 and y 0–5, sx = 80 and sy = (64 − 704)/5 =
        ' −128, so sy becomes −80 and yoff = (y5+y1)/2 + 80·2.5.
        If Math.Abs(sx) < Math.Abs(sy) Then
            If sy < 0 Then sy = -Math.Abs(sx)
            If sy > 0 Then sy = Math.Abs(sx)
            yoff = (y5 + y1) / 2 - sy * (y3 + y4) / 2
        End If

        If Math.Abs(sy) < Math.Abs(sx) Then
            If sx < 0 Then sx = -Math.Abs(sy)
            If sx > 0 Then sx = Math.Abs(sy)
            xoff = (x5 + x1) / 2 - sx * (x4 + x3) / 2
        End If

    End Sub

    Private Sub コピーToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles コピーToolStripMenuItem.Click, コピーToolStripMenuItem1.Click
        ' Puts the current picture, with its symbols, on the clipboard as a bitmap.
        Clipboard.SetData(DataFormats.Bitmap, PictureBox1.Image)
    End Sub

    Private Sub リメッシュRToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles リメッシュRToolStripMenuItem.Click
        Dim f5 As New Form5
        ' loadflag is cleared before Form5 opens, and dataread runs only after the dialog closes,
        ' so the redraw shows the data as it stands after Form5.
        loadflag = 0
        f5.ShowDialog()
        Call dataread()
        draw1()
    End Sub

    Private Sub StatusStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles StatusStrip1.ItemClicked

    End Sub


End Class
