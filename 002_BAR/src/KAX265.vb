' Declares the designer half of the partial form KAX265, which inherits from iBSForm: its
' controls, the designer's component container and a set of private Decimal fields. Dispose frees
' the component container and then passes control to the base class. The control fields are
' declared WithEvents, so handlers elsewhere in the class can bind to them with Handles clauses.
' The Decimal fields are private to the class and stay zero until other code assigns them.
Option Explicit On
Option Strict On

Imports iBSGLModule
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinGrid


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KAX265
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is touched only when disposing is True. On the finalizer path managed
        ' objects may already be gone, and components stays Nothing when the designer created no
        ' component that needs it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in both branches, so the inherited disposal chain still executes even when there is
        ' no container to free.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Reassigning a WithEvents field unhooks its Handles-bound handlers from the old object and
    ''' hooks them to the new one. Setting a field to Nothing silently stops its events.
    ''' </summary>
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_FUNKTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DD_DIFF As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_CENTER As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' EXANZ is the only grid declared here, and the Excel exporter beside it is the only exporter.
    ''' </summary>
    Friend WithEvents EXANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents UltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents tsm_ZEINUM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KA_GE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel16 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents SPLITTER_VER As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents KA_SO As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KA_MA As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KA_SU As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KA_GS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KA_LO As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator

    ''' <summary>
    ''' Decimal keeps exact base-10 arithmetic, unlike Double. For example, 0.1D + 0.2D equals 0.3D
    ''' exactly, so sums stay exact when compared or shown.
    ''' </summary>
    Private ASUMME As Decimal
    Private SummeSO As Decimal
    Private SummeMA As Decimal
    Private SummeGE As Decimal
    Private SummeSU As Decimal
    Private LObr As Decimal
    Private MAne As Decimal
    Private MAbr As Decimal
    Private MApr As Decimal

    ''' <summary>
    ''' These fields also default to 0D, so reading one before it is assigned gives zero rather than
    ''' an error.
    ''' </summary>
    Private GEne As Decimal
    Private GEbr As Decimal
    Private GEpr As Decimal
    Private SOne As Decimal
    Private SObr As Decimal
    Private SOpr As Decimal
    Private SUne As Decimal
    Private SUbr As Decimal
    Private SUpr As Decimal


End Class
