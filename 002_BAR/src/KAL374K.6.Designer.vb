Partial Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents NPA1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents EPA2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents EPA3 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents EPA4 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents EPA5 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents EPA1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
End Class
