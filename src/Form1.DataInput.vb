' Reads a plane mesh model (node coordinates, material constants, four-node elements, boundary
' conditions, point loads and a title) from the working file femtemp into the form's shared
' arrays, then fits the model to PictureBox1 and redraws it. dataread either copies a chosen data
' file over femtemp or uses the femtemp left by remeshing, and both paths end in femdatainput. The
' counts at the head of the file set how many rows each later section has, and displacement arrays
' hold two entries per node. A menu handler also opens Form7.
Imports System.IO
Imports System.IO.StreamWriter
Imports System.Drawing.Drawing2D

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 読み込み (iremeshcode = 0) asks for a data file and copies it to femtemp; a cancelled dialog
    ''' changes nothing. リメッシュ (iremeshcode = 1) leaves the refined model in femtemp. Either way
    ''' femdatainput then reads and draws femtemp.
    ''' </summary>
    Sub dataread()
        If iremeshcode = 0 Then
            OpenFileDialog1.Filter = "データファイル(*.da?)|*.da?"
            If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            FNAME = OpenFileDialog1.FileName
            ' Overwriting femtemp with the chosen file means later reads never touch the user's
            ' own file.
            File.Copy(FNAME, Path.Combine(strCurDir, "femtemp"), True)
        End If
        Call femdatainput()
    End Sub

    ''' <summary>
    ''' Setting the current directory first is needed because both FileExists and FileOpen use the
    ''' relative name femtemp. If the file is absent, no array changes and nothing is redrawn.
    ''' </summary>
    Sub femdatainput()
        Directory.SetCurrentDirectory(strCurDir)
        If My.Computer.FileSystem.FileExists("femtemp") Then
            'データ入力プログラム
            'ループ用整数定義
            Dim i, j, m, i1, i2, i3, i4, k As Integer
            Dim fx, fy As Single
            Dim x1, y1, xmin, xmax, ymin, ymax As Single

            'データファイルの開閉
            FileOpen(1, "femtemp", OpenMode.Input)
            Try
                '材料データ、節点データ、境界条件を入力
                Input(1, npt)
                Input(1, nm)
                Input(1, net)
                Input(1, nb)
                Input(1, nf)
                ' Each node has two degrees of freedom: x uses index 2k-1 and y uses index 2k.
                np2 = 2 * npt

                For i = 1 To np2
                    tf(i) = 0.0
                    ifix(i) = 0
                    tu(i) = 0.0
                    tf1(i) = 0.0
                Next i

                For k = 1 To npt
                    xx(k) = 0.0
                    yy(k) = 0.0
                    ee(k) = 0.0
                    mm(k) = 0
                    pp(k) = 0.0
                    hh(k) = 0.0
                Next k

                '節点番号、座標の入力
                For i = 1 To npt
                    ' Rows must be numbered 1, 2, 3 in order; a mismatch shows the number and
                    ' halts at Stop.
                    Input(1, k)
                    Input(1, x1)
                    Input(1, y1)
                    xx(i) = x1
                    yy(i) = y1

                    If xx(k) > xmax Then xmax = xx(k)
                    If yy(k) > ymax Then ymax = yy(k)
                    If xx(k) < xmin Then xmin = xx(k)
                    If yy(k) < ymin Then ymin = yy(k)
                    If i <> k Then
                        MessageBox.Show("節点データエラー  節点No= " & k)
                        Stop
                    End If
                Next i
                dxy = Math.Abs(xmax - xmin)
                If Math.Abs(ymax - ymin) > dxy Then dxy = Math.Abs(ymax - ymin)

                '材料番号、弾性定数の入力****************************
                For i = 1 To nm
                    Input(1, mm(i))
                    Input(1, ee(i))
                    Input(1, pp(i))
                    Input(1, hh(i))
                    j = mm(i)
                    If j <> i Then
                        MessageBox.Show(" 材 料データエラー !! --順序がおかしい ??-- ")
                        Stop
                    End If
                Next i
                '（番号、節点番号(4個)、要素内材料番号) *******************************************************************
                For i = 1 To net
                    Input(1, m)
                    Input(1, i1)
                    Input(1, i2)
                    Input(1, i3)
                    Input(1, i4)
                    ' mm is reused here: after the material check, each element's material number
                    ' overwrites mm(i).
                    Input(1, mm(i))
                    ' Connectivity is stored by the element number m, which the check below
                    ' requires to equal i.
                    ii(m) = i1
                    jj(m) = i2
                    kk(m) = i3
                    ll(m) = i4
                    If i <> m Then
                        MessageBox.Show(" 要素データエラー !! 順序がおかしい ?? ")
                        Stop
                    End If
                Next i
                '（節点番号、 拘束状態、拘束量）＊全ての境界条件は、ここに表わす*********************************
                For i = 1 To nb
                    Input(1, i1)
                    Input(1, i2)
                    Input(1, x1)
                    Input(1, i3)
                    Input(1, y1)

                    ' Each row gives a node, its x fix code and value, then its y fix code and
                    ' value. For node 5 these land in ifix and tu at 9 and 10.
                    ifix(2 * i1 - 1) = i2
                    ifix(2 * i1) = i3
                    tu(2 * i1 - 1) = x1
                    tu(2 * i1) = y1
                    uu(i1) = x1
                    vv(i1) = y1
                    ib(i) = i1
                Next i

                '（節点番号、集中荷重、集中荷重）＊全ての集中荷重はここに表わす********************************
                If nf <> 0 Then
                    For i = 1 To nf
                        Input(1, i1)
                        Input(1, fx)
                        Input(1, fy)

                        ' ff records which node carries the i-th load. The load values go to tf1
                        ' at the node's x and y indices, while tf stays cleared.
                        ff(i) = i1

                        tf1(2 * i1 - 1) = fx
                        tf1(2 * i1) = fy
                    Next i
                End If

                Input(1, NAME1)
            Finally
                ' A file that stops part way is still closed, so that the next read can open it.
                FileClose(1)
            End Try

            ' The drawing area spans 6% to 86% of the width and 8% to 88% of the height.
            xg1 = 0.06 * PictureBox1.Width
            yg1 = 0.08 * PictureBox1.Height
            xg2 = 0.86 * PictureBox1.Width
            yg2 = 0.88 * PictureBox1.Height
            bmp = New Bitmap(PictureBox1.Width, PictureBox1.Height)
            PictureBox1.Image = bmp
            If g IsNot Nothing Then g.Dispose()
            g = Graphics.FromImage(PictureBox1.Image)
            Dim p As New Pen(Color.Black, 1.5)
            g.Clear(Color.White)
            p.Dispose()

            xmin = xx(1)
            ymax = yy(1)
            xmax = xx(1)
            ymin = yy(1)

            For i = 2 To npt
                If xx(i) > xmax Then xmax = xx(i)
                If yy(i) > ymax Then ymax = yy(i)
                If xx(i) < xmin Then xmin = xx(i)
                If yy(i) < ymin Then ymin = yy(i)
            Next i
            ' A zero span would divide by zero below, so it is widened by 0.0001.
            If ymax - ymin = 0 Then ymax = ymin + 0.0001
            If xmax - xmin = 0 Then xmax = xmin + 0.0001
            ' Screen x is sx*x + xoff, which maps xmin to xg1 and xmax to xg2. With a width of 500
            ' (xg1=30, xg2=430) and x from 0 to 10, sx=40 and xoff=30. sy is negative, so ymax
            ' goes to the top edge yg1.
            sx = (xg2 - xg1) / (xmax - xmin)
            xoff = (xg1 * xmax - xg2 * xmin) / (xmax - xmin)
            sy = (yg1 - yg2) / (ymax - ymin)
            yoff = (yg2 * ymax - yg1 * ymin) / (ymax - ymin)
            dxy = Math.Abs(xmax - xmin)
            If Math.Abs(ymax - ymin) > dxy Then dxy = Math.Abs(ymax - ymin)


            ' The unequal per-axis scales are kept before they are evened out below.
            sx0 = sx
            sy0 = sy
            xoff0 = xoff
            yoff0 = yoff

            ' The smaller scale magnitude is used for both axes, keeping each sign, so the model
            ' keeps its shape. The other axis is then centred in the drawing area. For example,
            ' sx=40 and sy=-80 gives sy=-40.
            If Math.Abs(sx) < Math.Abs(sy) Then
                If sy < 0 Then sy = -Math.Abs(sx)
                If sy > 0 Then sy = Math.Abs(sx)
                yoff = (yg1 + yg2) / 2 - sy * (ymax + ymin) / 2
            End If
            If Math.Abs(sy) < Math.Abs(sx) Then
                If sx < 0 Then sx = -Math.Abs(sy)
                If sx > 0 Then sx = Math.Abs(sy)
                xoff = (xg1 + xg2) / 2 - sx * (xmax + xmin) / 2
            End If
            draw1()
            bcdraw()
        End If
    End Sub
    ''' <summary>
    ''' Show opens Form7 without blocking this form.
    ''' </summary>
    Private Sub 送金登録ToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles 送金登録ToolStripMenuItem.Click
        Form7.Show()
    End Sub
End Class
