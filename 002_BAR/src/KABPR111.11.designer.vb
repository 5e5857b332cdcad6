Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents GB_OZ As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents LB_Kennung As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_NUMMER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents A_PROJEKT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_ALL As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents F4 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F3 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_ANZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_ANZ_LI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ANZ_ST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_ANZ_AG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents STANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents H_TEXT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ADANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_BAUHERR1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents BAUHERR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_Bauherr As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_DRUCK As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_Bieter As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_BIETER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PLANUNG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_BIETER As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_BAUHERR2 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents GB_ALG As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents DD_STATUS As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents LB_STATUS As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KUERZEL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_KUERZEL As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KUBEZ3 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KUBEZ2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_KUBEZ3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_KUBEZ2 As CYLARIA.ENTW.iBS.iBSLabel

End Class
