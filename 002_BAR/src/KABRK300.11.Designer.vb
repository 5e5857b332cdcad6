Partial Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents B_NEU As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents TEXT_01 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_AG As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents AG_ORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AG_PLZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AG_LKZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AG_STR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AG_NAME4 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AG_NAME3 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AG_NAME2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AG_NAME1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AG_ANREDE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KD As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_Kundenanschrift As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_RNR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_Kundennummer As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_Rechnungsnummer As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents PRANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents KTANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsm_FUNKTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RDANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents F4 As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents KZANZ As CYLARIA.ENTW.iBS.iBSuGrid
End Class
