Partial Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_TT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TON As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator36 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_PAUSCHAL As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GB_FIBUCH As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents CB_VT_AKTIV As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents SPLITTER_FIBUCH As System.Windows.Forms.SplitContainer
    Friend WithEvents FBANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents FFANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents POS_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST1_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST2_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST3_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST4_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST5_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_BIS As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents POS_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST1_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST2_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST3_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST4_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST5_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_VON As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsm_VONBIS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_VONBIS As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator39 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator41 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator42 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator44 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tst_Ausführung As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator43 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tst_UnserZeichen As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tst_Überschrift As System.Windows.Forms.ToolStripTextBox
End Class
