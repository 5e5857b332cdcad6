Partial Class KABEX310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_HILFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_EDITOR As System.Windows.Forms.ToolStripButton
    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents F2 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_NFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_REF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_POS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_MAS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_BUM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_BUM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BNR_NEU As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_BNR_NEU As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents BLANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsb_PRSUCH As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_POLI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BLATT_NEU As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ADRESSE_NEU As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_BLATT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_ADRESSE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AUF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AUF_PRANZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AUF_OZANZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SUEIN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KTR_NEU As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_M As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cms_MARK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AUM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KOBLA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem

End Class
