' Holds the state of an address form built on iBSForm. The public flags and return fields default
' to false, empty or zero. The private members hold one ODBC connection, one data adapter and one
' DataTable per table, the lookup tables and the print settings. The constructor builds the
' designer components, and Dispose releases them before disposing the base form.
Option Infer Off

Imports GL.Printing.Globals
Imports telleRioWindowsControls2.SE.telleRio.Windows.Controls
Imports System.ComponentModel
Imports System.Web


Partial Public Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.

    Public EinMitRueckgabe As Boolean = False
    ''' <summary>
    ''' These public fields can be set or read from outside the form; nothing in this part of the
    ''' class writes to them.
    ''' </summary>
    Public EinMehrfachRueckgabe As Boolean = False
    Public EinReiter As String = ""
    Public EinRueckIDENT As Long = 0
    Public RueckIDENTmehrfach As String = ""
    Public AufrufAusARRIBA As Boolean = False
    Public ARRIBA_PfadIn As String = ""
    Public ARRIBA_PfadOut As String = ""
    Public AufrufAusPlaner As Boolean = False
    Dim NurAnzeigen As Boolean = False
    ''' <summary>
    ''' The connection is created without a connection string and is not opened here.
    ''' </summary>
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' KeineEvents starts as True.
    ''' </summary>
    Dim KeineEvents As Boolean = True

    Dim dsPGM As DataSet = New DataSet
    ''' <summary>
    ''' Each adapter starts with no commands, so a select command must be assigned before any Fill.
    ''' </summary>
    Dim daGLADRES As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim daGLADAP As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim daGLADKLZW As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim daGLADPOST As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim daGLADBEM As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim daGLBANKVERB As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim daXIWERTE As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim daXIBEMERKUNG As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter

    Dim dtGLADRES As DataTable = New DataTable
    Dim dtGLADKLZW As DataTable = New DataTable
    Dim dtGLADPOST As DataTable = New DataTable
    Dim dtGLADBEM As DataTable = New DataTable
    Dim dtGLBANKVERB As DataTable = New DataTable
    Dim dtXIWERTE As DataTable = New DataTable
    Dim dtXIBEMERKUNG As DataTable = New DataTable

    Dim dtHIADRES As DataTable = New DataTable
    Dim dtHIADAP As DataTable = New DataTable
    ''' <summary>
    ''' The sort text is ascending by IDENT and keeps its trailing space.
    ''' </summary>
    Dim dvHIADRESS_Sort As String = "IDENT ASC "
    ''' <summary>
    ''' The two correlated subqueries add per-address counts and return zero when nothing matches.
    ''' For example, an IDENT with 3 GLADAP rows and GLFREISTELLUNG rows of ART 'J' and 'N' gets
    ''' XANZ_GLADAP = 3 and XANZ_GLFREISTELLUNG = 1.
    ''' </summary>
    Dim dvHIADRES_Select As String = "SELECT GLADRES.*, (SELECT COUNT(*) FROM GLADAP WHERE GLADAP.IDENT = GLADRES.IDENT) AS XANZ_GLADAP," &
                                                    "(SELECT COUNT(*) FROM GLFREISTELLUNG WHERE GLFREISTELLUNG.IDENT = GLADRES.IDENT AND GLFREISTELLUNG.ART = 'J') AS XANZ_GLFREISTELLUNG " &
                                        "FROM GLADRES"

    Dim dtHIBANKVERB As DataTable = New DataTable

    Dim dtSTATUS As DataTable = New DataTable
    Dim dtLKZ As DataTable = New DataTable
    Dim dtFW_CODE As DataTable = New DataTable
    Dim dtSPR As DataTable = New DataTable
    Dim dtANREDE As DataTable = New DataTable
    Dim dtGruppen As DataTable = New DataTable
    Dim dtGruppenInhalt As DataTable = New DataTable
    Dim dtBranche As DataTable = New DataTable
    Dim dtTaetig As DataTable = New DataTable
    Dim dtHIXIWerte As DataTable = New DataTable

    Dim MitGLBANKVERB As Boolean = True
    Dim SuchfeldFocus As String = "utename1"
    Dim xlsAusgabeOhneAP As Boolean = False
    Dim Adresse2SDS As Boolean = True
    Dim MitXI As Boolean = False
    Dim GLBANKVERBaendern As Boolean = False
    Dim GLBANKVERB_PW As String = ""
    ''' <summary>
    ''' This stays Nothing until it is assigned.
    ''' </summary>
    Dim telleRioDruck As telleRioDruck = Nothing
    Dim LL_LSTName As String = "GLADRESSENLISTE"
    Dim PfadLLVorlage As String = ""
    Dim LLdsDRUCK As DataSet = New DataSet
    ''' <summary>
    ''' Output defaults to Vorschau.
    ''' </summary>
    Dim AusgabeFormat As DRLLVorlage.PGMAusgabeFormat = DRLLVorlage.PGMAusgabeFormat.Vorschau
    Dim LLDesignerAufrufen As Boolean = False
    Dim MitDruVerw As Boolean = False
    Dim SPNR As Integer = 0

    ''' <summary>
    ''' InitializeComponent runs first, so the designer-built controls exist before the form is
    ''' used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container may be Nothing, so the check avoids a null dereference.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

End Class
