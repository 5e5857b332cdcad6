Partial Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_08 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_QUER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents H_NUMMER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsb_LOESCHEN As System.Windows.Forms.ToolStripButton
    Friend WithEvents DD_KAT As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents SUEIN_ALT As CYLARIA.ENTW.iBS.iBSuComboEditor
    Friend WithEvents B_SUCH As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F11 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsb_380 As System.Windows.Forms.ToolStripButton
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents SAKO_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KPREIS As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents KPREIS_NEU As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents RAB_DM As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents RAB_PRO As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents Druck_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KPREIS_VOM As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents SACH_KTO As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KOST As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ELKO As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents SAKO As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KAANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_KA As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents KA As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents WGANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_WG As CYLARIA.ENTW.iBS.iBSButton
End Class
