Partial Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents CB_WARTEN As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsb_QUICKY As System.Windows.Forms.ToolStripButton
    Friend WithEvents IBSuGroupBox2 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents CB_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_MTEXTE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tst_KOM1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BA_ANZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents OZANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_BIS As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_VON As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents POS_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST1_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST2_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST3_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST4_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST5_BIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents POS_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST1_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST2_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST3_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST4_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ST5_VON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents OZ_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_KOM3 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_KOM2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_KOM2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_KOM1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_KOM1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSuGroupBox7 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox8 As CYLARIA.ENTW.iBS.iBSuGroupBox
End Class
