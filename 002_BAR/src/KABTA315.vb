' Declares the designer-side half of a form built on iBSForm: its grid, toolbar, menu,
' text-editor, label and button controls, plus fields for a data view, ODBC command builders and
' an event-raising rechnen instance. The Dispose override releases the component container before
' handing disposal on to the base form.
Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel
Imports BAR.Global_Variablen
Imports BAR.TOOLS
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports Infragistics.Win

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KABTA315
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Allgemeine DB-Verbindung
    'Konstantenstamm input


    Private dvKABPOS As DataView
    ''' <summary>
    ''' An OdbcCommandBuilder produces insert, update and delete statements from the select command
    ''' of the data adapter it is attached to, so these builders only generate statements once
    ''' paired with an adapter.
    ''' </summary>
    Private cbKABPOS As OdbcCommandBuilder

    Private cbKABMEK As OdbcCommandBuilder
    Private cbKABMED As OdbcCommandBuilder



    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class bind to this object's events, and
    ''' assigning a new instance moves those handlers to it.
    ''' </summary>
    Private WithEvents rechner1 As rechnen

    Private components As System.ComponentModel.IContainer

    'Wird benötigt für den Designer>> bitte nicht löschen
    'Das Formular überschreibt den Löschvorgang der Komponentenliste.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Contained components are released only on explicit disposal, and the null check covers a
        ' form that never created its container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths so iBSForm can release its own resources.
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents OZANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsb_EXPAND As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_UM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_OZANZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents START_ADR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents VORGABE_XXX As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SCHRITT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents VORGABE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_ADD As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_ADD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BLATT_SUM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents TSDD_KOM As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_LV As System.Windows.Forms.ToolStripMenuItem
End Class
