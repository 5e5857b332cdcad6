' Declares the form's shared state: one ODBC connection, adapters and tables for ADUSER and
' ADFAUSER, extra lookup tables, feature flags, password and encryption helpers, and list-layout
' print settings. Every field starts with a fixed default, and the constructor only builds the
' designer controls.
Imports iBSWindowsControls2.Ordinarycontrols.Combobox
Imports iBSWindowsControls2.Ordinarycontrols.Picture
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Windows.Forms
Imports System.Drawing
Imports iBSWindowsControls2.Ordinarycontrols.Combobox.MENNamedropdown
Imports Newtonsoft.Json.Linq

Partial Public Class GLBENUTZER
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private cnnPGMDBIBS As New System.Data.Odbc.OdbcConnection
    Private KeineEvents As Boolean = True
    Private dsPGM As New DataSet

    Private daADUSER As New Data.Odbc.OdbcDataAdapter
    Private dtADUSER As New DataTable
    Private daADFAUSER As New Data.Odbc.OdbcDataAdapter
    Private dtADFAUSER As New DataTable
    Private dtHIUSER As New DataTable
    ''' <summary>
    ''' Sort expression in DataView syntax, ordering rows by the BENUTZER column ascending.
    ''' </summary>
    Private dvHIUSER_Sort As String = "BENUTZER ASC "
    ''' <summary>
    ''' Query text that reads every column of every row in ADUSER.
    ''' </summary>
    Private dvHIUSER_Select As String = "SELECT * FROM ADUSER"

    'Zusatzlisten für Verfahrenszugehörigkeit
    Private dtZuVERF As New DataTable
    Private dtZuFIRMA As New DataTable
    Private dtMENNAME As New DataTable

    ''' <summary>
    ''' All four feature flags start False.
    ''' </summary>
    Private MitBearbeiterDaten As Boolean = False
    Private MitSystemBenutzer As Boolean = False
    Private MitELO As Boolean = False
    Private MitSMTP As Boolean = False

    Private clsPasswort As New telleRioPassWort
    Private CLS_IBSCrypt As New iBSCrypt

    Private ELO_IndexserverURL As String = ""
    Private ELO_Benutzer As String = ""
    Private ELO_Passwort As String = ""

#Region "Deklarationen zum Einlesen und Verwenden der Listenlayout-Vorlage"
    Private LL_LSTName As String = "GLBENUTZERLISTE" 'Name der Listenvorlage
    Private PfadLLVorlage As String = ""          'S.Function GET_LLVorlage()
    Private LLdsDRUCK As New DataSet
    ''' <summary>
    ''' Output starts as preview, and the designer flag below starts False.
    ''' </summary>
    Private AusgabeFormat As DRLLVorlage.PGMAusgabeFormat = DRLLVorlage.PGMAusgabeFormat.Vorschau
    Private LLDesignerAufrufen As Boolean = False
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
