''' <summary>
''' State that Form1 shares with its dialogs Form2 to Form5.
''' </summary>
Public Module Module1
    ' 300 is the unregistered limit; Form1_Load raises it only for a registered copy.
    Public nodelimit As Integer = 300
    Public iremeshcode, zoomflag, loadflag, dispflag, uflag, vflag As Integer
    Public ux, vy, fx, fy As Single
    ' Young's modulus, Poisson's ratio and thickness by material, sized like Form1's node arrays.
    Public ee(20000), pp(20000), hh(20000) As Single

    ''' <summary>
    ''' A dialog's check of its fields: the first that is not a number is refused with a message,
    ''' and the dialog stays open.
    ''' </summary>
    Public Function numbersok(ByVal ParamArray boxes() As TextBox) As Boolean
        For Each box As TextBox In boxes
            If Not IsNumeric(box.Text) Then
                MessageBox.Show("数値を入力してください : " & box.Text)
                box.Focus()
                Return False
            End If
        Next
        Return True
    End Function
End Module
