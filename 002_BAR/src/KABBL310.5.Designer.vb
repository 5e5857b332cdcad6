Partial Class KABBL310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents GRAFIK As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_Grafik As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tsb_POSUCH As ToolStripButton
    Friend WithEvents ToolStripSeparator31 As ToolStripSeparator
    Friend WithEvents B_Summen As CYLARIA.ENTW.iBS.iBSButton
End Class
