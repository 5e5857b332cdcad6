Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents GB_FAK_OK As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents tsm_GB_FAK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GB_FAK_POS_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_FAK_ST1_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_FAK_ST2_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_FAK_ST3_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_FAK_ST4_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_FAK_ST5_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_FAK_POS_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_FAK_ST1_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_FAK_ST2_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_FAK_ST3_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_FAK_ST4_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_FAK_ST5_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_FAK_BNR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GB_FAK_BTX As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsm_FOWI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_F00 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_ADR_UEB As CYLARIA.ENTW.iBS.iBSCheckBox

    Friend WithEvents tsm_F91 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_F91_1 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_F91_2 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_F91_3 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_F91_4 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_F91_5 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TERM_ADR As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator62 As Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_GLME As Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_POPRO As Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_GRID As Windows.Forms.ToolStripMenuItem
End Class
