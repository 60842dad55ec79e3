' Computes a linear plane-elasticity finite element solution for a mesh of four-node
' quadrilaterals and writes a report of it. fmtk integrates each element's stiffness at 3×3 Gauss
' points, using bmatrix for the strain-displacement terms and dmatrix for the material law. It
' adds the result into the shared profile array tk, where entry (i, j) with i ≤ j sits at lo(j) -
' j + i and io(j) is the first stored row of column j. fix1 moves the prescribed displacements in
' tu into the right-hand side tf, skyline1 factors tk in place and leaves the displacements in tu,
' and stress1 reads tu back to build averaged nodal stresses. output1 writes the input data and
' these results to a text file and opens it in an editor.
Imports System.IO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Assembles the global stiffness. Each element's 8×8 matrix is summed over nine Gauss points,
    ''' and its upper triangle is scattered into tk by global degree-of-freedom number. tk is
    ''' cleared first, so a second call rebuilds it from scratch.
    ''' </summary>
    Sub fmtk()
        Dim dlt(4, 9), dmat(4, 4), ff4, hh4, area2 As Single
        Dim rt(4, 9) As Single
        Dim ddd(9, 9) As Single
        Dim tmp(9, 9) As Single
        Dim GIP(4) As Single
        Dim WIP(4) As Single
        Dim ij, ik, il, mn, m, n, n2, [me] As Integer
        Dim eta, zi, uxx, uyy As Single
        Dim x1, x2, x3, x4, y1, y2, y3, y4 As Single
        Dim th As Single
        Dim lls(9) As Single
        ' lo(np2) is the diagonal position of the last degree of freedom, which is the full stored
        ' length of tk.
        For ijk = 1 To lo(np2)
            tk(ijk) = 0
        Next
        For i = 1 To 3
            For j = 1 To 8
                dlt(i, j) = 0
            Next
            For j = 1 To 3
                dmat(i, j) = 0
            Next
        Next
        ' Three-point Gauss rule with points 0 and ±√(3/5) and weights 8/9 and 5/9, exact for
        ' polynomials up to fifth degree per direction. The weights sum to 2, the length of the
        ' reference interval.
        GIP(1) = -Math.Sqrt(3 / 5)
        GIP(2) = 0.0
        GIP(3) = Math.Sqrt(3 / 5)
        WIP(1) = 0.5555556
        WIP(2) = 0.8888889
        WIP(3) = 0.5555556
        For iii = 1 To net
            ij = ii(iii)
            ik = jj(iii)
            il = kk(iii)
            mn = ll(iii)
            x1 = xx(ij)
            y1 = yy(ij)
            x2 = xx(ik)
            y2 = yy(ik)
            x3 = xx(il)
            y3 = yy(il)
            x4 = xx(mn)
            y4 = yy(mn)
            ' [me] is bracketed because Me is a Visual Basic keyword.
            [me] = mm(iii)
            ff4 = ee([me])
            hh4 = pp([me])
            th = hh([me])
            For m = 1 To 8
                For n = 1 To 8
                    tmp(m, n) = 0
                Next
            Next
            For ii2 = 1 To 3
                For jj1 = 1 To 3
                    eta = GIP(ii2)
                    zi = GIP(jj1)
                    Call bmatrix(x1, y1, x2, y2, x3, y3, x4, y4, eta, zi, dlt, uxx)
                    ' bmatrix returns -8 times the Jacobian, so this recovers the Jacobian itself.
                    ' For a unit square with corners (0,0), (1,0), (1,1), (0,1), uxx is -2 and uyy
                    ' is 0.25. The nine weighted points then give 0.25 × 2 × 2 = 1, its area.
                    uyy = -uxx / 8.0
                    area2 = uyy
                    ' Plane stress is scaled by th; plane strain is taken per unit thickness.
                    If th <> 0 Then area2 = area2 * th
                    ' dmat depends only on the material, so every Gauss point of the element
                    ' receives the same matrix.
                    Call dmatrix(ff4, hh4, th, dmat)
                    ' rt = dmat·dlt (3×8), then ddd = dltᵀ·rt, the 8×8 integrand Bᵀ D B.
                    For i = 1 To 3
                        For j = 1 To 8
                            rt(i, j) = 0
                            For k = 1 To 3
                                rt(i, j) = rt(i, j) + dmat(i, k) * dlt(k, j)
                            Next
                        Next
                    Next
                    For i = 1 To 8
                        For j = 1 To 8
                            ddd(i, j) = 0
                            For k = 1 To 3
                                ddd(i, j) = ddd(i, j) + dlt(k, i) * rt(k, j)
                            Next
                        Next
                    Next
                    For i = 1 To 8
                        For j = 1 To 8
                            ddd(i, j) = ddd(i, j) * area2
                        Next
                    Next
                    ' ddd is symmetric because dmat is. Only the upper triangle is accumulated,
                    ' with the product of the two weights, and it is mirrored below.
                    For m = 1 To 8
                        For n = m To 8
                            tmp(m, n) = tmp(m, n) + WIP(jj1) * WIP(ii2) * ddd(m, n)
                            tmp(n, m) = tmp(m, n)
                        Next
                    Next
                Next
            Next
            ' Node k owns degrees of freedom 2k - 1 (x) and 2k (y), matching dlt's column order
            ' u1, v1 … u4, v4. A corner at node 3 maps to 5 and 6.
            lls(1) = 2 * ij - 1
            lls(2) = 2 * ij
            lls(3) = 2 * ik - 1
            lls(4) = 2 * ik
            lls(5) = 2 * il - 1
            lls(6) = 2 * il
            lls(7) = 2 * mn - 1
            lls(8) = 2 * mn
            For m = 1 To 8
                For n = 1 To 8
                    ' Only entries on or above the global diagonal are stored. Row lls(m) of
                    ' column lls(n) lies lls(n) - lls(m) places before that column's diagonal at
                    ' lo(lls(n)), so m = 5, n = 6 with node 3 lands at tk(lo(6) - 1). Each pair is
                    ' visited in both orders, and the test keeps each off-diagonal term once.
                    If lls(m) <= lls(n) Then
                        n2 = lo(lls(n)) - (lls(n) - lls(m))
                        tk(n2) = tk(n2) + tmp(m, n)
                    End If
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' The strain-displacement matrix dlt of the element with corners (x1, y1) to (x4, y4) at the
    ''' point (eta, zi) of its reference square, whose corners 1 to 4 lie at (-1, -1), (1, -1),
    ''' (1, 1) and (-1, 1). uxx is -8 times the Jacobian there.
    ''' </summary>
    Private Sub bmatrix(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal x3 As Single, ByVal y3 As Single, ByVal x4 As Single, ByVal y4 As Single, ByVal eta As Single, ByVal zi As Single, ByVal dlt(,) As Single, ByRef uxx As Single)
        Dim yy1, yy2, yy3, yy4, zz1, zz2, zz3, zz4 As Single
        ' The sign follows the corner order: the counterclockwise unit square gives -2.
        uxx = ((x1 - x2) * (y3 - y4) - (x3 - x4) * (y1 - y2)) * eta + ((x1 - x4) * (y2 - y3) - (x2 - x3) * (y1 - y4)) * zi - ((x1 - x3) * (y2 - y4) - (x2 - x4) * (y1 - y3))
        ' zz1 to zz4 are the x derivatives of the four bilinear shape functions at (eta, zi), and
        ' yy1 to yy4 the y derivatives. At the centre of the unit square, zz1 = (-y2 + y4)/uxx =
        ' 1/(-2) = -0.5.
        zz1 = ((y3 - y4) * eta + (y2 - y3) * zi - y2 + y4) / uxx
        zz2 = (-(y3 - y4) * eta - (y1 - y4) * zi + y1 - y3) / uxx
        zz3 = (-(y1 - y2) * eta + (y1 - y4) * zi + y2 - y4) / uxx
        zz4 = ((y1 - y2) * eta - (y2 - y3) * zi - y1 + y3) / uxx
        yy1 = (-(x3 - x4) * eta - (x2 - x3) * zi + x2 - x4) / uxx
        yy2 = ((x3 - x4) * eta + (x1 - x4) * zi - x1 + x3) / uxx
        yy3 = ((x1 - x2) * eta - (x1 - x4) * zi - x2 + x4) / uxx
        yy4 = (-(x1 - x2) * eta + (x2 - x3) * zi + x1 - x3) / uxx
        ' Row 1 gives εx from the u terms, row 2 gives εy from the v terms, and row 3 gives γxy
        ' from both, with columns ordered u1, v1 … u4, v4.
        dlt(1, 1) = zz1
        dlt(1, 2) = 0
        dlt(1, 3) = zz2
        dlt(1, 4) = 0
        dlt(1, 5) = zz3
        dlt(1, 6) = 0
        dlt(1, 7) = zz4
        dlt(1, 8) = 0
        dlt(2, 1) = 0
        dlt(2, 2) = yy1
        dlt(2, 3) = 0
        dlt(2, 4) = yy2
        dlt(2, 5) = 0
        dlt(2, 6) = yy3
        dlt(2, 7) = 0
        dlt(2, 8) = yy4
        dlt(3, 1) = yy1
        dlt(3, 2) = zz1
        dlt(3, 3) = yy2
        dlt(3, 4) = zz2
        dlt(3, 5) = yy3
        dlt(3, 6) = zz3
        dlt(3, 7) = yy4
        dlt(3, 8) = zz4
    End Sub

    ''' <summary>
    ''' The elasticity matrix dmat of a material with Young's modulus ff4, Poisson's ratio hh4 and
    ''' thickness th.
    ''' </summary>
    Private Sub dmatrix(ByVal ff4 As Single, ByVal hh4 As Single, ByVal th As Single, ByVal dmat(,) As Single)
        Dim ee1, ee2, ee3 As Single
        ' Nonzero th gives plane stress; zero th gives plane strain, where hh4 = 0.5 divides
        ' by zero.
        If th <> 0 Then
            ' Plane stress uses E/(1 - ν²) on the normal terms and ν times that for the coupling.
            ' The shear modulus E/(2(1 + ν)) is the same in both branches.
            ee1 = ff4 / (1.0 - hh4 * hh4)
            ee2 = ee1 * hh4
            ee3 = 0.5 * ff4 / (1.0 + hh4)
        Else
            ee1 = ff4 * (1.0 - hh4) / ((1.0 + hh4) * (1.0 - 2.0 * hh4))
            ee2 = ff4 * hh4 / ((1.0 + hh4) * (1.0 - 2.0 * hh4))
            ee3 = 0.5 * ff4 / (1.0 + hh4)
        End If
        ' The 3×3 matrix maps (εx, εy, γxy) to (σx, σy, τxy). Normal and shear parts do not
        ' couple.
        dmat(1, 1) = ee1
        dmat(1, 2) = ee2
        dmat(1, 3) = 0
        dmat(2, 1) = ee2
        dmat(2, 2) = ee1
        dmat(2, 3) = 0
        dmat(3, 1) = 0
        dmat(3, 2) = 0
        dmat(3, 3) = ee3
    End Sub

    ''' <summary>
    ''' Imposes each prescribed degree of freedom i (ifix(i) nonzero) with value tu(i). Its row and
    ''' column in tk are moved to tf and cleared, the diagonal is set to 1 and tf(i) to tu(i), so
    ''' the solve returns tu(i) there. Setting io(i) = i shrinks column i to its diagonal, which
    ''' skyline1 then skips.
    ''' </summary>
    Private Sub fix1()
        Dim i, j As Integer
        For i = 1 To np2
            If ifix(i) <> 0 Then
                ' Column i above the diagonal holds rows io(i) to i - 1. By symmetry, entry (j, i)
                ' also couples equation j to u_i.
                If io(i) <> i And i <> 1 Then
                    For j = io(i) To i - 1
                        tf(j) = tf(j) - tu(i) * tk(lo(i) - i + j)
                        tk(lo(i) - i + j) = 0.0
                    Next
                End If
                If i <> np2 Then
                    ' Row i right of the diagonal appears in a later column j only where that
                    ' column's profile reaches up to row i.
                    For j = i + 1 To np2
                        If io(j) <= i Then
                            tf(j) = tf(j) - tu(i) * tk(lo(j) - j + i)
                            tk(lo(j) - j + i) = 0
                        End If
                    Next
                End If
                tk(lo(i)) = 1.0
                tf(i) = tu(i)
                io(i) = i
            End If
        Next
    End Sub

    ''' <summary>
    ''' Solves tk·u = tf by an in-place LDLᵀ factorization confined to each column's profile, then
    ''' forward substitution, diagonal scaling and back substitution. The result is copied to tu,
    ''' and tk no longer holds the stiffness afterwards.
    ''' </summary>
    Private Sub skyline1()
        Dim s As Single, aji As Single
        ' kk is a local Integer here and hides the element-corner array of the same name within
        ' this method.
        Dim i, j, kk, l As Integer
        For j = 2 To np2
            If io(j) <> j Then
                ' Each stored entry (i, j) is reduced by the dot product of columns i and j over
                ' the rows both profiles contain, from the larger of io(i) and io(j) up to i - 1.
                For i = io(j) To j - 1
                    If io(i) <> i Then
                        kk = io(j)
                        If io(i) > kk Then kk = io(i)
                        s = 0.0
                        For l = kk To i - 1
                            s = s + tk(lo(j) - j + l) * tk(lo(i) - i + l)
                        Next
                        tk(lo(j) - j + i) = tk(lo(j) - j + i) - s
                    End If
                Next
                s = 0
                ' Dividing by the pivot d(i) turns entry (i, j) into L(j, i). The sum of each
                ' entry times its L term is removed from the diagonal, leaving d(j).
                For i = io(j) To j - 1
                    aji = tk(lo(j) - j + i) / tk(lo(i))
                    s = s + tk(lo(j) - j + i) * aji
                    tk(lo(j) - j + i) = aji
                Next
                tk(lo(j)) = tk(lo(j)) - s
            End If
        Next

        ' Forward substitution with the unit lower factor, reading column j's stored entries as
        ' row j of L.
        For j = 2 To np2
            s = 0.0
            If io(j) <> j Then
                For i = io(j) To j - 1
                    s = s + tk(lo(j) - j + i) * tf(i)
                Next
                tf(j) = tf(j) - s
            End If
        Next

        For i = 1 To np2
            tf(i) = tf(i) / tk(lo(i))
        Next

        ' Back substitution with Lᵀ from the last equation. Once tf(j) is final, its share is
        ' removed from every earlier row in column j's profile.
        For j = np2 To 2 Step -1
            If io(j) <> j Then
                For i = io(j) To j - 1
                    tf(i) = tf(i) - tk(lo(j) - j + i) * tf(j)
                Next
            End If
        Next
        For i = 1 To np2
            tu(i) = tf(i)
        Next
    End Sub

    ''' <summary>
    ''' Nodal stresses from the solved displacements tu: σx, σy and τxy at each corner of each
    ''' element from the same dlt and dmat as fmtk, averaged over the elements that share the node.
    ''' stress(i, 1 to 4) hold σe (von Mises), σx, σy and τxy; vonmis, sigmax, sigmay and tauxy hold
    ''' the same by node. In plane strain σz = ν(σx + σy) enters σe.
    ''' </summary>
    Private Sub stress1()
        ' sz and cnt are new zeroed arrays on every call, indexed by node up to npt.
        Dim dlt(4, 9), dmat(4, 4), ue(8), eps(3), sig(3), uxx, sz(npt) As Single
        Dim nd(4), cnt(npt) As Integer
        ' The corners 1 to 4 in the reference square of bmatrix.
        Dim etac() As Single = {0, -1, 1, 1, -1}
        Dim zic() As Single = {0, -1, -1, 1, 1}
        ' Column 1 is not cleared because it is overwritten with σe at the end.
        For i = 1 To npt
            For k = 2 To 4
                stress(i, k) = 0
            Next
        Next
        For iel = 1 To net
            nd(1) = ii(iel)
            nd(2) = jj(iel)
            nd(3) = kk(iel)
            nd(4) = ll(iel)
            ' Gathers the element's displacements in bmatrix's column order from global positions
            ' 2k - 1 and 2k.
            For k = 1 To 4
                ue(2 * k - 1) = tu(2 * nd(k) - 1)
                ue(2 * k) = tu(2 * nd(k))
            Next
            Call dmatrix(ee(mm(iel)), pp(mm(iel)), hh(mm(iel)), dmat)
            ' Evaluating bmatrix at each corner gives strains at the node itself. Each corner's
            ' stresses are summed into its node and counted.
            For c = 1 To 4
                Call bmatrix(xx(nd(1)), yy(nd(1)), xx(nd(2)), yy(nd(2)), xx(nd(3)), yy(nd(3)), xx(nd(4)), yy(nd(4)), etac(c), zic(c), dlt, uxx)
                For i = 1 To 3
                    eps(i) = 0
                    For j = 1 To 8
                        eps(i) = eps(i) + dlt(i, j) * ue(j)
                    Next
                Next
                For i = 1 To 3
                    sig(i) = 0
                    For j = 1 To 3
                        sig(i) = sig(i) + dmat(i, j) * eps(j)
                    Next
                    stress(nd(c), i + 1) = stress(nd(c), i + 1) + sig(i)
                Next
                ' Only zero thickness (plane strain) adds σz. For plane stress sz stays 0, and σe
                ' reduces to √(σx² - σxσy + σy² + 3τxy²).
                If hh(mm(iel)) = 0 Then sz(nd(c)) = sz(nd(c)) + pp(mm(iel)) * (sig(1) + sig(2))
                cnt(nd(c)) = cnt(nd(c)) + 1
            Next
        Next
        ' A node shared by two elements has cnt 2, so its sums are halved. A node in no element
        ' keeps zero stresses.
        For i = 1 To npt
            If cnt(i) > 0 Then
                For k = 2 To 4
                    stress(i, k) = stress(i, k) / cnt(i)
                Next
                sz(i) = sz(i) / cnt(i)
            End If
            sigmax(i) = stress(i, 2)
            sigmay(i) = stress(i, 3)
            tauxy(i) = stress(i, 4)
            vonmis(i) = Math.Sqrt(0.5 * ((sigmax(i) - sigmay(i)) ^ 2 + (sigmay(i) - sz(i)) ^ 2 + (sz(i) - sigmax(i)) ^ 2) + 3 * tauxy(i) ^ 2)
            stress(i, 1) = vonmis(i)
        Next
    End Sub

    ''' <summary>
    ''' Writes a plain-text report named kekka in the current directory. It lists the mesh,
    ''' materials, constraints, loads, displacements and nodal stresses under Japanese headings,
    ''' then opens the file in a text editor.
    ''' </summary>
    Public Sub output1()
        Dim ss As String
        Dim fname1, ddrv, fold, sword As String
        Dim ipos As String
        Dim imax, semax As Single
        Dim shell_return As Integer
        fname1 = "kekka"

        ' File number 1 stays open until FileClose. Comma-separated Print arguments advance to the
        ' next print zone, forming the columns.
        FileOpen(1, fname1, OpenMode.Output)
        Dim i As Integer
        Print(1, "********************************************************" & vbCrLf)
        Print(1, "*          有限要素法による平面弾性問題解析            *" & vbCrLf)
        Print(1, "*         ==4節点アイソパラメトリック要素==            *" & vbCrLf)
        Print(1, "*                    (  Skyline Method  )              *" & vbCrLf)
        Print(1, "*                         Ver.4.04 (2007)              *" & vbCrLf)
        Print(1, "*      ==  DATE & TIME " & Now & " == " & Space(10) & "*" & vbCrLf)
        Print(1, "* Copyright(C) 2007 All Rights Reserved by K. SATO     *" & vbCrLf)
        Print(1, "*                  author@mail.example                 *" & vbCrLf)
        Print(1, "********************************************************" & vbCrLf)
        Print(1, vbCrLf)
        Print(1, "File name ==> " & FNAME & Space(4) & vbCrLf)
        Print(1, vbCrLf)
        Print(1, " 総 節 点 数    = " & npt & vbCrLf)
        Print(1, " 総 材 料 数    = " & nm & vbCrLf)
        Print(1, " 総 要 素 数    = " & net & vbCrLf)
        Print(1, " 拘 束 節 点 数 = " & nb & vbCrLf)
        Print(1, " 荷 重 節 点 数 = " & nf & vbCrLf)
        Print(1, vbCrLf)
        Print(1, "        ===========   節    点   デ　ー　タ   ============", vbCrLf)
        Print(1, " 節点番号    X-座 標        Y-座 標     節点番号       X-座 標       Y-座 標", vbCrLf)
        ' Two nodes are printed per line; with an odd npt, the last node prints alone.
        For i = 1 To npt Step 2
            If i < npt Then
                Print(1, i, xx(i), yy(i), i + 1, xx(i + 1), yy(i + 1), vbCrLf)
            Else
                Print(1, i, xx(i), yy(i), vbCrLf)
            End If
        Next i
        Print(1, vbCrLf)
        Print(1, vbCrLf)
        Print(1, "        ====== 材  料  デ  ー  タ ======" & vbCrLf)
        Print(1, "材料番号    ヤング率    ポアソン比    板  厚" & vbCrLf)
        For i = 1 To nm
            Print(1, i, Space(3) & ee(i), pp(i), hh(i), vbCrLf)
        Next i
        Print(1, vbCrLf)
        Print(1, vbCrLf)
        Print(1, "        ========= 要  素  デ  ー  タ ===========", vbCrLf)
        Print(1, " 要素番号     I             J             K             L        材料番号", vbCrLf)
        For i = 1 To net
            If i < net Then
                Print(1, i, ii(i), jj(i), kk(i), ll(i), mm(i), vbCrLf)
            Else
                Print(1, i, ii(i), jj(i), kk(i), ll(i), mm(i), vbCrLf)
            End If
        Next
        Print(1, vbCrLf)
        Print(1, vbCrLf)
        Print(1, "        ========= 拘   束   条   件 =========", vbCrLf)
        Print(1, " 拘束節点番号  IX      X-変位拘束値      IY       Y-変位拘束値", vbCrLf)
        For i = 1 To npt
            ' A node is listed if either direction is fixed. The tu values shown there are the
            ' prescribed ones, since fix1 leaves those equations with a unit diagonal and right
            ' side tu.
            If ifix(2 * i - 1) <> 0 Or ifix(2 * i) <> 0 Then
                Print(1, Space(3) & i, Space(3) & ifix(2 * i - 1), tu(2 * i - 1), ifix(2 * i), tu(2 * i), vbCrLf)
            End If
        Next
        If nf <> 0 Then
            Print(1, vbCrLf)
            Print(1, vbCrLf)
            Print(1, "   ======== 荷   重   条   件 ========", vbCrLf)
            Print(1, " 節点番号   X方向荷重    Y方向荷重", vbCrLf)
            For i = 1 To npt
                ' Loads are read from tf1, because tf is overwritten by fix1 and skyline1.
                If tf1(2 * i - 1) <> 0 Or tf1(2 * i) <> 0 Then
                    Print(1, Space(2) & i, tf1(2 * i - 1), tf1(2 * i), vbCrLf)
                End If
            Next i
        End If
        Print(1, vbCrLf)
        Print(1, vbCrLf)
        Print(1, SPC(7), "   =========  変       位  ==========" & vbCrLf)
        Print(1, vbCrLf)
        Print(1, vbCrLf)
        Print(1, " 節点            u              v" & Space(1) & "      節点            u               v", vbCrLf)
        For i = 1 To npt Step +2
            If i <= npt - 1 Then
                Print(1, i, Format(tu(2 * i - 1), "0.0000e+00"), Format(tu(2 * i), "0.0000e+00"), i + 1, Format(tu(2 * i + 1), "0.0000e+00"), Format(tu(2 * i + 2), "0.0000e+00"), vbCrLf)
            Else
                Print(1, i, Format(tu(2 * i - 1), "0.0000e+00"), Format(tu(2 * i), "0.0000e+00"), vbCrLf)
            End If
        Next i
        Print(1, vbCrLf)
        Print(1, vbCrLf)
        Print(1, "     ========   節 点 応 力   =========" & vbCrLf)
        Print(1, vbCrLf)
        Print(1, vbCrLf)
        Print(1, "             x方向          ｙ方向        せん断         等価 " & vbCrLf)
        Print(1, " 節点番号        σx           σy           τxy          σe", vbCrLf)
        ' Because the search starts at 0, imax stays 0 when no vonmis value is positive.
        semax = 0.0
        ' Tracks the node with the largest von Mises stress while printing.
        For i = 1 To npt
            Print(1, Space(2) & i, Format(stress(i, 2), "0.0000e+0"), Format(stress(i, 3), "0.0000e+0"), Format(stress(i, 4), "0.0000e+0"), Format(stress(i, 1), "0.0000e+0"), vbCrLf)
            If vonmis(i) > semax Then
                semax = vonmis(i)
                imax = i
            End If
        Next i
        Print(1, vbCrLf)
        Print(1, vbCrLf)
        Print(1, "semax=" & Format(semax, " 0.0000e+00  ") & " in Node No. " & imax & vbCrLf)
        Print(1, vbCrLf)
        Print(1, "*************************************************", vbCrLf)
        Print(1, SPC(2), NAME1, SPC(3), Now & vbCrLf)
        Print(1, "*************************************************", vbCrLf)
        ' The file is closed before the editor starts so that its contents are complete on disk.
        FileClose(1)
        Dim aa As Boolean
        ' A text editor at a fixed path is preferred; otherwise WordPad is started from the system
        ' drive.
        aa = My.Computer.FileSystem.FileExists("c:\Program files\hidemaru\hidemaru.exe")
        ddrv = Environ("windir")

        ' The drive is the part of windir before its first backslash: "C:\Windows" gives position
        ' 3 and fold "C:".
        ipos = InStr(ddrv, "\")
        fold = Mid(ddrv, 1, ipos - 1)
        ss = "c:\Program files\hidemaru\hidemaru "
        sword = fold & "\Program Files\Windows NT\Accessories\wordpad "
        If aa Then
            ' Shell starts the editor without waiting for it to exit.
            shell_return = Shell(ss & fname1, vbNormalFocus)
        Else
            shell_return = Shell(sword & fname1, vbNormalFocus)
        End If

    End Sub
End Class
