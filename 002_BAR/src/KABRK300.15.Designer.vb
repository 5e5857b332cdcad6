Partial Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents REBU_LB_ZB As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents ToolStripSeparator36 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_UST_P13 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator39 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_1000 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_F8F2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator42 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_QUICKY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AM_ALF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator43 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ALF_FNR As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator44 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_PROZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_BAUAKTE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BDBEZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BT1X As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents B_BRIEFBOGEN As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents BRIEFBOGEN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStripSeparator46 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_WIF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator113 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_WIF_KUN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_WIF_BBO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator114 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_WIF_TX1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_WIF_TX8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_WIF_ART As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_WIF_UNR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_WIF_ZNR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_WIF_P13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_WIF_P14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator47 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_WIF_EKO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_WIF_KST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator48 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_DEBNEU As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator49 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tscb_TXsep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_TON As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents B_COPY As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_WIF_RNR As ToolStripMenuItem
End Class
