' Designer-side part of a form built on iBSForm: it declares the form's labels, group box, grid,
' tooltip manager, menu items and toolbar button as WithEvents fields, and releases the designer's
' component container when the form is disposed.
Imports CYLARIA.ENTW.iBS
Imports iBS.Transfer
Imports System.Data.Odbc
Imports iBSClass.BAR0401
Imports iBSClass.KONVERT2
Imports iBSClass.BAR0101
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Excel
Imports iBSClass.RECH0100
Imports iBSClass.MiScLib
Imports iBSClass.RECU0101

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class KABOZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are freed only on explicit disposal, not from the finalizer path; the
        ' container may be Nothing if the designer never created it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base dispose runs last in both cases, so the iBSForm and its controls are released
        ' after the component container.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in other parts of this partial class attach to these controls with
    ''' Handles clauses; assigning a new instance to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel15 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel16 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel17 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSuGroupBox3 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents OMANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents tsm_OPTIONEN As ToolStripMenuItem
    Friend WithEvents tsm_TT As ToolStripMenuItem
    Friend WithEvents tsm_HILFE As ToolStripMenuItem
    Friend WithEvents tsm_INFO As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsm_FAVI As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As ToolStripMenuItem
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents tsm_ENDE As ToolStripMenuItem

#Region "Options-Deklaration"

#Region "Standard-Felder und Enumerations"

    ''' <summary>
    ''' Holds an ODBC transaction for this form; it stays Nothing until assigned, and being private
    ''' it is reachable only from this class.
    ''' </summary>
    Private transPGM As OdbcTransaction
#End Region


#End Region
End Class
