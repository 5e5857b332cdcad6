Partial Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tst_PROJEKT As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_DRUNA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_DB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_VT As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents CB_MRA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CB_DRW As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB_Drucker As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_DRU As System.Windows.Forms.ComboBox
    Friend WithEvents tsm_SOLLIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_IST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter

    Friend WithEvents tsm_HER As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsm_BD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BD_BK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_BD_BA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BD_BA_NR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BD_BA_AR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BD_BA_NR_PK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BD_BA_NR_PK_EIN As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsm_BD_BA_NR_SK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BD_BA_NR_SK_EIN As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsm_BD_BA_AR_PK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BD_BA_AR_PK_EIN As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsm_BD_BA_AR_SK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BD_BA_AR_SK_EIN As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsm_BUCHEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_BD_BA_SR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BD_BA_SR_PK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BD_BA_SR_PK_EIN As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsm_BD_BA_SR_SK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BD_BA_SR_SK_EIN As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsm_BD_BA_TR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BD_BA_TR_PK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BD_BA_TR_PK_EIN As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsm_BD_BA_TR_SK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BD_BA_TR_SK_EIN As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsm_BD_BA_GT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BD_BA_GT_PK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BD_BA_GT_PK_EIN As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsm_BD_BA_GT_SK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BD_BA_GT_SK_EIN As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_BD_BK_NR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BD_BK_NR_EIN As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsm_BD_BK_AR As System.Windows.Forms.ToolStripMenuItem

End Class
