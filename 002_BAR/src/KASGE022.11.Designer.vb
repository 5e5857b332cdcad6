Partial Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents FAKTOR_REP As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents DD_KA_REP As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents REP As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents A_KOS_REIFEN As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents FAKTOR_REIFEN As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents DD_KA_REIFEN As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents REIFEN As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents SCHMIFA As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents VERBRAUCH As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents LSTG As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents SAKO As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents STD_REIFEN As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents GEWICHT As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents BGL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents STD_MON As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents AJAHR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ANSCHAFFUNG As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel40 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel39 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel38 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel37 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel36 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel35 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents A_SUMME As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel41 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel42 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel43 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DRANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents ProgrammeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KASKA010 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscb_KAT As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents LB_KATALOG As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsm_KASSM025 As System.Windows.Forms.ToolStripMenuItem
End Class
