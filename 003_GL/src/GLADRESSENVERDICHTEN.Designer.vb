<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLADRESSENVERDICHTEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cmnuGSJ As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuGSJ_ALLE As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuGSJ_KEINE As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents splitPGM As System.Windows.Forms.SplitContainer
    Friend WithEvents ugAdressen As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents ugVerdichten As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents cmnSonderFunktionen As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiSFKT_FibuKonten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfeHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugVerfahren As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents ulblHinweisGE As CYLARIA.ENTW.iBS.iBSuLabel
    Friend WithEvents ulblHinweisBV As CYLARIA.ENTW.iBS.iBSuLabel
    Friend WithEvents ulblHinweisKA As CYLARIA.ENTW.iBS.iBSuLabel
    Friend WithEvents uchkMitGLADAP As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkMitGLFREISTELLUNG As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uchkMitGLBESCHEINIGUNG As CYLARIA.ENTW.iBS.iBSuCheckEditor
End Class
