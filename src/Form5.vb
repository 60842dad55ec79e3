''' <summary>
''' リメッシュ: splits every element into n x n elements. The model on screen is first written to
''' femtemp by Form1's fileout, so the loads and supports set on screen are kept; OK leaves the
''' refined model there, Cancel the model as it was, and Form1 then reads femtemp back
''' (iremeshcode = 1).
''' </summary>
Public Class Form5

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Form1.fileout()
        iremeshcode = 1
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim n As Integer
        If Not Integer.TryParse(TextBox1.Text, n) OrElse n < 2 Then
            MessageBox.Show("分割数は2以上の整数を入力してください : " & TextBox1.Text)
            Exit Sub
        End If
        Call remesh(n)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads femtemp, places the grid points of each element by bilinear interpolation of its
    ''' corners, and writes the refined model back in the same layout. Materials, supports, loads
    ''' and the title are kept; supports and loads move to the new numbers of their nodes.
    ''' </summary>
    Private Sub remesh(ByVal n As Integer)
        Dim npt, nm, net, nb, nf, k, e, a, b As Integer
        Dim title As String = ""
        FileOpen(1, "femtemp", OpenMode.Input)
        Input(1, npt)
        Input(1, nm)
        Input(1, net)
        Input(1, nb)
        Input(1, nf)
        Dim x(npt), y(npt) As Single
        For k = 1 To npt
            Input(1, k)
            Input(1, x(k))
            Input(1, y(k))
        Next
        Dim mat As String(,) = fields(nm, 4)
        Dim c(net, 5) As Integer
        For e = 1 To net
            For a = 0 To 5
                Input(1, c(e, a))
            Next
        Next
        Dim bc As String(,) = fields(nb, 5)
        Dim ld As String(,) = fields(nf, 3)
        If Not EOF(1) Then Input(1, title)
        FileClose(1)

        ' Grid point (a, b) of element e lies a / n of the way along its edge 1-2 and b / n along
        ' its edge 1-4.
        Dim names As New Dictionary(Of String, Integer)
        Dim xn As New List(Of Single), yn As New List(Of Single)
        Dim grid(n, n), node As Integer
        Dim s, t As Single
        Dim elements As New List(Of String)
        For e = 1 To net
            For a = 0 To n
                For b = 0 To n
                    Dim name As String = pointname(c, e, a, b, n)
                    If Not names.TryGetValue(name, node) Then
                        s = a / n
                        t = b / n
                        xn.Add((1 - s) * (1 - t) * x(c(e, 1)) + s * (1 - t) * x(c(e, 2)) + s * t * x(c(e, 3)) + (1 - s) * t * x(c(e, 4)))
                        yn.Add((1 - s) * (1 - t) * y(c(e, 1)) + s * (1 - t) * y(c(e, 2)) + s * t * y(c(e, 3)) + (1 - s) * t * y(c(e, 4)))
                        node = xn.Count
                        names.Add(name, node)
                    End If
                    grid(a, b) = node
                Next
            Next
            For a = 0 To n - 1
                For b = 0 To n - 1
                    elements.Add((e - 1) * n * n + a * n + b + 1 & " , " & grid(a, b) & " , " & grid(a + 1, b) & " , " & grid(a + 1, b + 1) & " , " & grid(a, b + 1) & " , " & c(e, 5))
                Next
            Next
        Next

        FileOpen(2, "femtemp", OpenMode.Output)
        PrintLine(2, xn.Count & " , " & nm & " , " & net * n * n & " , " & nb & " , " & nf)
        For k = 1 To xn.Count
            PrintLine(2, k & " , " & xn(k - 1) & " , " & yn(k - 1))
        Next
        For k = 1 To nm
            PrintLine(2, Join(New String() {mat(k, 0), mat(k, 1), mat(k, 2), mat(k, 3)}, " , "))
        Next
        For Each line As String In elements
            PrintLine(2, line)
        Next
        For k = 1 To nb
            PrintLine(2, Join(New String() {names("n" & bc(k, 0)), bc(k, 1), bc(k, 2), bc(k, 3), bc(k, 4)}, " , "))
        Next
        For k = 1 To nf
            PrintLine(2, Join(New String() {names("n" & ld(k, 0)), ld(k, 1), ld(k, 2)}, " , "))
        Next
        PrintLine(2, title)
        FileClose(2)
    End Sub

    ' The next rows lines of count fields each in femtemp, as written.
    Private Function fields(ByVal rows As Integer, ByVal count As Integer) As String(,)
        Dim f(rows, count - 1) As String
        For k = 1 To rows
            For a = 0 To count - 1
                Input(1, f(k, a))
            Next
        Next
        Return f
    End Function

    ''' <summary>
    ''' A name for grid point (a, b) of element e that every element sharing the point gives it too:
    ''' a corner is named by its node, a point on an edge by the edge's two end nodes.
    ''' </summary>
    Private Function pointname(ByVal c(,) As Integer, ByVal e As Integer, ByVal a As Integer, ByVal b As Integer, ByVal n As Integer) As String
        If b = 0 Then Return edgename(c(e, 1), c(e, 2), a, n)
        If a = n Then Return edgename(c(e, 2), c(e, 3), b, n)
        If b = n Then Return edgename(c(e, 4), c(e, 3), a, n)
        If a = 0 Then Return edgename(c(e, 1), c(e, 4), b, n)
        Return "e" & e & "," & a & "," & b
    End Function

    ' The point t / n of the way from node p to node q.
    Private Function edgename(ByVal p As Integer, ByVal q As Integer, ByVal t As Integer, ByVal n As Integer) As String
        If t = 0 Then Return "n" & p
        If t = n Then Return "n" & q
        If p < q Then Return p & "-" & q & "," & t
        Return q & "-" & p & "," & (n - t)
    End Function
End Class
