' Declares the shared state of a Windows form built on iBSForm: one ODBC connection with a
' transaction slot, pairs of ODBC data adapters and DataTables, Boolean switches, running-number
' maxima and a timestamp. These fields are class-level, so every member of the partial class
' shares the same instances. The constructor only builds the designer components.
Imports System.Drawing.Imaging

Imports iBSSTRING = CYLARIA.ENTW.iBS.Common.iBSSTRING
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports Newtonsoft.Json.Linq

Imports ELOGUI = EloixClientCS.Gui

Partial Public Class GLADRESSENVERDICHTEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Dim DBUSER_GEIBS As String = "GEIBS"
    Dim DBUSER_KAIBS As String = "KAIBS"

    ''' <summary>
    ''' The connection object exists from construction, but nothing here opens it; the transaction
    ''' starts as Nothing, so no transaction is active until one is assigned.
    ''' </summary>
    Dim cnnPGM As New OdbcConnection
    Dim transPGM As OdbcTransaction = Nothing

    ''' <summary>
    ''' These counters all start at zero until other code sets them.
    ''' </summary>
    Dim IDENT_HAUPTADRESSE As Long = 0
    Dim GLADRESSENVERD_LFDNR_MAX As Integer = 0
    Dim GLADAP_LFDNR_MAX As Long = 0
    Dim GLFREISTELLUNG_LFDNR_MAX As Long = 0
    Dim GLBESCHEINIGUNG_LFDNR_MAX As Long = 0

    Dim dtAdressen As New System.Data.DataTable
    ''' <summary>
    ''' The view starts as Nothing, unlike the tables, and must be assigned before use.
    ''' </summary>
    Dim dvVerdichten As System.Data.DataView = Nothing
    Dim daGLADRESSENVERD As New Odbc.OdbcDataAdapter
    Dim dtGLADRESSENVERD As New DataTable
    Dim daGLADRES As New Odbc.OdbcDataAdapter
    Dim dtGLADRES As New DataTable

    Dim daGLADAP As New Odbc.OdbcDataAdapter
    Dim dtGLADAP As New DataTable
    Dim daGLBANKVERB As New Odbc.OdbcDataAdapter
    Dim dtGLBANKVERB As New DataTable
    Dim daGLFREISTELLUNG As New Odbc.OdbcDataAdapter
    Dim dtGLFREISTELLUNG As New DataTable
    Dim daGLBESCHEINIGUNG As New Odbc.OdbcDataAdapter
    Dim dtGLBESCHEINIGUNG As New DataTable
    Dim daFIPERS As New Odbc.OdbcDataAdapter
    Dim dtFIPERS As New DataTable

    ''' <summary>
    ''' MitBV, MitGE and MitKA start False, while the MitKAB switches below start True.
    ''' </summary>
    Dim MitBV As Boolean = False
    Dim daBV_AVAL As New Odbc.OdbcDataAdapter
    Dim daBV_BUERG As New Odbc.OdbcDataAdapter
    Dim dtBV_AVAL As New DataTable
    Dim dtBV_BUERG As New DataTable

    Dim MitGE As Boolean = False
    Dim daGETDGDAT As New Odbc.OdbcDataAdapter
    Dim dtGETDGDAT As New DataTable

    Dim MitKA As Boolean = False
    Dim MitKABRKO As Boolean = True
    Dim MitKABBIE As Boolean = True
    Dim MitKABGOZ As Boolean = True
    Dim MitKABKOS As Boolean = True
    Dim MitKABKTR As Boolean = True
    Dim MitKABLIE As Boolean = True
    Dim MitKABPRI As Boolean = True
    Dim MitKABPRN As Boolean = True
    Dim MitKABRAB As Boolean = True

    ''' <summary>
    ''' Each adapter pairs with the DataTable of the same suffix below.
    ''' </summary>
    Dim daKABPRO As New Odbc.OdbcDataAdapter
    Dim daKABRKO As New Odbc.OdbcDataAdapter
    Dim daKABBIE As New Odbc.OdbcDataAdapter
    Dim daKABGOZ As New Odbc.OdbcDataAdapter
    Dim daKABKOS As New Odbc.OdbcDataAdapter
    Dim daKABKTR As New Odbc.OdbcDataAdapter
    Dim daKABLIE As New Odbc.OdbcDataAdapter
    Dim daKABPRI As New Odbc.OdbcDataAdapter
    Dim daKABPRN As New Odbc.OdbcDataAdapter
    Dim daKABRAB As New Odbc.OdbcDataAdapter
    Dim daKASGEW As New Odbc.OdbcDataAdapter

    Dim dtKABPRO As New DataTable
    Dim dtKABRKO As New DataTable
    Dim dtKABBIE As New DataTable
    Dim dtKABGOZ As New DataTable
    Dim dtKABKOS As New DataTable
    Dim dtKABKTR As New DataTable
    Dim dtKABLIE As New DataTable
    Dim dtKABPRI As New DataTable
    Dim dtKABPRN As New DataTable
    Dim dtKABRAB As New DataTable
    Dim dtKASGEW As New DataTable

    ''' <summary>
    ''' In VB, assigning Nothing to a DateTime gives DateTime.MinValue, not a null.
    ''' </summary>
    Dim AktZeitMarke As DateTime = Nothing

    ''' <summary>
    ''' KeineEvents starts True.
    ''' </summary>
    Dim KeineEvents As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
