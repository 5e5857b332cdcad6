' Designer-managed part of the KABPS115 form, which derives from iBSForm, declaring a component
' container and four menu items that other parts of the class can wire events to.
#Region "Imports"
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Shared
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KABPS115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets methods with Handles clauses on these fields receive each menu item's
    ''' events, such as Click.
    ''' </summary>
    Friend WithEvents tsm_I_Valnolio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Miberen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Fenrivia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Galdavel As System.Windows.Forms.ToolStripMenuItem

End Class
