' Holds the fields and lifecycle of a partial settings form that inherits iBSForm: grid and
' option-set controls declared WithEvents, one ODBC connection, a DataSet, three ODBC data
' adapters, data tables and two data views, and some flags. The constructor only calls
' InitializeComponent, which assigns the controls, and Dispose releases the designer container
' before base disposal.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GLADRESSENEINSTELL
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls; they stay Nothing until
    ''' InitializeComponent assigns them.
    ''' </summary>
    Friend WithEvents ugLand As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents uosKZ_LAND As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents UltraTabPageControl13 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents ugBranche As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents UltraTabPageControl14 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents ugTAETIG As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents UltraTabPageControl15 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugXI As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents UltraTabPageControl16 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents uosSO_MC_DUPLIKAT As CYLARIA.ENTW.iBS.iBSuOptionSet

#Region "Allgemein"
    Private NurAnzeigen As Boolean = False

    ' Objekte DB/Tabellen
    Private cnnPGMDBIBS As New Odbc.OdbcConnection
    Private dsPGM As New DataSet
    Private daGLPARAM As New Odbc.OdbcDataAdapter
    Private daGLADTEXT As New Odbc.OdbcDataAdapter

    Private daGLADKLW As New Odbc.OdbcDataAdapter

    ' Datetables mit Daten aus der DB
    Private dtGLPARAM As New DataTable
    Private dtGLADTEXT As New DataTable
    Private dtGLADKLW As New DataTable

    Private dtGruppe As New DataTable
    Private dtUntergruppe As New DataTable

    Private dtADR_STATUS As New DataTable
    ''' <summary>
    ''' Both views start as Nothing, so code reading them must check for Nothing until they are
    ''' assigned.
    ''' </summary>
    Private dvAS_Aktiv As DataView = Nothing
    Private dvAS_Inaktiv As DataView = Nothing
    Private dtLand As New DataTable
    Private dtAnrede As New DataTable

    Private dtSprache As New DataTable
    Private dtBranche As New DataTable
    Private dtTaetig As New DataTable
    Private dtXI As New DataTable

    Private HilfADR_GRUPPEN As String = ""
    Private HilfNR_GLADTEXT As Integer = 0

    Private m_EinstAdressenSonstiges As clsEinstellungenAdressenSonstiges = Nothing

    ''' <summary>
    ''' Starts True, so any handler that tests it does nothing until it is set False.
    ''' </summary>
    Private KeineEvents As Boolean = True
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when the designer added none, and the check skips it then;
        ' MyBase.Dispose runs in every case.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
