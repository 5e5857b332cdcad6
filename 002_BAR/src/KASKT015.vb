' Declares the fields of a designer-generated partial form derived from iBSForm. Toolbar and menu
' items are declared WithEvents, so Handles clauses elsewhere in the class can react to them. The
' class also holds application variable and colour objects, two ODBC connections and one
' transaction slot that its methods share.
#Region "Imports"
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.FormattedLinkLabel
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinProgressBar
#End Region

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class KASKT015
    Inherits CYLARIA.ENTW.iBS.iBSForm
    Private Me_Text As String
    ''' <summary>
    ''' Holds designer-created components so they can be disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolStripSeparator22 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As ToolStripSeparator
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents ToolStripSeparator24 As ToolStripSeparator
    Friend WithEvents tsm_NODAT As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator25 As ToolStripSeparator
    Friend WithEvents tsm_UM As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As ToolStripSeparator
    ''' <summary>
    ''' These two fields and tsm_UM_NEU are text boxes rather than menu items, even though they
    ''' share the tsm prefix, so they supply typed text instead of reacting to clicks.
    ''' </summary>
    Friend WithEvents tsm_UM_ALT As ToolStripTextBox
    Friend WithEvents ToolStripSeparator27 As ToolStripSeparator
    Friend WithEvents tsm_UM_NEU As ToolStripTextBox
    Friend WithEvents ToolStripSeparator28 As ToolStripSeparator
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As ToolStripSeparator
    Private AppVar As AppVariable
    Private AppFarbe As AppFarben
    ''' <summary>
    ''' Both connections are created with the form but get no connection string here, so each must
    ''' be configured and opened before use.
    ''' </summary>
    Private cnnPGMDBIBS As New System.Data.Odbc.OdbcConnection
    Private cnnPGMKAIBS As New System.Data.Odbc.OdbcConnection
    ''' <summary>
    ''' Stays Nothing until a transaction is begun. An ODBC transaction belongs to the connection
    ''' that started it, so commands enlisted in it must use that same connection.
    ''' </summary>
    Private transPGM As System.Data.Odbc.OdbcTransaction
End Class
