Partial Class KAL265
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents H_LN As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents H_SK As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents GB_AUS As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents GB_PRO As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSLabel15 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_SUM As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents H_SO As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents H_GE As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents H_MA As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents H_DATUM As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents H_LO As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents DD_DIFF As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents CB_EXL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tsb_QUICKY As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BA_ANZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents CB_DRW As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB_Drucker As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_DRU As System.Windows.Forms.ComboBox
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents CB_ML As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_KOF As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_SCHUETTELN As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_CENTER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_KAX265 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
End Class
