Partial Class KAL380
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents ToolStripSeparator80 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Beck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator81 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_ZUG As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_XRECHNUNG As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents DD_BANK As System.Windows.Forms.ComboBox
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_UST As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_OUTLOOK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_PDF_1 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_Proto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FBD As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
End Class
