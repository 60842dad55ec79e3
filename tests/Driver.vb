Imports System.Globalization
Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program as a user does: the default Form1 that My.Application runs, its menus, its
''' dialogs answered while they wait, and clicks on its picture.
''' </summary>
Module Driver
    Public ReadOnly Example As String = Path.GetFullPath("../../../../examples/plate.dat")
    Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' Answers the newest window of type T (of the class named kind, if given) once it opens, while
    ''' the code that opened it waits.
    ''' </summary>
    Sub Answer(Of T As Form)(ByVal reply As Action(Of T), Optional ByVal kind As String = Nothing)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim found As T = Application.OpenForms.OfType(Of T)().LastOrDefault(Function(f) f IsNot My.Forms.Form1 AndAlso (kind Is Nothing OrElse f.GetType().Name = kind))
                If found Is Nothing Then Return
                timer.Stop()
                timer.Dispose()
                reply(found)
            End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Answers the next message box, and keeps its text in the list given.
    ''' </summary>
    Sub AnswerMessage(ByVal texts As List(Of String))
        Answer(Of Form)(Sub(box)
                            texts.Add(box.GetType().GetField("msgbox_text", Hidden).GetValue(box))
                            box.Close()
                        End Sub, "MessageBoxForm")
    End Sub

    ''' <summary>
    ''' Answers the file dialog with a path, or cancels it when the path is Nothing.
    ''' </summary>
    Sub AnswerFile(ByVal dialog As FileDialog, ByVal path As String)
        Answer(Of Form)(Sub(f)
                            Dim name As String = If(path Is Nothing, "cancelButton", "openSaveButton")
                            If path IsNot Nothing Then DirectCast(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog), ComboBox).Text = path
                            DirectCast(GetType(FileDialog).GetField(name, Hidden).GetValue(dialog), Button).PerformClick()
                        End Sub, "DialogForm")
    End Sub

    ''' <summary>
    ''' Writes a data file and reads it with 読み込み, through the file dialog.
    ''' </summary>
    Function Open(ByVal data As String) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "4grid1-test.dat")
        File.WriteAllText(path, data)
        Form1.Show()
        AnswerFile(Form1.OpenFileDialog1, path)
        Choose(Form1.読み込みToolStripMenuItem)
        Return path
    End Function

    ''' <summary>
    ''' The data file of an l x h plate of nx x ny elements, its nodes numbered up each column from
    ''' the left, with one material and the support and load lines given.
    ''' </summary>
    Function Plate(ByVal nx As Integer, ByVal ny As Integer, ByVal l As Double, ByVal h As Double, ByVal material As String, ByVal supports As String(), ByVal loads As String()) As String
        Dim lines As New List(Of String) From {String.Format("{0} , 1 , {1} , {2} , {3}", (nx + 1) * (ny + 1), nx * ny, supports.Length, loads.Length)}
        For i = 0 To nx
            For j = 0 To ny
                lines.Add(String.Format(CultureInfo.InvariantCulture, "{0} , {1} , {2}", i * (ny + 1) + j + 1, l * i / nx, h * j / ny))
            Next
        Next
        lines.Add("1 , " & material)
        For i = 0 To nx - 1
            For j = 0 To ny - 1
                Dim n As Integer = i * (ny + 1) + j + 1
                lines.Add(String.Format("{0} , {1} , {2} , {3} , {4} , 1", i * ny + j + 1, n, n + ny + 1, n + ny + 2, n + 1))
            Next
        Next
        lines.AddRange(supports)
        lines.AddRange(loads)
        lines.Add("test plate")
        Return String.Join(vbCrLf, lines) & vbCrLf
    End Function

    ''' <summary>
    ''' A 20 x 10 plate of 2 x 1 elements, E = 1000, ν = 0.3, thickness t, its left end held in x
    ''' (node 1 in y too) and 5 pulling each right-hand node: σx = 1 / t, u = 0.02 / t at x = 20.
    ''' </summary>
    Function Tension(Optional ByVal t As String = "1") As String
        Return Plate(2, 1, 20, 10, "1000 , 0.3 , " & t, {"1 , 1 , 0 , 1 , 0", "2 , 1 , 0 , 0 , 0"}, {"5 , 5 , 0", "6 , 5 , 0"})
    End Function

    ''' <summary>
    ''' A click on the picture at fractions (x, y) of its size, through its own mouse handlers.
    ''' </summary>
    Sub ClickPicture(ByVal x As Double, ByVal y As Double, Optional ByVal handler As String = "OnMouseDown")
        Dim box As PictureBox = Form1.PictureBox1
        Dim args As New MouseEventArgs(MouseButtons.Left, 1, CInt(x * box.Width), CInt(y * box.Height), 0)
        GetType(Control).GetMethod(handler, Hidden).Invoke(box, New Object() {args})
    End Sub

    ''' <summary>
    ''' A rectangle picked on the picture: a click, a move and a second click.
    ''' </summary>
    Sub Pick(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        ClickPicture(x1, y1)
        ClickPicture(x2, y2, "OnMouseMove")
        ClickPicture(x2, y2)
    End Sub

    ''' <summary>
    ''' A new start of the program: the main form that My.Application creates, shown.
    ''' </summary>
    Function Restart() As Form
        My.Forms.Form1 = Nothing
        Dim app As My.MyApplication = My.Application
        app.GetType().GetMethod("OnCreateMainForm", Hidden).Invoke(app, Nothing)
        Dim main As Form = app.GetType().GetProperty("MainForm", Hidden Or BindingFlags.Public).GetValue(app)
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>
    ''' A menu item chosen as a user does: only when it and the menus above it are enabled.
    ''' </summary>
    Sub Choose(ByVal item As ToolStripItem)
        Dim above As ToolStripItem = item
        Do While above IsNot Nothing
            Assert.True(above.Enabled, above.Text & " is disabled")
            above = above.OwnerItem
        Loop
        item.PerformClick()
    End Sub

    ''' <summary>
    ''' The number of pixels of the picture that are not white, or that match.
    ''' </summary>
    Function Ink(Optional ByVal match As Func(Of Color, Boolean) = Nothing) As Integer
        Dim bmp As New Bitmap(Form1.PictureBox1.Image)
        Dim data = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
        Dim pixels(bmp.Width * bmp.Height - 1) As Integer
        Runtime.InteropServices.Marshal.Copy(data.Scan0, pixels, 0, pixels.Length)
        bmp.UnlockBits(data)
        Return pixels.Count(Function(p) If(match Is Nothing, p <> Color.White.ToArgb(), match(Color.FromArgb(p))))
    End Function

    Function WorkFile(ByVal name As String) As String
        Return Path.Combine(Directory.GetCurrentDirectory(), name)
    End Function

    ''' <summary>
    ''' The rows of numbers in the report kekka under the heading that contains header, as groups of
    ''' count numbers keyed by the first (the node).
    ''' </summary>
    Function Report(ByVal header As String, ByVal count As Integer) As Dictionary(Of Integer, Double())
        Dim rows As New Dictionary(Of Integer, Double())
        Dim lines As String() = File.ReadAllLines(WorkFile("kekka"))
        Dim i As Integer = Array.FindIndex(lines, Function(s) s.Contains(header)) + 1
        Do While lines(i).Trim() <> ""
            Dim values As Double() = lines(i).Split(New Char() {" "c, vbTab}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) Double.Parse(s, CultureInfo.InvariantCulture)).ToArray()
            For k = 0 To values.Length - count Step count
                rows(CInt(values(k))) = values.Skip(k + 1).Take(count - 1).ToArray()
            Next
            i += 1
        Loop
        Return rows
    End Function

    Function Status() As String
        Return Form1.ToolStripStatusLabel1.Text
    End Function

    Function Displacements() As Dictionary(Of Integer, Double())
        Return Report("u              v", 3)
    End Function

    Function Stresses() As Dictionary(Of Integer, Double())
        Return Report("σx", 5)
    End Function
End Module
