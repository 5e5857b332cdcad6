' Holds the state and lifetime code of the iBSMENU form: a caption string, two ODBC connections, a
' dataset, paired data adapters and tables, text filters and Boolean display flags that the rest
' of the partial class reads and sets. The constructor builds the designer controls, and Dispose
' frees the designer component container before the base form cleans up.
Imports System.Data.SqlClient
Imports iBS.DatenClass
Imports iBS.AppVar
Imports iBS.Const
Imports iBS.Formatierung
Imports iBS.DLLImport
Imports iBS.OSTFunktionen
Imports System.Environment.SpecialFolder
Imports System.Security.Cryptography

Partial Public Class iBSMENU
    Inherits CYLARIA.ENTW.iBS.iBSForm
    Private Me_Text As String = "Bauauftragsrechnung {VS19.240701}"
    Friend AppVar As New AppVariable
    Private KeineEvents As Boolean = True
    Private PGM_StartPosition As GL.GLiBSMenu.enumStartPosition = GL.GLiBSMenu.enumStartPosition.oben
    Private PGMEnde_MouseEnter As Boolean = False
    Private BatchZeit As Date = Now
    Private AppFarbe As AppFarben = New AppFarben
    Private cnnPGMDBIBS As New System.Data.Odbc.OdbcConnection
    Private cnnPGMKAIBS As New System.Data.Odbc.OdbcConnection
    Private dsPGM As New DataSet
    ''' <summary>
    ''' Adapters and tables are declared in matching pairs and created empty here, so each exists
    ''' before any query fills it.
    ''' </summary>
    Private daGLCFG_GRID As New System.Data.Odbc.OdbcDataAdapter
    Private dtGLCFG_GRID As New DataTable
    Private daKAVOR As New System.Data.Odbc.OdbcDataAdapter
    Private dtKAVOR As New DataTable
    Private daKAUSER As New System.Data.Odbc.OdbcDataAdapter
    Private dtKAUSER As New DataTable
    Private daKAUSERE As New System.Data.Odbc.OdbcDataAdapter
    Private dtKAUSERE As New DataTable
    Private daKAUSERZ As New System.Data.Odbc.OdbcDataAdapter
    Private dtKAUSERZ As New DataTable
    Private daKASFIT As New System.Data.Odbc.OdbcDataAdapter
    Private dtKASFIT As New DataTable
    Private daKABPRO As New System.Data.Odbc.OdbcDataAdapter
    Private dtKABPRO As New DataTable
    Private dtPRO As New DataTable
    ''' <summary>
    ''' Field initializers run in declaration order, so dtPRO already exists; NewRow gives a
    ''' detached row shaped by dtPRO's columns at this moment, and the row is not added to the
    ''' table.
    ''' </summary>
    Private drPRO As DataRow = dtPRO.NewRow
    Private StartMerker As Boolean = True
    Private hits As Int32 = 0
    ''' <summary>
    ''' Five numbered pr_von/pr_bis pairs plus five pr_sta values, all starting as empty strings.
    ''' </summary>
    Private pr_von1 As String = ""
    Private pr_bis1 As String = ""
    Private pr_von2 As String = ""
    Private pr_bis2 As String = ""
    Private pr_von3 As String = ""
    Private pr_bis3 As String = ""
    Private pr_von4 As String = ""
    Private pr_bis4 As String = ""
    Private pr_von5 As String = ""
    Private pr_bis5 As String = ""
    Private pr_sta1 As String = ""
    Private pr_sta2 As String = ""
    Private pr_sta3 As String = ""
    Private pr_sta4 As String = ""
    Private pr_sta5 As String = ""
    Private pr_nuka As Boolean = False
    Private ProjektFilter As Boolean = False
    Private ANZ_LI_ALL As Boolean = False
    Private ANZ_LI_LJA As Boolean = False
    Private ANZ_LI_LHJ As Boolean = False
    Private ANZ_LI_LVJ As Boolean = False
    Private ANZ_LI_100 As Boolean = False
    Private PROFAV_KUBEZ2 As Boolean = False
    Private PROFAV_KUBEZ3 As Boolean = False
    Private PROFAV_KUERZEL As Boolean = False
    Private PVANZ_ZH As Int32 = 40
    Private tsm_UHRZEIT As Boolean = False
    Private tsm_SUBMISSION As Boolean = False
    Private tsm_STATUS As Boolean = False
    Private tsm_SPALTEN As Boolean = False
    Private tsm_KUBEZ2 As Boolean = False
    Private tsm_KUBEZ3 As Boolean = False
    Private tsm_KOSTENSTELLE As Boolean = False
    Private tsm_KALKULIERT As Boolean = False
    Private tsm_KALKULATOR As Boolean = False
    Private tsm_DAT_ANL As Boolean = False
    Private tsm_BAUHERR As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first so that the designer controls exist before any other code
    ''' touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer added no components; when disposing is False,
        ' managed objects are left alone and only the base cleanup runs.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
