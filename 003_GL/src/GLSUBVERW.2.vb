' Declares the shared state of the GLSUBVERW form and its construction and disposal. The fields
' hold an ODBC connection, data adapters and tables, print output settings and flags for the rest
' of the partial class. The constructor builds the designer controls, and Dispose releases the
' designer container before the base form.
Option Strict Off
Imports System.Data.Odbc
Imports telleRio.Methoden
Imports telleRio.clsGL
Imports combit.ListLabel27

Partial Public Class GLSUBVERW
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.

    Public EinIDENT As Long = 0
    Public EinReiter As String = ""
    Private MitUST1TG As Boolean = False
    Private MitSB As Boolean = True
    Private cnnPGMDBIBS As New OdbcConnection

    Private dtAdressen As New DataTable
    Private daGLFREISTELLUNG As New OdbcDataAdapter
    Private dtGLFREISTELLUNG As New DataTable
    Private dtHIFREISTELLUNG As New DataTable
    Private daGLBESCHEINIGUNG As New OdbcDataAdapter
    Private dtGLBESCHEINIGUNG As New DataTable
    Private dsHIART As New DataSet
    Private dtHIART As New DataTable
    Private dtHIBESCHEINIGUNG As New DataTable

    Private AktIDENT As Long = 0

    Private PAR_FS2KTO As Boolean = False
    Private PAR_SDS_ID_ZUSATZ As Integer = 0
    Private PAR_EIBE_user As String = ""
    Private PAR_EIBE_key As String = ""
    Private dtSB_ART As New DataTable
    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class bind to this filter object's events.
    ''' </summary>
    Private WithEvents ugSBdruckenSB_ART_CheckBoxOnHeader_CreationFilter As New clsCheckBoxOnHeader_CreationFilter

    Private PGM_SDSModule As New SDSModule
    Private SDSViewer_Handle As Integer = 0

    Private KeineEvents As Boolean = True


    Private LL_LSTName As String = "GLSUBVERW_SB"

    Private LLdsDRUCK As New DataSet
    ''' <summary>
    ''' Output format starts as Vorschau until set otherwise.
    ''' </summary>
    Private AusgabeFormat As DRLLVorlage.PGMAusgabeFormat = DRLLVorlage.PGMAusgabeFormat.Vorschau
    Private LLDesignerAufrufen As Boolean = False
    Private Verbindung As Integer = 0
    Private SPNR As Integer = 0

    Private MitDruckVerw As Boolean = False

    Private SEQPfad As String = ""
    Private XLSPfad As String = ""

    ''' <summary>
    ''' InitializeComponent must run first so the designer controls exist before other code uses
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose (disposing True), and only if the
        ' designer created it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()

        End If
        ' The base call runs in every case, so the inherited form still releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub


End Class
