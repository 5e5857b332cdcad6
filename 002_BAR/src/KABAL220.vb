' Declares the designer-managed half of the KABAL220 form, which derives from iBSForm, and the
' Dispose override that cleans it up. The form is built from tool strips, menus, context menus, a
' grid, nested split containers, text editors, a rich text box, a progress bar, an Excel exporter
' and a tooltip manager. Every control field is declared WithEvents, so Handles clauses elsewhere
' in the class can bind to its events. The Imports put the ODBC and Infragistics types in scope by
' short name for the whole class file.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABAL220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The control fields are Friend, so code anywhere in the assembly can reach them, not only
    ''' this form. Any reassignment rewires the Handles bindings to the new instance.
    ''' </summary>
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tss_EXPAND As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents cmnAnzeige As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiLoeschen As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The ErrorProvider shows an error icon beside whichever control an error text is set on,
    ''' until that text is cleared.
    ''' </summary>
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents cnm218 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cnm218_Rechner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cnm218_Editor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cnm_CUT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cnm_COPY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cnm_PASTE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmFernwartung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFunktion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The exporter writes the rows and columns of an UltraGrid into an Infragistics Excel
    ''' workbook.
    ''' </summary>
    Friend WithEvents UltraGridExcelExporter1 As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The UltraToolTipManager supplies tooltips to controls that are registered with it,
    ''' separately from the plain ToolTip above.
    ''' </summary>
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents tsm_TT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_HILFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tsb_EXPAND As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_TEXT As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This field has the same name as its type. Inside this class, an unqualified RichTextBox
    ''' means the field, so the type must be written as System.Windows.Forms.RichTextBox.
    ''' </summary>
    Friend WithEvents RichTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents H_LANG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_FONT As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents CB_FETT As CYLARIA.ENTW.iBS.iBSCheckBox
    ''' <summary>
    ''' The two SplitContainers are separate instances, and each divides its own area into two
    ''' resizable panels.
    ''' </summary>
    Friend WithEvents SPLITTER_HOR As System.Windows.Forms.SplitContainer
    Friend WithEvents OZANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents SPLITTER_VER As System.Windows.Forms.SplitContainer
    Friend WithEvents NOTIZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem

    'Globale Datenbankdeklaration

    Private transPGM As OdbcTransaction

    ''' <summary>
    ''' Dispose runs from an explicit call with disposing True, and from the finalizer path with
    ''' disposing False.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is released only when disposing is True, because during
        ' finalization managed objects may already be collected. The Nothing check covers the case
        ' where no container was ever created.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        ' The base iBSForm cleanup runs in both cases, so its resources are released even when the
        ' components container is skipped.
        MyBase.Dispose(disposing)
    End Sub

End Class
