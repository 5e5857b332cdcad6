Partial Class KABFO310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents E02 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents V01 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents E01 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_PROGRAMME As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KASFO080 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SPLITTER_VER As System.Windows.Forms.SplitContainer
    Friend WithEvents RBANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents R01 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents R07 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents V07 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents E07 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents R06 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents R05 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents R02 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents R03 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents R04 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents R08 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents V08 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents E08 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CB_REB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents FNR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents FAKTOR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KOM_9 As CYLARIA.ENTW.iBS.iBSuComboEditor
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents B_FNR As Infragistics.Win.Misc.UltraButton
    Friend WithEvents B_KZ As Infragistics.Win.Misc.UltraButton
    Friend WithEvents B_REB As Infragistics.Win.Misc.UltraButton
    Friend WithEvents B_KOM_9 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents B_FAKTOR As Infragistics.Win.Misc.UltraButton
    Friend WithEvents B_ADRESSE As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ADRESSE As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
