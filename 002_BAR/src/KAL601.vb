' Declares part of the KAL601 form: its designer-managed controls, a few private fields for a
' date, a display table and row and a string, and the Dispose override that releases the component
' container before the base form cleans up.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinToolTip
Imports System.Drawing.Printing
Imports Infragistics.Win
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid.DocumentExport
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KAL601
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class bind to these controls' events.
    ''' </summary>
    Friend WithEvents ARGE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator
    Friend WithEvents tsm_NORM As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As ToolStripMenuItem
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator

#Region " >>>>> Private user variables <<<<< "

    '------------------------  LL Übergabeparameter für Druckart ----------------------------

    '------------------------  Datum Uhrzeit -------------
    Dim AktDatumZeit As Date
    '------------------------  Datatable für Anzeige -------------
    Dim dtAnzeige As DataTable
    Dim drAnzeige As DataRow
    Dim letzte_oz As String

#End Region

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True, and only if the container was
        ' created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the inherited form's own cleanup always happens.
        MyBase.Dispose(disposing)
    End Sub
End Class
