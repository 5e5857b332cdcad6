' Declares the designer-managed half of an address form derived from iBSForm: the toolbar, menu
' strip, context menus, tab pages, grid, labels and editor controls, plus the form's own data,
' transaction, view, settings, print and time fields. Each control is a Friend WithEvents field,
' so handlers written elsewhere in the partial class can attach to it with Handles clauses. None
' of the fields is initialised here; the reference fields stay Nothing until other code assigns
' them.
Imports System.Web
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinTabControl
Imports CL27 = combit.ListLabel27

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GLADRESSEN
    Inherits iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means that assigning a new control to one of these fields moves every
    ''' Handles-bound handler to the new instance, so replacing a control at run time keeps its
    ''' event wiring. Friend keeps the fields reachable from the rest of the assembly.
    ''' </summary>
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSpeichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSuchen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEnde As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnNeu As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents btnSpeichern As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents btnEnde As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsmiMaske As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeBeenden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFZHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmiMaskeNeuerSatz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeSuchen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeSpeichern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeLoeschen As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The grid and the editors below are iBS wrapper types whose behaviour is defined outside this
    ''' class.
    ''' </summary>
    Friend WithEvents ugAnzeige As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents cmnLiteral As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiVerwaltung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uteNAME1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uneIDENT As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ugrpHaupt As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents utipHinweis As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents cmnFUS As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteNAME2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteVNAME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteSTR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboLKZ As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents tsmiGLAdressenBriefe As ToolStripMenuItem
    Friend WithEvents tsmiGLAdressenMail As ToolStripMenuItem
    Friend WithEvents tsmiGLAdressenNetPhone As ToolStripMenuItem
    Friend WithEvents cmnuCheckUStId As ContextMenuStrip
    Friend WithEvents tsmiCheckUStId As ToolStripMenuItem

#Region " Variable, Objekte und Konstanten für Übergabeparameter "

    ''' <summary>
    ''' As a public field, this row can be read or set by any code holding the form instance; it is
    ''' Nothing until assigned, so readers must check for that.
    ''' </summary>
    Public RueckdrGLADRES As DataRow

#End Region

#Region " Variable, Objekte für ARRIBA "

#End Region

#Region " dataset, adapter und datatable "

    ''' <summary>
    ''' Starts as Nothing; code using it must create or receive the DataSet first.
    ''' </summary>
    Private dsArribaOUT As DataSet

#End Region

    ''' <summary>
    ''' Both settings fields are Nothing until loaded, so they must be assigned before any code
    ''' reads a setting.
    ''' </summary>
    Private m_EinstAdressenSonstiges As clsEinstellungenAdressenSonstiges
    Private m_PrgEinst As clsEinstellungenAdressen

    ''' <summary>
    ''' While this transaction is pending, every OdbcCommand on the same connection must have its
    ''' Transaction property set to it, or the ODBC provider throws; it must end with Commit or
    ''' Rollback.
    ''' </summary>
    Private transPGM As Odbc.OdbcTransaction

    ''' <summary>
    ''' A DataView filters and sorts its DataTable's rows without copying them, so later changes to
    ''' the table show up through the view.
    ''' </summary>
    Private dvHIADRES As DataView

#Region " Variable für GLBankverbindungen kopiert und umbenannt "

#End Region

#Region " iBSDruck "

    Private iBSDruck As telleRioDruck

#End Region

#Region " Datum "

    ''' <summary>
    ''' Being a value type, this starts at DateTime.MinValue rather than Nothing until code sets it.
    ''' </summary>
    Private AktDatumZeit As DateTime

#End Region

End Class
