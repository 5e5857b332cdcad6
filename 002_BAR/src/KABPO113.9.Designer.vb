Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents GB_PROJEKT As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents ANZ_OZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents A_PROJEKT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents F2 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F3 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F11 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsb_DRUCKEN As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_QUICKY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SPLITTER_VRE As System.Windows.Forms.SplitContainer
    Friend WithEvents LB_LV_Menge As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LV_MENGE As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents H_ME As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents DD_PA As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents H_TEXT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_FONT As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents NACH_NR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_GW As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents NOTIZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents EP_KAL_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents EP_KAL As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents CB_BIE As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents EP_ZIEL_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents EP_ZIEL As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents EP_Fak_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents EP_FAK As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents CB_EFB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents PROZENT As CYLARIA.ENTW.iBS.iBSuNumericEditor
End Class
