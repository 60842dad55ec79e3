Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents 番号最適化OToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 境界条件ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 荷重条件ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RENUMBERToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 要素番号節点番号非表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 要素番号節点番号表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents メッシュ生成番号非表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents メッシュ生成番号表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 表示VToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 変位拘束設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents リセットToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 保存SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents 再描画ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 番号なしToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 番号ありToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ズームZToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents コピーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents リメッシュRToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel

    Friend WithEvents FEM解析FToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 実行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヤング率ほかToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 応力表示SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MisesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SigmaxToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SigmayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TauxyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 変形図ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents コピーToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents リスタートToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 送金登録ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
