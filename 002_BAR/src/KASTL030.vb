' Holds the instance state of a form class derived from iBSForm: two ODBC connections and one
' transaction, paired data adapters and DataTables for a set of tables, and per-table flags,
' counters, decimal accumulators and layout values. The class is partial, so these private fields
' are shared with the other parts of the class through instance scope. Declarations without
' initializers start at the type defaults: False for Boolean, 0 for Integer and Decimal, and
' Nothing for the object and String fields.
Imports Infragistics
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid

Imports Infragistics.Win.UltraWinGrid.ExcelExport

Imports Infragistics.Win

Imports System.ComponentModel
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Me_Text As String

    Private AppVar As AppVariable
    Private AppFarbe As AppFarben

    ''' <summary>
    ''' An OdbcTransaction is bound to the single connection that began it, so any command given
    ''' transPGM must also use that same connection and not the other one declared here.
    ''' </summary>
    Private cnnPGMDBIBS As System.Data.Odbc.OdbcConnection
    Private cnnPGMKAIBS As System.Data.Odbc.OdbcConnection
    Private transPGM As System.Data.Odbc.OdbcTransaction

    'Für Action_Schon_da:
    Private daKAVOR As System.Data.Odbc.OdbcDataAdapter
    ''' <summary>
    ''' Each adapter/DataTable pair works as a unit: the adapter's Fill loads rows into its table,
    ''' and the table stays Nothing until it is created.
    ''' </summary>
    Private dtKAVOR As DataTable

    'Für KASFIT
    Private daKASFIT As System.Data.Odbc.OdbcDataAdapter
    Private dtKASFIT As DataTable


    'Für KASKAT
    Private daKASKAT As System.Data.Odbc.OdbcDataAdapter
    Private dtKASKAT As DataTable

    'Für KASKOA
    Private daKASKOA As System.Data.Odbc.OdbcDataAdapter
    Private dtKASKOA As DataTable

    'Für KASKOA Extra Teilkalk
    Private daKASKOA_EKT As System.Data.Odbc.OdbcDataAdapter
    Private dtKASKOA_EKT As DataTable

    'KASKOL_DD
    Private dtPROTO As DataTable
    Private drPROTO As DataRow

    'Für KASMAT
    Private daKASMAT As System.Data.Odbc.OdbcDataAdapter
    Private dtKASMAT As DataTable

    'Für KASMAT_ALL
    Private daKASMAT_ALL As System.Data.Odbc.OdbcDataAdapter
    Private dtKASMAT_ALL As DataTable

    ''' <summary>
    ''' This group of one total flag, two group flags, five integer slots and a counter is repeated
    ''' with the same shape for the lo, ge and tl prefixes; the _org flag keeps a second copy of the
    ''' group flag.
    ''' </summary>
    Private matre As Boolean
    Private magru As Boolean
    Private magru_org As Boolean
    Private mast1 As Integer
    Private mast2 As Integer
    Private mast3 As Integer
    Private mast4 As Integer
    Private mast5 As Integer
    Private mazae As Integer

    'Für KASLON
    Private daKASLON As System.Data.Odbc.OdbcDataAdapter
    Private dtKASLON As DataTable


    'Für KASLON_ALL
    Private daKASLON_ALL As System.Data.Odbc.OdbcDataAdapter
    Private dtKASLON_ALL As DataTable

    Private lotre As Boolean
    Private logru As Boolean
    Private logru_org As Boolean
    Private lost1 As Integer
    Private lost2 As Integer
    Private lost3 As Integer
    Private lost4 As Integer
    Private lost5 As Integer
    Private lozae As Integer
    Private ozmas As String

    'Für KASGER
    Private daKASGER As System.Data.Odbc.OdbcDataAdapter
    Private dtKASGER As DataTable


    'Für KASGER_ALL
    Private daKASGER_ALL As System.Data.Odbc.OdbcDataAdapter
    Private dtKASGER_ALL As DataTable

    Private getre As Boolean
    Private gegru As Boolean
    Private gegru_org As Boolean
    Private gest1 As Integer
    Private gest2 As Integer
    Private gest3 As Integer
    Private gest4 As Integer
    Private gest5 As Integer
    Private gezae As Integer

    'Für KASSDA_EKT
    Private daKASSDA_EKT As System.Data.Odbc.OdbcDataAdapter
    Private dtKASSDA_EKT As DataTable

    'Für KASGEW
    Private daKASGEW As System.Data.Odbc.OdbcDataAdapter
    Private dtKASGEW As DataTable

    'Für KASTL
    Private daKASTL As System.Data.Odbc.OdbcDataAdapter
    Private dtKASTL As DataTable
    ''' <summary>
    ''' An OdbcCommandBuilder derives the insert, update and delete commands for daKASTL from its
    ''' select command, which must read a single table and return a key or unique column for updates
    ''' to be generated.
    ''' </summary>
    Private cbKASTL As System.Data.Odbc.OdbcCommandBuilder
    ''' <summary>
    ''' Sorting or filtering through this view leaves the row order in dtKASTL unchanged, while
    ''' edits made through the view change the underlying rows.
    ''' </summary>
    Private dvKASTL As DataView

    'Für KASTL_ALL
    Private daKASTL_ALL As System.Data.Odbc.OdbcDataAdapter
    Private dtKASTL_ALL As DataTable

    ''' <summary>
    ''' Unlike the ma, lo and ge groups, this group has no _org copy of its group flag.
    ''' </summary>
    Private tlgru As Boolean
    Private tltre As Boolean
    Private tlst1 As Integer
    Private tlst2 As Integer
    Private tlst3 As Integer
    Private tlst4 As Integer
    Private tlst5 As Integer
    Private tlzae As Integer

    'für KASEKT
    Private daKASEKT As System.Data.Odbc.OdbcDataAdapter
    Private dtKASEKT As DataTable
    ''' <summary>
    ''' daKASEKT gets its change commands from this builder in the same way as the KASTL adapter
    ''' above.
    ''' </summary>
    Private cbKASEKT As System.Data.Odbc.OdbcCommandBuilder

    'für KASTL Setup
    Private dtTL As DataTable

    'für kastl030
    Private letztesFeld As Boolean
    Private P_TRE As Boolean
    Private ma_1 As String
    Private StartMerker As Boolean
    Private StartBatch As Boolean
    Private ebene As Integer
    Private nicht_da_pr As Boolean
    Private AKT_FELD As String
    Private P_SORT As String
    Private loe_projekt As String
    Private KeineEvents As Boolean

    Private HITS As Integer
    Private hits_ba As Integer

    Private ADNR As Integer

    Private uk_tl As String
    Private uk_ma As String
    Private uk_ge As String
    Private uk_lo As String

    Private X_POS As Integer
    Private Y_POS As Integer
    Private rsplitter As Integer
    Private tlanz_zh As Integer
    Private letzte_ka As String
    Private ekt_i As Integer 'für extra Teilkalkulation
    Private ArtOrg As String
    Private AusTabelle As String
    Private art_g As String
    Private art_m As String
    Private art_l As String

    ''' <summary>
    ''' Decimal keeps sums of decimal fractions exact, so ten additions of 0.1 give exactly 1.0,
    ''' which Double arithmetic does not.
    ''' </summary>
    Private tlsum_h As Decimal 'Teillohn h; Teilmat; Teilger
    Private tlerg_e As Decimal 'ergel  = Summe EP  : 1000 multipliziert mit menge
    Private tlsum_e As Decimal ' tleger; Tellohn e; Teilmat e EP * Menge
    Private tlerg_h As Decimal 'hilfe   Summe HP:1000 * menge
    Private tlfak As Decimal '       als Hilfe für IEP Einheitenpreis   anstatt tlfaktor
    Private tllei As Decimal ' 'ziel  Summe LEI * menge fak_fak

    Private NummerAlt As String
    Private SDA_KA As String
    Private LetzteGruppe As String

    Private dtAnzeige As DataTable
    Private drAnzeige As DataRow

    ''' <summary>
    ''' A DataSet can hold several related DataTables under one object.
    ''' </summary>
    Private LLDRUCK As DataSet
    Private LLDesignerAufrufen As Boolean

    Private DruckVorlage As String
    Private DruckenAktiv As Boolean

    Private daDRUCK As System.Data.Odbc.OdbcDataAdapter
    Private dtDRUCK As DataTable

    Private AnzahlHinweise As Integer

    Private dtPROVAR As DataTable
    Private drPROVAR As DataRow

    Private lka_tl As String
    Private lka_ma As String
    Private lka_ge As String
    Private lka_lo As String

#Region " Windows Form Designer generated code "
    'Erforderlich für den Windows Form-Designer
    Private components As System.ComponentModel.IContainer

#End Region

End Class
