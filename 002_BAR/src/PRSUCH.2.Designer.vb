Partial Class PRSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "zusätzlich angelegt"
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
#End Region
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents tsm_SPALTEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_STATUS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KUBEZ1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KUBEZ2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KUBEZ3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_BAUHERR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KALKULATOR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_SUBMISSION As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KALKULIERT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_BAULEITER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GB_SU As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents RB_BAULEITER As CYLARIA.ENTW.iBS.iBSRadioButton
    Friend WithEvents RB_KALKULATOR As CYLARIA.ENTW.iBS.iBSRadioButton
    Friend WithEvents RB_BAUHERR As CYLARIA.ENTW.iBS.iBSRadioButton
    Friend WithEvents RB_KUBEZ1 As CYLARIA.ENTW.iBS.iBSRadioButton
    Friend WithEvents SU_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GB_RE As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents B_ANZ9 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_ANZ8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_ANZ7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_ANZ6 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_ANZ5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_ANZ4 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_ANZ3 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_ANZ2 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_REF9 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_REF8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_REF7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_REF6 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_REF5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_REF4 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_REF3 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_REF2 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_ANZ1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_ANZ0 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents REF_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents B_REF1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_REF0 As CYLARIA.ENTW.iBS.iBSButton
End Class
