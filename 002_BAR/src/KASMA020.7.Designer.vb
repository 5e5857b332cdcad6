Partial Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents WG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents MWANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_UST As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UST As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DRANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents H_ME As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents ProgrammeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KASKA010 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscb_KAT As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents LB_KATALOG As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsm_KASSM025 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KASGW006 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F2 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents XXANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsm_KASEU020 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_N As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_F As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SUEIN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsb_EDITOR As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_X As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_SUEIN As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_QUICKY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_QUICKY As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KASKT015 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
End Class
