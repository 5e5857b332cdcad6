Partial Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm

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
    Friend WithEvents OZANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UPANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents BLANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox3 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents H_BLVON As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents H_BLBIS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_MIT_BT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_SS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_IST_SFA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_IST_MAS As CYLARIA.ENTW.iBS.iBSCheckBox
End Class
