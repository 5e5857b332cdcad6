Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents NEU_LFD As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel35 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents CB_EP As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_EP1 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_LVADD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NEU_NR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel40 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_DIREKT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NEU_SP1_1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents NEU_SP1_2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ToolStripSeparator77 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_INFO_I As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator78 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Höhne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator79 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Breukel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Bumb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator80 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Beck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator81 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IBSLabel42 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel41 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_19N As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_20N As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_19I As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_20I As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_19P As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_20P As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_201 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_191 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_202 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_192 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_203 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_193 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_204 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_194 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_205 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_195 As CYLARIA.ENTW.iBS.iBSCheckBox
End Class
