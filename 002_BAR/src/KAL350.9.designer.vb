Partial Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents DD_KTR As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents CB_WARTEN As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_SS As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_PROGRAMME As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KASBK008 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ZUS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_LEI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_QUICKY As System.Windows.Forms.ToolStripButton
    Friend WithEvents IBSuGroupBox2 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_NEU As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F3 As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents CB_ANL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_MTEXTE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tst_Belegnummer As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BA_ANZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents CB_AUF As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents AUF_MA As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents AUF_LO As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents tsm_KURZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_MC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IBSuGroupBox4 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox5 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents B_TB_LOE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_TB As System.Windows.Forms.RichTextBox
    Friend WithEvents B_TB As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents DD_BKR As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents tsm_KASTX009 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BRUAB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_P13_AUS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BABZUG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_Bruttoabzug As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tst_BLATT As System.Windows.Forms.ToolStripTextBox

End Class
