Partial Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents ToolStripSeparator92 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_UM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator91 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_LL As System.Windows.Forms.ToolStripButton
    Friend WithEvents tss_LL As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_LG As System.Windows.Forms.ToolStripButton
    Friend WithEvents tss_LG As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_LM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tss_LM As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_LT As System.Windows.Forms.ToolStripButton
    Friend WithEvents tss_LT As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KEIHT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_ANZ_LT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_KABLE220 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator93 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tscb_POLI As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator94 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_MAZU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KAL255_1OZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_KAL255_1OZ As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator96 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsf_KABZG111 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_POSU As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_F As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SUPOS As CYLARIA.ENTW.iBS.iBSuComboEditor
    Friend WithEvents FIANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Private WithEvents rechner1 As BAR.rechnen
End Class
