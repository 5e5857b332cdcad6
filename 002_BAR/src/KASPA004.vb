' Declares the controls of the KASPA004 form, which inherits iBSForm: toolbar buttons, menu items,
' numbered separators and one iBSButton, each held in a Friend WithEvents field so handlers with
' Handles clauses can bind to it. The imports bring in ODBC data access and the Infragistics grid,
' editor and Excel export namespaces, and make VB an alias for Microsoft.VisualBasic. The class
' also keeps a class-level ODBC transaction field.
Imports VB = Microsoft.VisualBasic
Imports System.Data.Odbc
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors.DataFilterUIProvider
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class KASPA004
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Erforderlich für den Windows Form-Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because the field is WithEvents, assigning a different item to it moves every Handles-bound
    ''' handler from the old item to the new one, and setting it to Nothing detaches them.
    ''' </summary>
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The numbers in the separator names do not set their order; a ToolStrip shows its items in
    ''' the order of its Items collection.
    ''' </summary>
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_QUICKY As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_QUICKY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' F1 is typed as iBSButton, from the same library as the iBSForm base class, not as a standard
    ''' Windows Forms button.
    ''' </summary>
    Friend WithEvents F1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_TON As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_EDITOR As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator

#Region " Declarations "

    ''' <summary>
    ''' Every command run under this transaction must use the connection the transaction was started
    ''' on, or ADO.NET rejects the command.
    ''' </summary>
    Dim transPGM As OdbcTransaction

#End Region
End Class
