<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Windows ÉtÉHÅ[ÉÄ ÉfÉUÉCÉi ÇÆÇ≈ïKóvÇ≈Ç∑ÅB
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 読み込みToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了XToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Dim LB(4) As Integer
    ''' <summary>
    ''' VB array bounds are inclusive, so every array sized (mxnd) has mxnd + 1 slots, indexed 0
    ''' to mxnd.
    ''' </summary>
    Const mxnd As Integer = 20000, mxnd4 As Integer = 4 * mxnd, mxnd8 As Integer = 8 * mxnd
    ''' <summary>
    ''' The slots for the neighbours of one node in memjt. A node shared by n elements has up to
    ''' 2n + 1 neighbours, so 16 slots serve nodes of up to seven elements.
    ''' </summary>
    Const mxjoin As Integer = 16
    Dim nep(mxnd) As Integer
    Dim XE(mxnd), YE(mxnd) As Single
    Dim xx(mxnd), yy(mxnd) As Single
    Dim ii(mxnd), jj(mxnd), kk(mxnd), ll(mxnd), mm(mxnd) As Integer
    Dim ibandwidth As Integer
    Dim bccode(mxnd) As Integer
    ''' <summary>
    ''' Each element of these Object arrays stays Nothing until it is assigned.
    ''' </summary>
    Dim ib(mxnd) As Object
    Dim ifix(2 * mxnd) As Object
    Dim uu(mxnd) As Object, vv(mxnd) As Object
    Dim ff(mxnd) As Integer
    Dim tf(2 * mxnd) As Single
    Dim tf1(2 * mxnd) As Single
    Dim tu(2 * mxnd) As Single
    Dim defcode As Integer
    Dim ldcode(mxnd) As Integer
    Dim yg1 As Single
    Dim xg2 As Single
    Dim yg2 As Single
    Dim sx As Single
    Dim sy As Single
    Dim xoff As Single
    Dim yoff As Single
    Dim dxy As Single
    Dim sx0, sy0, xoff0, yoff0 As Single
    Dim FNAME As String
    Dim FOUT As String
    Dim title As String
    Dim NAME1 As String 'Ç±ÇÃNAME1ÇÕ、ìâÆìÆÇÃèëÇ´çûÇ›WINDOSì«çûílÇÃìÆìÆÇÃèÍçáÇ…égópÇ∑ÇÈÅB
    ''' <summary>
    ''' io and lo each hold 30000002 Longs, about 240 MB each, and tk holds 60000002 Singles,
    ''' about 240 MB. All three are allocated when the form instance is constructed.
    ''' </summary>
    Dim io(30000001) As Long
    Dim lo(30000001) As Long
    Dim tk(60000001) As Single
    ''' <summary>
    ''' The second index runs 0 to 4, so each row holds five values.
    ''' </summary>
    Dim stress(mxnd, 4) As Single 'sigxx,sigyy,tauxy, von miss stress, žŸ”÷ß ÇÃóÃàË
    Dim sigmax(mxnd) As Single
    Dim sigmay(mxnd) As Single
    Dim tauxy(mxnd) As Single
    Dim vonmis(mxnd) As Single
    ''' <summary>
    ''' Both trailing indices run 0 to 5, giving a 6 by 6 block for each first index.
    ''' </summary>
    Dim elmstress(mxnd, 5, 5) As Single
    Dim elmflag As Integer = 0
    Dim nodeflag As Integer = 0
    Dim bmp As Bitmap
    Dim g As Graphics
    Dim myfont0 As New Font("Century", 12)
    Dim myfont1 As New Font("Century", 10)
    Dim myfont2 As New Font("Century", 7)
    Dim npt, net, nm, np2 As Integer
    Dim jt(mxnd4) As Integer
    Dim memjt(mxjoin * mxnd) As Integer
    Dim jmem(mxnd) As Integer
    Dim jnt(mxnd) As Object
    Dim idiff As Integer
    Dim drawflag As Boolean
    Dim ptstart As Point
    Dim ptend As Point
    Dim nb As Integer = 0
    Dim ibcnt As Integer = 0
    Dim nf As Integer = 0
    Dim renumflag As Integer
    Dim elmcode As Integer
    Dim nodecode As Integer
    Dim strCurDir As String

    ''' <summary>
    ''' Field initializers, including the large arrays above, run before this body and before
    ''' InitializeComponent.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form ÇÃ Dispose ÇÉIÅ[ÉoÅ[ÉâÉCÉhÇµÇƒà⁄ópÇÇµÇ‹Ç∑ÅB
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components can be Nothing, so it is checked before it is disposed.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs whether disposing is True or False, so the base form always gets its own
        ' cleanup call.
        MyBase.Dispose(disposing)
    End Sub
End Class
