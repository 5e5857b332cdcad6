Partial Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsb_LOESCHEN As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_380 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_KAL380 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_MONAT As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_P13 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_BERICHT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tstASKText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tst_P13 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tst_P14 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents B_ELKO As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_KOST As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents FSANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscb_FIRMA As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tst_PF As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsm_KABBU300 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_OP As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_MOKZ As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_STORNO As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_UM As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_ALLES As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_ERW As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents AG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsm_PROGRAMME As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KSANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_ERW_INFO As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_Bearbeitung As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_Betrefftext As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_Drucktext As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsm_STAMM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KASMA020 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KASBK008 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_EIN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KADGL920 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KADFA900 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_GLTRANSLATE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F2 As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents tst_TEZEI As System.Windows.Forms.ToolStripTextBox

End Class
