' Declares the controls and form-level state of a partial form class derived from iBSForm. The
' controls are labels, numeric, check and text editors, a combo, group boxes, context menus with
' their items, and a grid Excel exporter. Each control field is declared WithEvents, so event
' handlers anywhere in the partial class can bind to it with a Handles clause. Assigning a new
' instance to such a field moves those handlers to the new object. The private transaction and
' data row fields are state shared by the class's members rather than controls.
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FISTEUERSCHLUESSEL
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend access lets any code in the same assembly read or replace these controls, not only
    ''' this form, and replacing one rebinds its Handles-based handlers as described above.
    ''' </summary>
    Friend WithEvents IBSLabel24 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneKZ_VOR_BG As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel23 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel22 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel21 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uchkKZ_ERKL_ST As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uneKZ_ERKL_MWST As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneKZ_ERKL_VST As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneKZ_ERKL_BG As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uchkKZ_VOR_ST As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uteKTO_ANZ_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteKTO_ANF_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteKTO_WERW_EUST_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteNUM4_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteKTO_AB_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteKTO_SKONTO_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteKTO_STEUER_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteBELA_STEUER_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteNUM1_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteBELA_ANZ_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteBELA_AB_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteBELA_SKONTO_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteBELA_WERW_EUST_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteNUM5_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteBELA_ANF_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    ''' <summary>
    ''' Each ContextMenuStrip field is declared directly before a ToolStripMenuItem field, and a
    ''' click is raised by the item, so item handlers go on the ToolStripMenuItem fields rather than
    ''' the strips.
    ''' </summary>
    Friend WithEvents cmnEntsperren As ContextMenuStrip
    Friend WithEvents tsmiEntsperren As ToolStripMenuItem
    Friend WithEvents cmnAusgabeExcel As ContextMenuStrip
    Friend WithEvents tsmiAusgabeExcel As ToolStripMenuItem
    ''' <summary>
    ''' The Excel exporter is declared WithEvents as well, so events it raises during an export can
    ''' be handled through a Handles clause on this field.
    ''' </summary>
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents uchkNeuKopieren As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ucboZM_UMSATZART As CYLARIA.ENTW.iBS.iBSuCombo
    ''' <summary>
    ''' Menu items are separate WithEvents fields, so each one can have its own Handles-bound click
    ''' handler independent of the others.
    ''' </summary>
    Friend WithEvents tsmiMaskeMaskeNeueSuche As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents uchkFUER_KASSENBUCH As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents tsmiFKT As ToolStripMenuItem
    Friend WithEvents tsmiFKTFISteuerschluesselKopieren As ToolStripMenuItem
    Friend WithEvents uchkKZ_VOR_NUR_GRUNDLAGE As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uneKZ_VOR_VST_PAR17 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneKZ_VOR_BG_PAR17 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel

    ''' <summary>
    ''' While a transaction is pending on an ODBC connection, every command run on that connection
    ''' must carry that transaction in its Transaction property, or the provider throws
    ''' InvalidOperationException instead of running it.
    ''' </summary>
    Private transPGM As OdbcTransaction                                 ' eigene SQL-Transaktion

    ''' <summary>
    ''' Holds a single DataRow reference and stays Nothing until some member of the class assigns
    ''' it, so any reader must check for Nothing before touching its columns.
    ''' </summary>
    Private drGLSL_UST As DataRow

End Class
