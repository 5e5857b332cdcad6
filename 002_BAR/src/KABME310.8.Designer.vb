Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents H_ST1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_ST2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_ST3 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_ST4 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_ST5 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_ME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents SPLITTER_HL2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SPLITTER_HL3 As System.Windows.Forms.SplitContainer
    Friend WithEvents tsm_PROGRAMME As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KASFO080 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KAL350 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KAL370 As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents KURZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LANG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents RTF_LANG As System.Windows.Forms.RichTextBox
    Friend WithEvents tsm_KABPO113 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents ADRESSE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsm_AUFMIT As ToolStripMenuItem
    Friend WithEvents tsm_BLATT As ToolStripMenuItem
    Friend WithEvents tsm_KZ As ToolStripMenuItem
    Friend WithEvents tsm_MTEXTE As ToolStripMenuItem
    Friend WithEvents tst_Adresse As ToolStripTextBox
    Friend WithEvents ToolStripSeparator56 As ToolStripSeparator
    Friend WithEvents tsm_KOM_9 As ToolStripMenuItem
    Friend WithEvents KOM_9 As CYLARIA.ENTW.iBS.iBSuComboEditor
    Friend WithEvents KZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents FAKTOR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tst_Blatt As ToolStripTextBox
    Friend WithEvents TERM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tst_Term As ToolStripTextBox
    Friend WithEvents MEANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents BPANZ As CYLARIA.ENTW.iBS.iBSuGrid
End Class
