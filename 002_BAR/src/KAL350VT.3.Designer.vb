Partial Class KAL350VT
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents VT06_DRA As System.Windows.Forms.ComboBox
    Friend WithEvents VT06_DRU As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents VT06_NDB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB06 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents VT06 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents VT07_DRA As System.Windows.Forms.ComboBox
    Friend WithEvents VT07_DRU As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents VT07_NDB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB07 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents VT07 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents VT08_DRA As System.Windows.Forms.ComboBox
    Friend WithEvents VT08_DRU As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents VT08_NDB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB08 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents VT08 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents VT09_DRA As System.Windows.Forms.ComboBox
    Friend WithEvents VT09_DRU As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents VT09_NDB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB09 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents VT09 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents VT10_DRA As System.Windows.Forms.ComboBox
    Friend WithEvents VT10_DRU As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents VT10_NDB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents LB10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents VT10 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsm_FUNKTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator82 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSuButton
End Class
