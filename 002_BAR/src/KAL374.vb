' Designer half of the KAL374 form, which inherits from iBSForm. It disposes the designer's
' component container along with the form and declares the form's controls as WithEvents fields:
' text editors, labels, check boxes, group boxes, a button and tool strip items. It also holds
' private state for the form: a timestamp, a display table with a row reference, and two strings.
' The other half of the partial class assigns these fields and handles their events.
Imports CYLARIA.ENTW.iBS.DB_Connectivity
Imports CYLARIA.ENTW.iBS.iBS_Module

Imports combit.ListLabel27
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Excel
Imports System.Drawing.Printing
Imports System.Runtime.CompilerServices


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KAL374
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '**********************************************
    ' Kalkulation Verteilung Mittel
    ' 14.01.08 - 19.01.08
    ' 09.03.08 - statt Istsumme SOLL SUMME
    '   mit Leistungen
    '
    ' KUNDE: alle
    ' erstellt: am 25.10.2010
    '
    ' Status: Abgeschlossen  
    '**********************************************

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call (disposing is True), not
        ' during finalization. The check for Nothing avoids a NullReferenceException when no
        ' designer components were ever added.
        If disposing AndAlso components IsNot Nothing Then
            ' Disposing the container also disposes every component registered in it, so those
            ' components need no separate cleanup here.
            components.Dispose()
        End If
        ' The base call runs in both the explicit and the finalizer path, so iBSForm and the Form
        ' beneath it can release their own handles. Leaving it out would leak them.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets methods in the other half of the partial class attach
    ''' to their events with Handles clauses. Each H_AGK_ editor is declared directly before an
    ''' IBSLabel.
    ''' </summary>
    Friend WithEvents H_AGK_N As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_AGK_O As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_AGK_G As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_AGK_S As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_AGK_L As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_Ist As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_Soll As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_SOLL_VA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_SOLL_LV As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_IST_SFA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_IST_MAS As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSuGroupBox5 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuGroupBox6 As CYLARIA.ENTW.iBS.iBSuGroupBox
    ''' <summary>
    ''' The tool strip items are WithEvents too, so their Click events can be bound with Handles in
    ''' the same way as the controls above.
    ''' </summary>
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator50 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents B_KAPELLMANN As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_KAPELLMANN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_CENTER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DRUVOR_KOM As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator

#Region "Variablendefinitionen"

    '*****************************************
    'Erforderliche Variablendefinitionen
    '*****************************************    

    'Variable für den Aufruf der Texte, Farben und der "App-Variablen"

    'DB-Variablen

    ' DA's und dt's für TL's


    '***********************************************************
    ' Variable, um das Starten des Formulars zu steuern,
    ' um unnötige(auf "Leers") Positionierung der Daten zu meiden
    '***********************************************************


    Private AktDatumZeit As DateTime

    ''' <summary>
    ''' Both fields stay Nothing until code assigns them. Reading a column through drAnzeige before
    ''' that throws a NullReferenceException.
    ''' </summary>
    Private dtAnzeige As DataTable
    Private drAnzeige As DataRow



    'Druckvariablen

    Private letzte_oz As String

    ' anzahl Positionen

#End Region

#Region "Variablendefinitionen"

    ' Sonstige

    '***************
    ' Druckmerker
    '***************

    ' SONSTIGE
    ' DRUCKMERKER

    Private StammdatenArten As String


#End Region

End Class
