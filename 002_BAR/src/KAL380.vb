Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.iBSData
Imports System
Imports System.Net.Mail
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Common
Imports System.Data.Odbc

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel

Imports Aloaha_ZUGFeRD
Imports System.Text

#Disable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Disable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Disable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Disable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Disable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Disable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Disable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Disable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Disable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Disable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Disable Warning BC42018 ' Narrowing conversion from 'Decimal' to '
#Disable Warning BC42016 ' Impicit conversion from 'Decimal' to '
#Disable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Disable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Disable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Disable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KAL380
    Inherits iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tsm_I_Valnolio As ToolStripMenuItem
    Friend WithEvents tsm_I_Miberen As ToolStripMenuItem
    Friend WithEvents tsm_I_Fenrivia As ToolStripMenuItem

    ''' <summary>
    ''' These fields are public and typed as String, so other code can set them directly and nothing
    ''' here checks their content. They stay Nothing until set.
    ''' </summary>
    Public KABRK300_TYP As String
    Public KABRK300_BKR As String
    Public KABRK300_RNR As String
    Public KABRK300_ANZ As String
    ''' <summary>
    ''' Private to this form, unlike the public KABRK300 fields above, so only this class can set
    ''' it.
    ''' </summary>
    Private Me_Text As String

    Dim AppVar As AppVariable
    Dim AppFarbe As AppFarben

    ''' <summary>
    ''' Fill opens a closed connection itself and closes it again afterwards, but it leaves an
    ''' already open connection open. Whoever opens one of these two connections must also close it.
    ''' </summary>
    Dim cnnPGMDBIBS As OdbcConnection
    Dim cnnPGMKAIBS As OdbcConnection

    ''' <summary>
    ''' Both start at 0 until they are assigned.
    ''' </summary>
    Dim x_pos As Integer
    Dim y_pos As Integer

    '*** Datenadapter u. Datatables *******************************************
    Dim daGLFIRMA As OdbcDataAdapter
    Dim dtGLFIRMA As DataTable

    Dim daGLADBEM As OdbcDataAdapter
    Dim dtGLADBEM As DataTable


    Dim daFISTAMM As OdbcDataAdapter
    Dim dtFISTAMM As DataTable

    Dim daFIPERSLAST As OdbcDataAdapter
    Dim dtFIPERSLAST As DataTable

    Dim daFIPERS As OdbcDataAdapter
    Dim dtFIPERS As DataTable

    Dim daFIBANK As OdbcDataAdapter
    Dim dtFIBANK As DataTable

    Dim daGLSL_UST As OdbcDataAdapter
    Dim dtGLSL_UST As DataTable

    Dim daGLZB As OdbcDataAdapter
    Dim dtGLZB As DataTable

    Dim daBBKSTK As OdbcDataAdapter
    Dim dtBBKSTK As DataTable

    Dim daBBTEXTE As OdbcDataAdapter
    Dim dtBBTEXTE As DataTable

    Dim glzb_text As String
    Dim glzb_tag1 As Integer
    Dim glzb_tag2 As Integer
    Dim glzb_tag3 As Integer
    ''' <summary>
    ''' The three numbered sets (tag, pro, erg 1 to 3) run in parallel by their index. A change to
    ''' one number must be made to all three sets.
    ''' </summary>
    Dim glzb_pro1 As Decimal
    Dim glzb_pro2 As Decimal
    Dim glzb_pro3 As Decimal
    Dim glzb_erg1 As Decimal
    Dim glzb_erg2 As Decimal
    Dim glzb_erg3 As Decimal

    Dim daKAVOR As OdbcDataAdapter
    Dim dtKAVOR As DataTable

    Dim daKASBKR As OdbcDataAdapter
    Dim dtKASBKR As DataTable
    ''' <summary>
    ''' An OdbcCommandBuilder builds the insert, update and delete commands from its adapter's
    ''' SelectCommand, and that select must return a primary key or unique column. Only KASBKR,
    ''' KABRKO and KABRDA have a builder declared. The other adapters can only write back through
    ''' commands set on them explicitly.
    ''' </summary>
    Dim cbKASBKR As OdbcCommandBuilder

    Dim daKABRKO As OdbcDataAdapter
    Dim dtKABRKO As DataTable
    Dim cbKABRKO As OdbcCommandBuilder

    Dim daKABRKB As OdbcDataAdapter
    Dim dtKABRKB As DataTable

    Dim daKABRDA As OdbcDataAdapter
    Dim dtKABRDA As DataTable
    Dim cbKABRDA As OdbcCommandBuilder

    Dim daKABPRO As OdbcDataAdapter
    Dim dtKABPRO As DataTable

    Dim daKABPRZ As OdbcDataAdapter
    Dim dtKABPRZ As DataTable

    Dim daKABPRN As OdbcDataAdapter
    Dim dtKABPRN As DataTable

    Dim dtKABPRA As DataTable
    Dim daKABPRA As OdbcDataAdapter

    Dim daKABPOS As OdbcDataAdapter
    Dim dtKABPOS As DataTable

    Dim dtRKO As DataTable

    Dim dtPROTO As DataTable
    ''' <summary>
    ''' A DataRow from NewRow belongs to the table that created it. Rows.Add on any other table
    ''' throws an ArgumentException, so drPROTO may only be added to dtPROTO.
    ''' </summary>
    Dim drPROTO As DataRow

    '*** weitere Variablen *******************************************
    Dim P_TRE As Boolean
    Dim StartMerker As Boolean
    ''' <summary>
    ''' With Option Strict Off and the conversion warnings switched off, a Decimal field assigned to
    ''' an Integer converts without notice and rounds half to even, so 2.5 becomes 2 and 3.5 becomes
    ''' 4. Round explicitly wherever half-up is required.
    ''' </summary>
    Dim gpn As Decimal
    Dim gpb As Decimal
    ''' <summary>
    ''' Rates and amounts are Decimal, so 0.1 + 0.2 adds up to exactly 0.3 here, whereas a Double
    ''' would give 0.30000000000000004. Converting one of these to Double before a calculation
    ''' brings that error back.
    ''' </summary>
    Dim mwst_satz As Decimal
    Dim mwst_satz_rko As Decimal
    Dim mwst_drau As String
    Dim AktuelleKopfzeile As Integer
    Dim nachlass As Decimal

    Dim ichbinzugange As Boolean
    Dim empfängerbank_bez__ As String
    Dim empfängerbank_ort__ As String
    Dim empfängerbank_iban_ As String
    Dim empfängerbank_swift As String

    Dim ab_kname As String
    Dim ab_name1 As String
    Dim ab_name2 As String
    Dim ab_str As String
    Dim ab_lkz As String
    Dim ab_plz As String
    Dim ab_ort As String
    Dim ab_komplett As String
    Dim ab_ust_id As String
    Dim ab_plz__ As String
    Dim ab_tel__ As String
    Dim ab_fax__ As String
    Dim ab_mail_ As String
    Dim ab_glaeubiger_id As String
    Dim ab_ust_ident As String

    Dim ag_adresse As String
    Dim ag_kundennummer As String
    Dim ag_anrede As String
    Dim ag_name1 As String
    Dim ag_name2 As String
    Dim ag_name3 As String
    Dim ag_name4 As String
    Dim ag_str As String
    Dim ag_lkz As String
    Dim ag_plz As String
    Dim ag_ort As String
    Dim ag_fax As String
    Dim ag_tel As String
    Dim ag_mail As String
    Dim ag_mandatsreferenz As String

    Dim pl_adresse As String
    Dim pl_anrede As String
    Dim pl_name1 As String
    Dim pl_name2 As String
    Dim pl_name3 As String
    Dim pl_name4 As String
    Dim pl_str As String
    Dim pl_lkz As String
    Dim pl_plz As String
    Dim pl_ort As String
    Dim rko_kz__ As String
    Dim rko_kost As String
    Dim rko_kobz As String
    Dim rko_sako As String
    Dim rko_btr1 As String
    Dim rko_rtf1 As String
    Dim rko_btr2 As String
    Dim rko_btr3 As String
    Dim rko_btr4 As String
    Dim rko_btr5 As String
    Dim rko_btr6 As String
    Dim rko_btr7 As String
    Dim rko_btr8 As String
    Dim rko_prnr As String
    Dim rko_kubez1 As String
    Dim rko_kubez2 As String
    Dim rko_kubez3 As String
    Dim rko_bl_name As String
    Dim rko_bl_tele As String
    Dim rko_bl_mail As String
    Dim rko_bl_fax As String

    Dim P13_T As String
    Dim P14_T As String

    Dim ART_N As String
    Dim ART_A As String
    Dim ART_T As String
    Dim ART_S As String
    Dim ART_G As String
    Dim ART_O As String
    Dim ART_W As String
    Dim ANG_T As String
    Dim ART_K As String
    Dim ART_B As String
    Dim ART_L As String

    ''' <summary>
    ''' A DataTable can be in only one DataSet at a time. A table that already sits in another
    ''' DataSet must be removed or copied before it is added here, or the Add throws.
    ''' </summary>
    Dim LLDRUCK As DataSet
    Dim LLDesignerAufrufen As Boolean
    ''' <summary>
    ''' Until it is assigned, this holds DateTime.MinValue rather than Nothing.
    ''' </summary>
    Dim AktDatumZeit As DateTime

    Dim dtAnzeige As DataTable
    Dim drAnzeige As DataRow

    Dim drucken_aktiv As Boolean
    Dim verteiler_nr As Integer

    Dim TEZEI As String
    Dim dtRKOPF As DataTable
    Dim dtRPOSI As DataTable
    Dim dtSTEXT As DataTable
    Dim dtUSSUM As DataTable

    Dim kabrk300_anzeige As Boolean

    Dim Pfadname_Briefbogen As String

    ''' <summary>
    ''' These fields belong to the form instance and keep their value between runs. A total added
    ''' into them keeps the earlier sum unless it is set back to zero first.
    ''' </summary>
    Dim SummeAllerRechnungen As Decimal
    Dim AnzahlAllerRechnungen As Integer

    ''' <summary>
    ''' The StringBuilder is only declared here and stays Nothing until an instance is created.
    ''' </summary>
    Dim SBX As StringBuilder
    Dim Barcode As String

    Dim PfadnameMail As String
    Dim PfadnameAnhang As String

    Dim PfadnameMail_Angebot As String
    Dim Betreffzeile_Angebot As String

    ''' <summary>
    ''' Both fields are Nothing until they are assigned, and any member call before that throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim alo As Aloaha_ZUGFeRD.XML
    Dim ZUG As Aloaha_ZUGFeRD.iXML.ZUGFeRD

    Dim ZUGFeRD_Netto As Decimal
    Dim ZUGFeRD_Mwst As Decimal
    Dim ZUGFeRD_Brutto As Decimal
    Dim ZUGFeRD_Erhalten As Decimal
    Dim ZUGFeRD_Nachlass As Decimal
    Dim ZUGFeRD_Anforderung As Decimal
    ''' <summary>
    ''' VB checks integer overflow by default, so counting past 2147483647 throws an
    ''' OverflowException.
    ''' </summary>
    Dim ZUGFeRD_LfdNr As Integer
    ''' <summary>
    ''' Booleans start as False, so a run that never sets this flag reads as not OK.
    ''' </summary>
    Dim ZUGFeRD_OK As Boolean
    Dim dtBESU As DataTable

    Dim dtXRechnung_K As DataTable
    ''' <summary>
    ''' Each row variable may only be added to the table it was created from, _K to dtXRechnung_K
    ''' and _D to dtXRechnung_D.
    ''' </summary>
    Dim drXRechnung_K As DataRow
    Dim dtXRechnung_D As DataTable
    Dim drXRechnung_D As DataRow

    Dim XRechnung_OK As Boolean
    Dim XRechnung_NR As Integer
    Dim RKANZ_AG01 As String

    Dim XR_Leitweg_ID As String
    Dim XR_Bestellnummer As String
    Dim XR_Vertragsnummer As String
    Dim XR_Vertragvom As String
    Dim XR_Ansprechpartner As String
    Dim XR_Telefon As String
    Dim XR_eMail As String
    Dim XR_Ansprechpartner_AG As String
    Dim XR_Telefon_AG As String
    Dim XR_eMail_AG As String

    Dim XR_GP As Decimal
    Dim XR_Netto As Decimal

End Class
#Enable Warning BC42018 ' Narrowing conversion from 'Decimal' to '
#Enable Warning BC42016 ' Impicit conversion from 'Decimal' to '
#Enable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Enable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Enable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Enable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Enable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Enable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Enable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Enable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Enable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Enable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Enable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Enable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
#Enable Warning BC42105 ' Funktion gibt nicht für alle Codepfade einen Wert zurück
