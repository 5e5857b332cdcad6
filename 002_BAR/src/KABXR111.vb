Imports System.Math
Imports Microsoft.VisualBasic.DateAndTime
Imports VB = Microsoft.VisualBasic
Imports System.Security.AccessControl
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.FormattedLinkLabel
Imports Infragistics.Win.UltraWinEditors

Imports System.Reflection.Assembly
Imports System.Environment
Imports System.Windows.Forms.SendKeys
Imports System.Data.Odbc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABXR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer
    Friend WithEvents DB_PLZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents DB_Strasse As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents DB_Name As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel27 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel18 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel17 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel

#Region "Declarations"
    '============>Formularübergabevariable

#Region "Appfarben und -variable"
#End Region

    '============>Datenbankverbindung
    ''' <summary>
    ''' While this transaction is open, every OdbcCommand run on its connection must have
    ''' Transaction set to it, or executing that command throws.
    ''' </summary>
    Private transPGM As OdbcTransaction

    '============>OdbcDataAdapter, OdbcCommand und DataTable

    'Datenbanktabellen KAT *********************************************************

    'Datenbanktabellen GL *********************************************************

    'Datenbanktabellen FI *********************************************************
    ''' <summary>
    ''' A DataView filters and sorts dtFIPERS without copying it. Changes to the table show up in
    ''' the view, and edits made through the view land in the table.
    ''' </summary>
    Private dvFIPERS As DataView
    ''' <summary>
    ''' The view reads and writes dtFISACH directly, as dvFIPERS does for its table.
    ''' </summary>
    Private dvFISACH As DataView

    'Datenbanktabellen BEB und BBK ************************************************
    ''' <summary>
    ''' The view reads and writes dtBBKSTK directly, as dvFIPERS does for its table.
    ''' </summary>
    Private dvBBKSTK As DataView

    'Datenbanktabellen Kasse ******************************************************

    'Datenbanktabellen BAR ********************************************************

#End Region
    '============>Programmvariable

#Region "Variablen für Bearbeitungspositionsverwaltung"
#End Region

#Region "Variable für Bearbeitungspositionszahlung"
#End Region

End Class
