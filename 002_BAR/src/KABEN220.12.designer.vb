Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents B_SUCH As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents SUEIN As CYLARIA.ENTW.iBS.iBSuComboEditor
    Friend WithEvents SPLITTER_HR2 As System.Windows.Forms.SplitContainer
    Friend WithEvents DRANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ColorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents B_EXPAND As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_UEEKT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FARBE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TLV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TLH As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_EKV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EKH As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_STA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SPLITTER_HL4 As System.Windows.Forms.SplitContainer
    Friend WithEvents H_NEP As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GP_ZIEL As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents GP_KALK As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents EP_KALK As Infragistics.Win.UltraWinEditors.UltraTextEditor

End Class
