Partial Class KASKA010
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents LB_WUG_PRO As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_AGK_PRO As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_BGK_PRO As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel_LI As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel_RE As System.Windows.Forms.Panel
    Friend WithEvents CB_BGK As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_AGK As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_WUG As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LB_PRO As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LN_PRO As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents SK_PRO As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
End Class
