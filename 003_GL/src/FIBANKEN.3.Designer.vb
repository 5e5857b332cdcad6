Partial Class FIBANKEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsbSpeichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEnde As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSuchen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmiMaske As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeSuchen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeNeuerSatz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeSpeichern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeLoeschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeBeenden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uneSL_BL As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteBEZ2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ucboFW_CODE As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel22 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteSACH_KTO_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteVERRECHKTO_FW_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteVERRECHKTO_LAST_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteVERRECHKTO_SCH_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteVERRECHKTO_UEB_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ucboKZ_VERARB As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents ucboKZ_VERFAHREN As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel15 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents IBSLabel16 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneSCHECKNR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel17 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uosDRUCK_SCHECK_BELEG As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents IBSLabel18 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uosDRUCK_SCHECK As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents IBSLabel19 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteBANKKTO_AUSZUG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteMULTILINE_AUFTRAGGEBER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel20 As CYLARIA.ENTW.iBS.iBSLabel

    Friend WithEvents cmnAusgabeExcel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiAusgabeExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents uteBEGINN_PFAD_DATENTRAEGER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel21 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
End Class
