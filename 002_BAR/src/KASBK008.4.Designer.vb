Partial Class KASBK008
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_PANRELI As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel_LI As System.Windows.Forms.Panel
    Friend WithEvents Panel_RE As System.Windows.Forms.Panel
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DD_USER_01 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents DD_USER_02 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents LB_USER_02 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_USER_03 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents LB_USER_03 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_USER_04 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents LB_USER_04 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_USER_05 As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents LB_USER_05 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents BKR_FIBU_R As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSuGroupBox2 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox3 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox4 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents BKR_FIBU_G As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents BKR_FIBU_A As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents BKR_FIBU_S As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents BKR_FIBU_T As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
