Partial Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents KUBEZ1_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents PR_BIS5 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PR_VON5 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PR_BIS4 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PR_VON4 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PR_BIS3 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PR_VON3 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PR_BIS2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PR_VON2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_STA1 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents DD_STA5 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents DD_STA4 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents DD_STA3 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents DD_STA2 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_EMAIL As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents GB_ADMIN As System.Windows.Forms.GroupBox
    Friend WithEvents F3 As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents CB_ADMIN As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_USER As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents GB_MODULE As System.Windows.Forms.GroupBox
    Friend WithEvents CB_ALF As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_MAS As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_AUS As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_KAL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSButton1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents CB_WV As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents TT_DELAY As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_SUZEI As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents USER_NEU_NAME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents USER_NEU_LB As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents USER_NEU As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents DD_KAT As System.Windows.Forms.ComboBox
End Class
