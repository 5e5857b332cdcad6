Partial Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents PR_GRUPPE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GB_AUS As GroupBox
    Friend WithEvents DD_V01 As ComboBox
    Friend WithEvents DD_V02 As ComboBox
    Friend WithEvents DD_V05 As ComboBox
    Friend WithEvents DD_V04 As ComboBox
    Friend WithEvents DD_V03 As ComboBox
    Friend WithEvents DD_V10 As ComboBox
    Friend WithEvents DD_V09 As ComboBox
    Friend WithEvents DD_V08 As ComboBox
    Friend WithEvents DD_V07 As ComboBox
    Friend WithEvents DD_V06 As ComboBox
    Friend WithEvents DD_V20 As ComboBox
    Friend WithEvents DD_V19 As ComboBox
    Friend WithEvents DD_V18 As ComboBox
    Friend WithEvents DD_V17 As ComboBox
    Friend WithEvents DD_V16 As ComboBox
    Friend WithEvents DD_V15 As ComboBox
    Friend WithEvents DD_V14 As ComboBox
    Friend WithEvents DD_V13 As ComboBox
    Friend WithEvents DD_V12 As ComboBox
    Friend WithEvents DD_V11 As ComboBox
    Friend WithEvents B_NEU As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsbF2 As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UD_PA As NumericUpDown
    Friend WithEvents CB_BOLD As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripSeparator30 As ToolStripSeparator
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents ToolStripSeparator31 As ToolStripSeparator
    Friend WithEvents FELD_UPB As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_UPB_H As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_UPB_V As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents CB_UPB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_PAK As CYLARIA.ENTW.iBS.iBSCheckBox
End Class
