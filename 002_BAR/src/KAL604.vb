' Declares the controls and a few private fields of the KAL604 form, which derives from iBSForm,
' and releases the form's component container when the form is disposed. Every control field is
' declared WithEvents, so handler methods in other parts of this partial class can bind to their
' events through Handles clauses. Dispose frees the designer's container only on an explicit
' dispose and then passes control on to the base class.
Option Explicit On
Imports Infragistics.Win.FormattedLinkLabel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.UltraWinProgressBar
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents
Imports Infragistics.Win.Printing
Imports Infragistics
Imports System.ComponentModel
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS
Imports System.Data.OleDb
Imports System.IO.Path
Imports System.Drawing.Printing
Imports Ionic.Zip
Imports Aloaha.ZUGFeRD
Imports Aloaha.ZUGFeRD.ZUGFeRDEnumerations
Imports ListLabel
Imports ListLabel.ListLabel.SHOWTYPE
Imports System.Runtime.CompilerServices
Imports BAR.CL20
Imports BAR.Adressverwaltung


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KAL604
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' An ErrorProvider shows an error icon with a message beside whichever control it is set on,
    ''' and clears it when that control's error text is set back to empty.
    ''' </summary>
    Friend WithEvents EP As ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    ''' <summary>
    ''' The Infragistics tooltip manager attaches tooltips to the Infragistics controls, while
    ''' tipFTaste is a plain WinForms ToolTip for the standard controls.
    ''' </summary>
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents DD_DV As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_EXL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_VOR As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_DRD As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_PDF As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_BA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSuGroupBox2 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    ''' <summary>
    ''' DD_DRU is a standard WinForms ComboBox, unlike DD_DV, so it has the plain ComboBox API
    ''' rather than the iBSuCombo one.
    ''' </summary>
    Friend WithEvents DD_DRU As ComboBox
    Friend WithEvents CB_DRW As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_FAVI As ToolStripMenuItem
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_FUNKTIONEN As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSButton
    ''' <summary>
    ''' The progress bar's Value must stay between its Minimum and Maximum, so any code that
    ''' advances it needs to keep the count inside that range.
    ''' </summary>
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents tsm_Meldung As ToolStripMenuItem
    Friend WithEvents H_LEISTUNG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_KATALOG As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsm_NORM As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As ToolStripMenuItem
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator

    'Lokale Variablen/Klassen bezogen auf das Programm

    'Lokale Variablen bezogen auf die DB


    'für die Bauakte

    'für den Drucker
    ''' <summary>
    ''' This holds DateTime.MinValue until it is assigned.
    ''' </summary>
    Private AktDatumZeit As DateTime

    'Für die Laufzeitanzeigen
    Private dtAnzeige As DataTable
    ''' <summary>
    ''' As a reference-type field this starts as Nothing, so it needs a row assigned before its
    ''' columns are read.
    ''' </summary>
    Private drAnzeige As DataRow

    ''' <summary>
    ''' This starts as Nothing rather than an empty string, so code comparing against it must allow
    ''' for that before the first assignment.
    ''' </summary>
    Private letzte_oz As String


    Private StammdatenArten As String

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from the finalizer, where other managed objects
        ' must not be touched, so the container is freed only on an explicit Dispose. AndAlso also
        ' skips the call when the container was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base class is called on both paths so that iBSForm and Form can release their own
        ' resources, including when the finalizer triggers the call.
        MyBase.Dispose(disposing)
    End Sub

End Class
