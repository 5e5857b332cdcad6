Imports CYLARIA.ENTW.iBS

Partial Class KABBL310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents ToolStripSeparator54 As ToolStripSeparator
    Friend WithEvents DD_KTR As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents tsb_KAL350 As ToolStripButton
    Friend WithEvents tsb_KAL370 As ToolStripButton
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents tsm_KAL350 As ToolStripMenuItem
    Friend WithEvents tsm_KAL370 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As ToolStripSeparator
    Friend WithEvents tsb_AKT As ToolStripTextBox
    Friend WithEvents tss_20 As ToolStripSeparator
    Friend WithEvents tsb_DAK As ToolStripTextBox
    Friend WithEvents tss_21 As ToolStripSeparator
    Friend WithEvents tsm_MELDUNG As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As ToolStripSeparator
    Friend WithEvents B_MARK As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents SUEIN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ToolStripSeparator24 As ToolStripSeparator
    Friend WithEvents tsm_F As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As ToolStripSeparator
    Friend WithEvents F3 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator23 As ToolStripSeparator
    Friend WithEvents CE_ANR As CYLARIA.ENTW.iBS.iBSuComboEditor
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator19 As ToolStripSeparator
    Friend WithEvents tsb_GSHIFT As ToolStripButton
    Friend WithEvents ToolStripSeparator26 As ToolStripSeparator
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As ToolStripMenuItem
    Friend WithEvents tsm_KSUMME As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As ToolStripSeparator
    Friend WithEvents tsm_GSUMME As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As ToolStripSeparator
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator30 As ToolStripSeparator
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_BIS As ComboBox
    Friend WithEvents DD_VON As ComboBox
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator25 As ToolStripSeparator
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents DD_MKZ As ComboBox
    Friend WithEvents CB_SPERRE As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents B_GRAFIK As CYLARIA.ENTW.iBS.iBSButton
End Class
