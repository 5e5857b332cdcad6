Partial Class KAL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents IND_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IND_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents CB_KT As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents PART As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents CB_STD As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_EP As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_SUM As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_VB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_NEUE_SEITE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_HSTU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_JSTU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KSTU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_EXL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_VOR As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_DRD As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_PDF As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_BA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents GB_PRO As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox2 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_FAK As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_KAL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents DD_DRU As System.Windows.Forms.ComboBox
    Friend WithEvents CB_DRW As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB_Drucker As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsb_UM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FUNKTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_UM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
End Class
