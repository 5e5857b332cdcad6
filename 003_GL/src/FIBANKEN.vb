' Declares the event-bound controls of the FIBANKEN form for the Windows Forms designer: combo
' boxes, labels, numeric and text editors, a button, group boxes, and a tab control with a shared
' page and two page controls. It also holds an ODBC transaction and a data row as private state.
Imports Infragistics.Win.UltraWinGrid
Imports iBSWincontrol2
Imports System.Drawing.Printing
Imports Infragistics.Shared
Imports Infragistics
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinTabControl
Imports System.Linq.Enumerable
Imports FUtilCS.Mailversand
Imports Infragistics.Win
Imports System.Windows.Forms
Imports Infragistics.Documents.Excel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FIBANKEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, assigning another instance to one moves any
    ''' Handles-bound event handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents ucboSEPA_LASTSCHRIFT As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel24 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ucboSEPA_UEBERWEISUNG As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel23 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents btnBLZKTO2BICIBAN As System.Windows.Forms.Button
    Friend WithEvents ucboBELKR_BUCHEN As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel25 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents ucboNDL_BUCHEN As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel26 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel27 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneINSTITUTIONSKENNZEICHEN As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents ucboBELKR_AZV As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents ucboNDL_AZV As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel28 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel29 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel30 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents grpROHDEDMS As System.Windows.Forms.GroupBox
    Friend WithEvents uteROHDEDMS_BANKVERB_INDEX As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel31 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel32 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneINSTITUTIONSKENNZEICHEN2 As CYLARIA.ENTW.iBS.iBSuNumericEditor

    ''' <summary>
    ''' An OdbcTransaction belongs to a single OdbcConnection. While it is open, each command run on
    ''' that connection must have its Transaction set to this object, or ODBC raises an error.
    ''' </summary>
    Private transPGM As OdbcTransaction
    ''' <summary>
    ''' A DataRow stays tied to its table's columns, and its RowState records edits until
    ''' AcceptChanges or RejectChanges is called.
    ''' </summary>
    Private drFIBANK As DataRow

    '#10476 08.04.2013 neue Tabellen dazu

End Class
