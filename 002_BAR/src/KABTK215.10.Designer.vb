Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents SUEIN As CYLARIA.ENTW.iBS.iBSuComboEditor
    Friend WithEvents B_SUCH As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents GB_STAMM As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents B_UM As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_PV As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents CB_MA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_GE As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_TL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_LO As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents F11 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F6 As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents F4 As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents F3 As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents SPLITTER_VL2 As System.Windows.Forms.SplitContainer
    Friend WithEvents LANG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_PROJEKT As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents GESAMT_B As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GESAMT_H As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ANZ_PO As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ANZ_PZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ANZ_PM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ANZ_OZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents A_PROJEKT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_01 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents PART As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents NOTIZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents EPZI_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsm_UMPR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KABUM218 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_MIMA As System.Windows.Forms.ToolStripButton
    Friend WithEvents GB_OZ As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents UMPR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents GES_H As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GES_B As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents EIN_B As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents EIN_H As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents OZ_DROZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents OZ_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsm_KABPA218 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
End Class
