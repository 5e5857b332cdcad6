Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents CB_16P As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_161 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_162 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_163 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_164 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_165 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSLabel28 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel27 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel26 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_DELCB As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GB_NEU As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSLabel30 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel31 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents NEU_B_EIN As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents NEU_EIN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents REBU_LB_VON As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents NEU_AB As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents NEU_OK As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents NEU_DIREKT As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents IBSLabel29 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents NEU_ZBIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents NEU_ZVON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents NEU_SP1_0 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel32 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents NEU_SP2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel39 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents NEU_SP3 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel38 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents NEU_SP4 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel37 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents NEU_SP5 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel36 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents NEU_SP6 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents NEU_SP7 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel34 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel33 As CYLARIA.ENTW.iBS.iBSLabel
End Class
