' Declares the state of the KAL350 form, which derives from iBSForm: two ODBC connections, many
' OdbcDataAdapter and DataTable pairs, OdbcCommandBuilder fields for five of those adapters, and a
' large set of strings, counters, flags and Decimal totals. No method here reads or writes these
' fields, so the order of use is not fixed in this code, only the starting state. Fields declared
' with New exist from construction. Every other reference field stays Nothing until assigned, and
' numeric and Boolean fields start at zero and False.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports SP
Imports VB = Microsoft.VisualBasic
Imports BAR.CLI
Imports BAR.ZUS
Imports System.ComponentModel
Imports Ionic.Zip
Imports Infragistics.Documents.Excel
Imports Aloaha_ZUGFeRD.iXML


Imports CL = Aloaha_ZUGFeRD.Cust_LST

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Stays Nothing until assigned, so any code that disposes it has to test it for Nothing first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Private Me_Text As String
    ''' <summary>
    ''' Built at construction, unlike AppFarbe on the next line, which is declared without New.
    ''' </summary>
    Private AppVar As New AppVariable
    Private AppFarbe As AppFarben
    ''' <summary>
    ''' Both connections are created with no connection string, so ConnectionString has to be set
    ''' before Open, and each adapter command needs one of them assigned before it can run.
    ''' </summary>
    Private cnnPGMDBIBS As New OdbcConnection
    Private cnnPGMKAIBS As New OdbcConnection
    Private x_pos As Integer
    Private y_pos As Integer
    ''' <summary>
    ''' Each adapter created with New starts without a SelectCommand, so Fill throws until one is
    ''' set. Each table declared without New is Nothing, and Fill into a Nothing table also throws,
    ''' so a new DataTable must be assigned first.
    ''' </summary>
    Private daGLFIRMA As New OdbcDataAdapter
    Private dtGLFIRMA As DataTable
    Private daGLADBEM As New OdbcDataAdapter
    Private dtGLADBEM As DataTable
    Private daGLADPOST As New OdbcDataAdapter
    Private dtGLADPOST As DataTable
    Private daGLRTFTEXT As New OdbcDataAdapter
    Private dtGLRTFTEXT As DataTable
    Private daFISTAMM As New OdbcDataAdapter
    Private dtFISTAMM As DataTable
    Private daFIBUCH As New OdbcDataAdapter
    Private dtFIBUCH As DataTable
    Private FIBUCHMerker As Boolean
    ''' <summary>
    ''' These tables and rows have no adapter of their own, so they only hold data that is assigned
    ''' to them.
    ''' </summary>
    Private dtFIA As DataTable
    Private drFIA As DataRow
    Private dtFIF As DataTable
    Private drFIF As DataRow
    Private daFIBANK As New OdbcDataAdapter
    Private dtFIBANK As DataTable
    Private daFIFIRMA As New OdbcDataAdapter
    Private dtFIFIRMA As DataTable
    Private daFIEINMAL As New OdbcDataAdapter
    Private dtFIEINMAL As DataTable
    ''' <summary>
    ''' A command builder derives the insert, update and delete commands from its adapter's
    ''' SelectCommand. That query must return a key column, or Update fails for changed and deleted
    ''' rows.
    ''' </summary>
    Private cbFIEINMAL As OdbcCommandBuilder
    Private daFIPERS As New OdbcDataAdapter
    Private dtFIPERS As DataTable
    Private daGLSL_UST As New OdbcDataAdapter
    Private dtGLSL_UST As DataTable
    Private daGLZB As New OdbcDataAdapter
    Private dtGLZB As DataTable
    ''' <summary>
    ''' Three numbered groups, each one Integer and two Decimal fields, matched by the digits 1 to
    ''' 3. All of them start at zero.
    ''' </summary>
    Private glzb_text As String
    Private glzb_tag1 As Integer
    Private glzb_tag2 As Integer
    Private glzb_tag3 As Integer
    Private glzb_pro1 As Decimal
    Private glzb_pro2 As Decimal
    Private glzb_pro3 As Decimal
    Private glzb_erg1 As Decimal
    Private glzb_erg2 As Decimal
    Private glzb_erg3 As Decimal
    Private daKAVOR As New OdbcDataAdapter
    ''' <summary>
    ''' Created at construction, unlike most tables here, so Fill can run at once. Repeated Fill
    ''' calls add rows, or refresh rows with a matching primary key, unless the table is cleared
    ''' first.
    ''' </summary>
    Private dtKAVOR As New DataTable
    Private daKASTEX As New OdbcDataAdapter
    Private dtKASTEX As DataTable
    Private dtTEX As DataTable
    Private daKASBKR As New OdbcDataAdapter
    Private dtKASBKR As DataTable
    ''' <summary>
    ''' Nothing until assigned. Its adapter needs a SelectCommand with a key column before the
    ''' generated commands work.
    ''' </summary>
    Private cbKASBKR As OdbcCommandBuilder
    Private bkr_1 As String
    Private daKABPRO As New OdbcDataAdapter
    ''' <summary>
    ''' Like dtKAVOR, this table exists from construction and keeps earlier rows across Fill calls
    ''' unless cleared.
    ''' </summary>
    Private dtKABPRO As New DataTable
    Private cbKABPRO As OdbcCommandBuilder
    Private daKABPRZ As New OdbcDataAdapter
    Private dtKABPRZ As DataTable
    Private daKABPRA As New OdbcDataAdapter
    Private dtKABPRA As New DataTable
    Private cbKABPRA As OdbcCommandBuilder
    ''' <summary>
    ''' Declared without New, so this adapter is Nothing and any Fill or Update on it throws until
    ''' an adapter is assigned. The same holds for daKABRKO, daKABTL and daKABEKT.
    ''' </summary>
    Private daKABPRN As OdbcDataAdapter
    Private dtKABPRN As DataTable
    Private daKABKTR As New OdbcDataAdapter
    Private dtKABKTR As DataTable
    Private daKABRKO As OdbcDataAdapter
    Private dtKABRKO As DataTable
    Private daKABMEK As New OdbcDataAdapter
    Private dtKABMEK As DataTable
    Private cbKABMEK As OdbcCommandBuilder
    Private daKABMED As New OdbcDataAdapter
    Private dtKABMED As DataTable
    Private daKABKTM As New OdbcDataAdapter
    Private dtKABKTM As DataTable
    Private daKABPOS As New OdbcDataAdapter
    Private dtKABPOS As DataTable
    ''' <summary>
    ''' Holds a reference to a row and is Nothing until one is assigned.
    ''' </summary>
    Private drKABPOS As DataRow
    Private cbKABPOS As OdbcCommandBuilder
    ''' <summary>
    ''' A second adapter and table for the same name suffix. Each has its own SelectCommand and
    ''' rows, so filling one does not change the other.
    ''' </summary>
    Private daKABPOS_1 As New OdbcDataAdapter
    Private dtKABPOS_1 As DataTable
    Private daKABTL As OdbcDataAdapter
    Private dtKABTL As DataTable
    Private daKABEKT As OdbcDataAdapter
    Private dtKABEKT As DataTable
    ''' <summary>
    ''' Created at construction, so rows can be added without first assigning a table.
    ''' </summary>
    Private dtEX As New DataTable
    Private ProjektExcel As String
    Private dtBLASU As DataTable
    Private drBLASU As DataRow
    Private BAUAKTE_PROJEKT As String
    Private P_TRE As Boolean
    Private StartMerker As Boolean
    ''' <summary>
    ''' One string per numbered level from 5 down to 1, plus pos_akt and ind_akt. All start as
    ''' Nothing.
    ''' </summary>
    Private st5_akt As String
    Private st4_akt As String
    Private st3_akt As String
    Private st2_akt As String
    Private st1_akt As String
    Private pos_akt As String
    Private ind_akt As String
    ''' <summary>
    ''' Paired s and t strings for each level from 5 down to 1.
    ''' </summary>
    Private start_s5 As String
    Private start_t5 As String
    Private start_s4 As String
    Private start_t4 As String
    Private start_s3 As String
    Private start_t3 As String
    Private start_s2 As String
    Private start_t2 As String
    Private start_s1 As String
    Private start_t1 As String
    ''' <summary>
    ''' One flag per level, all False until set.
    ''' </summary>
    Private stufe1_fehlt As Boolean
    Private stufe2_fehlt As Boolean
    Private stufe3_fehlt As Boolean
    Private stufe4_fehlt As Boolean
    Private stufe5_fehlt As Boolean
    ''' <summary>
    ''' Decimal keeps base-10 values exactly, so a sum such as 0.1 + 0.2 gives exactly 0.3 here,
    ''' where Double would not.
    ''' </summary>
    Private gp1 As Decimal
    Private gp2 As Decimal
    Private gp3 As Decimal
    Private gp4 As Decimal
    Private gp5 As Decimal
    Private gpn As Decimal
    Private gpm As Decimal
    Private gpb As Decimal
    ''' <summary>
    ''' A vor and neu pair for each of the five gp levels, both zero at construction.
    ''' </summary>
    Private gp1_vor As Decimal
    Private gp1_neu As Decimal
    Private gp2_vor As Decimal
    Private gp2_neu As Decimal
    Private gp3_vor As Decimal
    Private gp3_neu As Decimal
    Private gp4_vor As Decimal
    Private gp4_neu As Decimal
    Private gp5_vor As Decimal
    Private gp5_neu As Decimal
    Private ezn As Decimal
    Private ezb As Decimal
    Private ezs As Decimal
    Private sbr As Decimal
    Private ezm As Decimal
    Private ozn As Decimal
    Private ozb As Decimal
    Private ozm As Decimal
    ''' <summary>
    ''' Zero until assigned, so any division by either rate would throw DivideByZeroException before
    ''' a value is set.
    ''' </summary>
    Private mwst_satz As Decimal
    Private mwst_satz_projekt As Decimal
    Private NLStufe As Decimal
    Private NLStuf2 As Decimal
    Private NLStuf3 As Decimal
    Private NLStuf4 As Decimal
    ''' <summary>
    ''' Integer counters starting at zero.
    ''' </summary>
    Private poanz_merker As Integer
    Private AnzPos As Integer
    Private AnzFeh As Integer
    ''' <summary>
    ''' Nothing until a DataSet is assigned.
    ''' </summary>
    Private LLDRUCK As DataSet
    Private LLDesignerAufrufen As Boolean
    ''' <summary>
    ''' Holds Date.MinValue until assigned.
    ''' </summary>
    Private AktDatumZeit As Date
    Private Verbindung As String
    Private dtAnzeige As DataTable
    Private drAnzeige As DataRow
    Private VT_NDB As String
    ''' <summary>
    ''' These address strings start as Nothing. VB's &amp; operator treats Nothing as an empty
    ''' string, so joining them before assignment yields empty text, whereas calling a method on
    ''' them such as Trim throws.
    ''' </summary>
    Private ab_adres As String
    Private ab_adreo As String
    Private ab_str__ As String
    Private ab_lkz__ As String
    Private ab_plz__ As String
    Private ab_name1 As String
    Private ab_name2 As String
    Private ab_ort__ As String
    Private bh_ort__ As String
    Private pl_ort__ As String
    Private ab_tel__ As String
    Private bh_tel__ As String
    Private pl_tel__ As String
    Private ab_fax__ As String
    Private bh_fax__ As String
    Private pl_fax__ As String
    Private ab_mail_ As String
    Private bh_mail_ As String
    Private pl_mail_ As String
    Private bh_kurz As String
    Private ab_ust_id As String
    Private mail_an As String
    Private pl_name1 As String
    Private pl_name2 As String
    Private pl_str As String
    Private pl_plz As String
    Private pl_lkz As String
    Private pl_ort As String
    Private pl_vorname As String
    Private pl_UST_ID As String
    Private bh_name1 As String
    Private bh_name2 As String
    Private bh_str As String
    Private bh_lkz As String
    Private bh_plz As String
    Private bh_ort As String
    Private bh_spr As String
    Private bh_vorname As String
    Private bh_name3 As String
    Private bh_name4 As String
    Private bh_UST_ID As String
    Private ktr_nr As String
    Private ktr_bez1 As String
    Private ktr_bez2 As String
    Private ktr_bez3 As String
    Private ktr_kdnr As String
    ''' <summary>
    ''' The only Decimal among the ktr fields. The rest are strings.
    ''' </summary>
    Private ktr_proz As Decimal
    Private ktr_na1 As String
    Private ktr_na2 As String
    Private ktr_na3 As String
    Private ktr_na4 As String
    Private ktr_str As String
    Private ktr_lkz As String
    Private ktr_plz As String
    Private ktr_ort As String
    Private b_anfang_merker As String
    Private b_ende_merker As String
    Private DruckenAktiv As Boolean
    ''' <summary>
    ''' Starts at zero until a value is assigned.
    ''' </summary>
    Private verteiler_nr As Integer
    Private Verteiler_Name As String
    Private Verteiler_Drucker As String
    ''' <summary>
    ''' Nothing until assigned. dtVT below is the one table in this group created at construction.
    ''' </summary>
    Private dtKOPF As DataTable
    Private dtPOSI As DataTable
    Private dtPOSI_Q As DataTable
    Private dtSTUS As DataTable
    Private dtPROTO As DataTable
    Private drPROTO As DataRow
    Private dtBLPR As DataTable
    Private drBLPR As DataRow
    Private dtVT As New DataTable
    Private drVT As DataRow
    Private dtFUSS As DataTable
    Private drFUSS As DataRow
    Private letzte_oz As String
    Private TBNummer As String
    Private Text_N As String
    Private Text_A As String
    Private Text_S As String
    Private Text_T As String
    Private Text_B As String
    Private Text_P As String
    Private Text_G As String
    Private Text_K As String
    Private Text_V As String
    ''' <summary>
    ''' BlattMenge is a Decimal. The other Blatt fields are strings.
    ''' </summary>
    Private BlattNummer As String
    Private BlattMenge As Decimal
    Private BlattText_1 As String
    Private BlattText_2 As String
    Private BlattText_3 As String
    Private BlattText_4 As String
    Private BlattText_5 As String
    Private BlattText_6 As String
    Private BlattText_7 As String
    Private BlattText_8 As String
    Private ad_text4 As String
    Private ad_text5 As String
    Private PfadnameMail As String
    Private PfadnameAnhang As String
    ''' <summary>
    ''' Integer fields plus one Decimal, BD_BSU, all starting at zero.
    ''' </summary>
    Private BD_LFD_NR_UEB As Integer
    Private BD_SACHKONTO As Integer
    Private BD_PERSONENKONTO As Integer
    Private BD_SK_AB As Integer
    Private BD_GEW_NR As Integer
    Private BD_UST As Integer
    Private BD_BUTEXT As String
    Private BD_KST As Integer
    Private BD_ZB As Integer
    Private BD_BSU As Decimal
    Private Hole_RN_Merker As Boolean
    Private BuchenExtern As Boolean
    Private PNummer As String
    Private PKubez1 As String
    Private PKubez2 As String
    Private PKubez3 As String
    Private Pfadname_Briefbogen As String
    Private PauschalRechnung As Boolean
    Private ZZWerkTage As Boolean
    Private Anlage_1 As Boolean
    Private Lohnstunden As Decimal
    Private Mittellohn As Decimal
    ''' <summary>
    ''' Both objects from the Aloaha_ZUGFeRD library are Nothing until created, so any member call
    ''' on them before that throws.
    ''' </summary>
    Private alo As Aloaha_ZUGFeRD.XML
    Private ZUG As Aloaha_ZUGFeRD.iXML.ZUGFeRD
    ''' <summary>
    ''' Decimal totals starting at zero. ZUGFeRD_OK starts False.
    ''' </summary>
    Private ZUGFeRD_Netto As Decimal
    Private ZUGFeRD_Mwst As Decimal
    Private ZUGFeRD_Brutto As Decimal
    Private ZUGFeRD_Erhalten As Decimal
    Private ZUGFeRD_Nachlass As Decimal
    Private ZUGFeRD_Anforderung As Decimal
    Private ZUGFeRD_LfdNr As Integer
    Private ZUGFeRD_OK As Boolean
    Private H_ABNR As Integer
    Private BRUNAL_Merker As Boolean
    Private BRUNAL_Text As String
    ''' <summary>
    ''' Summe, Basis and Prozent are strings, not numbers. Arithmetic on them needs a conversion,
    ''' and CDec parses with the current culture's decimal separator.
    ''' </summary>
    Private BRUNAL_Summe As String
    Private BRUNAL_Basis As String
    Private BRUNAL_Prozent As String
    ''' <summary>
    ''' Starts at zero, so any total added into it begins from nothing.
    ''' </summary>
    Private Summe_NEP As Decimal
    Private dtPOS As DataTable
    Private drPOS As DataRow
    Private Zuwachs_Merker As Boolean
    Private Zuwachs_Menge As Decimal
    Private SummeProzent As Decimal
    Private AktuellePosition As Integer
    ''' <summary>
    ''' VB allows the umlaut in these identifiers, so they must be referenced with exactly this
    ''' spelling.
    ''' </summary>
    Private empfängerbank_bez__ As String
    Private empfängerbank_ort__ As String
    Private empfängerbank_iban_ As String
    Private empfängerbank_swift As String
    ''' <summary>
    ''' Tables and rows that stay Nothing until assigned.
    ''' </summary>
    Private dtXRechnung_K As DataTable
    Private drXRechnung_K As DataRow
    Private dtXRechnung_D As DataTable
    Private drXRechnung_D As DataRow
    ''' <summary>
    ''' XRechnung_OK starts False and XRechnung_NR starts at zero.
    ''' </summary>
    Private XRechnung_OK As Boolean
    Private XRechnung_NR As Integer
    ''' <summary>
    ''' String fields that stay Nothing until set. XR_GP, XR_Netto and XR_UST_Satz further down are
    ''' Decimal.
    ''' </summary>
    Private XR_Leitweg_ID As String
    Private XR_Bestellnummer As String
    Private XR_Vertragsnummer As String
    Private XR_Vertragvom As String
    Private XR_Ansprechpartner As String
    Private XR_Telefon As String
    Private XR_eMail As String
    Private XR_Ansprechpartner_AG As String
    Private XR_Telefon_AG As String
    Private XR_eMail_AG As String
    Private XR_GP As Decimal
    Private XR_Netto As Decimal
    Private XR_PDF_Datei As String
    Private XR_PDF_ohneL As String
    Private XR_UST_Satz As Decimal
    Private XR_DB_Name As String
    Private XR_DB_Strasse As String
    Private XR_DB_PLZ As String
    Private XR_DB_Ort As String
    Private XR_DB_BST As String
    Private XR_DB_KNR As String
    Private XR_DB_STNR As String
    Private XR_DB_HRNR As String
    Private XR_DB_VON As String
    Private XR_DB_BIS As String
    Private XR_Bemerkung As String
    ''' <summary>
    ''' Eighteen Decimals in a grid. The prefixes EZ, SK and OZ combine with the suffixes 16 and 19,
    ''' and each combination has NE, MW and BR fields, giving 3 × 2 × 3 = 18.
    ''' </summary>
    Private BAR_EZ_NE_16 As Decimal
    Private BAR_EZ_MW_16 As Decimal
    Private BAR_EZ_BR_16 As Decimal
    Private BAR_EZ_NE_19 As Decimal
    Private BAR_EZ_MW_19 As Decimal
    Private BAR_EZ_BR_19 As Decimal
    Private BAR_SK_NE_16 As Decimal
    Private BAR_SK_MW_16 As Decimal
    Private BAR_SK_BR_16 As Decimal
    Private BAR_SK_NE_19 As Decimal
    Private BAR_SK_MW_19 As Decimal
    Private BAR_SK_BR_19 As Decimal
    Private BAR_OZ_NE_16 As Decimal
    Private BAR_OZ_MW_16 As Decimal
    Private BAR_OZ_BR_16 As Decimal
    Private BAR_OZ_NE_19 As Decimal
    Private BAR_OZ_MW_19 As Decimal
    Private BAR_OZ_BR_19 As Decimal
    Private mwst_satz_eh As Decimal
    ''' <summary>
    ''' Two groups, EZ and FO, each with Brutto, MWST and Netto Decimals starting at zero.
    ''' </summary>
    Private Fibuch_EZ_Brutto As Decimal
    Private Fibuch_EZ_MWST As Decimal
    Private Fibuch_EZ_Netto As Decimal
    Private Fibuch_FO_Brutto As Decimal
    Private Fibuch_FO_MWST As Decimal
    Private Fibuch_FO_Netto As Decimal
    Private LST_Komplett As String
    ''' <summary>
    ''' False until set, like the other Boolean fields.
    ''' </summary>
    Private NEP_Position As Boolean
    Private PFAD_F1MAL As String
    Private Länder_KZ As String

End Class
