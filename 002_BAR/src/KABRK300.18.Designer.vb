Imports CYLARIA.ENTW

Partial Class KABRK300
    Inherits iBS.iBSForm

    Friend WithEvents CB_M06 As iBS.iBSCheckBox
    Friend WithEvents CB_M03 As iBS.iBSCheckBox
    Friend WithEvents CB_M12 As iBS.iBSCheckBox
    Friend WithEvents tsb_M12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator82 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_M06 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_M03 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator83 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator87 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator86 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator88 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_GLBENUTZER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator89 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_GLFIRMA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_FIBanken As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WE As iBS.iBSuTextEditor
    Friend WithEvents IBSLabel3 As iBS.iBSLabel
    Friend WithEvents GB_MKZ As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents FAKT_E_MAIL As iBS.iBSuTextEditor
    Friend WithEvents IBSLabel4 As iBS.iBSLabel
    Friend WithEvents tsm_MAIL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator90 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PL_NAME1 As iBS.iBSuTextEditor
    Friend WithEvents PL_NAME4 As iBS.iBSuTextEditor
    Friend WithEvents PL_PLZ As iBS.iBSuTextEditor
    Friend WithEvents PL_NAME3 As iBS.iBSuTextEditor
    Friend WithEvents PL_NAME2 As iBS.iBSuTextEditor
    Friend WithEvents PL_STR As iBS.iBSuTextEditor
    Friend WithEvents PL_LKZ As iBS.iBSuTextEditor
    Friend WithEvents PL_ORT As iBS.iBSuTextEditor
    Friend WithEvents PL_ANREDE As iBS.iBSuTextEditor
    Friend WithEvents GB_XR As iBS.iBSuGroupBox
    Friend WithEvents IBSLabel26 As iBS.iBSLabel
    Friend WithEvents eMail_AG As iBS.iBSuTextEditor
    Friend WithEvents IBSLabel25 As iBS.iBSLabel
    Friend WithEvents Telefon_AG As iBS.iBSuTextEditor
    Friend WithEvents IBSuGroupBox4 As iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox5 As iBS.iBSuGroupBox
    Friend WithEvents Ansprechpartner_AG As iBS.iBSuTextEditor
    Friend WithEvents IBSLabel24 As iBS.iBSLabel
    Friend WithEvents IBSLabel23 As iBS.iBSLabel
    Friend WithEvents Vertragvom As iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel22 As iBS.iBSLabel
    Friend WithEvents IBSLabel21 As iBS.iBSLabel
    Friend WithEvents eMail As iBS.iBSuTextEditor
    Friend WithEvents Telefon As iBS.iBSuTextEditor
    Friend WithEvents Ansprechpartner As iBS.iBSuTextEditor
    Friend WithEvents IBSLabel14 As iBS.iBSLabel
End Class
