' Declares the state of a form derived from iBSForm: the controls the form designer places on it,
' and the data-access and working fields its methods share. Controls are Friend WithEvents, so
' handlers bind to them by Handles clauses. The data layer is two ODBC connections plus sets of
' adapter, table and command-builder fields. Some adapters and tables are created at construction,
' and the rest stay Nothing until assigned. The other fields are flags, counters, saved old and
' new values, level numbers and colour components kept at class level so they persist between
' event handlers. Every field starts at its type's default unless it is initialised on its own
' line.
Imports System.Data.Odbc

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinProgressBar

Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one detaches every
    ''' Handles-bound method from the old instance and attaches it to the new one; assigning Nothing
    ''' leaves the handlers unattached.
    ''' </summary>
    Friend WithEvents ToolStripSeparator96 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsf_KABZG111 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator97 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator98 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_LK As System.Windows.Forms.ToolStripButton
    Friend WithEvents tss_LK As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_VERDI_KA1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator99 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KABPO113P As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator100 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator101 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_EKSAM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EKSAM_Panel As System.Windows.Forms.Panel
    Friend WithEvents EKSAM As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents tsm_PNP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator102 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_INFO_I As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator103 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Valnolio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator104 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Miberen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Fenrivia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator105 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Galdavel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator106 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KAANZ_ES1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KAANZ_EK1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KAANZ_EKS As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KAANZ_EK9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KAANZ_EK8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KAANZ_EK7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KAANZ_EK6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KAANZ_EK5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KAANZ_EK4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KAANZ_EK3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KAANZ_EK2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_GW As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents tsm_OZ2_MGW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator108 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator109 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KAANZ_OEP As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KAANZ_MEP As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents KAANZ_AOZ As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents B_ANZ_ED As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents SUPOS As CYLARIA.ENTW.iBS.iBSuComboEditor
    Friend WithEvents tsm_F As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FIANZ As CYLARIA.ENTW.iBS.iBSuGrid

    ''' <summary>
    ''' Dim at class level makes a field Private, so these fields are visible only inside this
    ''' class, unlike the Friend controls above.
    ''' </summary>
    Dim Me_Text As String
    ''' <summary>
    ''' The X_ fields and the X_LT113 field are object references declared without New, so each is
    ''' Nothing until assigned, and any member access before that throws NullReferenceException.
    ''' </summary>
    Dim X_KABEX215 As KABEX215
    ''' <summary>
    ''' KALK_OZ is the only member here declared Public; since the class itself is Friend, it is
    ''' still reachable only from within the same assembly.
    ''' </summary>
    Public KALK_OZ As String
    Dim X_KABPO113 As KABPO113
    Dim X_KABLM215 As KABLM215
    Dim X_KABLT215 As KABLT215
    Dim X_KABLG215 As KABLG215
    Dim X_KABLL215 As KABLL215
    Dim X_KABAL220 As KABAL220
    Dim X_POSUCH As POSUCH
    Dim X_LT113 As KABLT113
    Dim AppVar As AppVariable
    Dim AppFarbe As AppFarben

    ''' <summary>
    ''' Both connections are created at construction but closed and without a connection string.
    ''' OdbcDataAdapter.Fill and Update open a closed connection themselves and close it afterwards,
    ''' but leave an already open connection open.
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection
    Dim cnnPGMKAIBS As New OdbcConnection

    Dim KeineEvents As Boolean

    '********************************************************************
    ' Für Kopfdaten
    Dim daKAVOR As New OdbcDataAdapter  'Auftragsdaten
    ''' <summary>
    ''' dtKAVOR is created with New, while dtGLME and most tables below are not; passing a Nothing
    ''' table to OdbcDataAdapter.Fill raises ArgumentNullException, so such a table must be assigned
    ''' before it is filled.
    ''' </summary>
    Dim dtKAVOR As New DataTable
    ''' <summary>
    ''' daGLME, unlike daKAVOR above it, has no New and is Nothing until assigned.
    ''' </summary>
    Dim daGLME As OdbcDataAdapter   'Masseinheiten
    Dim dtGLME As DataTable
    'Stamm-Daten
    Dim daKASKAT As New OdbcDataAdapter    'Katalog
    Dim dtKASKAT As DataTable
    Dim daKASGEW As New OdbcDataAdapter    'Gewerke
    Dim dtKASGEW As DataTable
    Dim daKABPRO As New OdbcDataAdapter    'Projekt
    Dim dtKABPRO As DataTable
    Dim daKABPRZ As New OdbcDataAdapter    'Projektzellen
    Dim dtKABPRZ As DataTable
    ''' <summary>
    ''' An OdbcCommandBuilder bound to an adapter derives that adapter's Insert, Update and Delete
    ''' commands from its single-table SelectCommand, and that select has to return a primary key or
    ''' unique column for Update and Delete to be generated.
    ''' </summary>
    Dim cbKABPRZ As OdbcCommandBuilder
    'Aufbau
    Dim daKABPOS As New OdbcDataAdapter    'alle Ozs in Ka gleich welche stufe
    Dim daKABPOS_STUFE As New OdbcDataAdapter    'alle Ozs in Ka je stufe (1,2,3,4,5)
    Dim dtKABPOS As DataTable
    Dim dtKABPOS_STUFE As DataTable
    Dim cbKABPOS As OdbcCommandBuilder
    Dim daKABPO1 As New OdbcDataAdapter
    Dim dtKABPO1 As DataTable          'Positionen
    Dim cbKABPO1 As OdbcCommandBuilder
    ''' <summary>
    ''' daKABPOS_ALL, daKABPOS_1 and daKABPOS_REF are declared without New, unlike the adapters
    ''' around them, so each is Nothing until assigned.
    ''' </summary>
    Dim daKABPOS_ALL As OdbcDataAdapter
    Dim dtKABPOS_ALL As DataTable      'ALLE Ozs in Ka
    Dim daKABPOS_1 As OdbcDataAdapter
    Dim dtKABPOS_1 As DataTable        'GPs
    Dim daKABPOV As New OdbcDataAdapter
    Dim dtKABPOV As DataTable          'Vorlagepositionen
    Dim cbKABPOV As OdbcCommandBuilder
    Dim daKABPON As New OdbcDataAdapter
    Dim dtKABPOA1 As DataTable
    Dim daKABPOA1 As New OdbcDataAdapter
    Dim dtKABPON As DataTable          'Notizen
    Dim cbKABPON As OdbcCommandBuilder
    Dim daKABPOS_REF As OdbcDataAdapter
    Dim dtKABPOS_REF As DataTable
    Dim daKABTL As New OdbcDataAdapter     'App-Stamm
    Dim dtKABTL As DataTable
    Dim cbKABTL As OdbcCommandBuilder
    Dim daKABEKT As New OdbcDataAdapter    'EKT
    Dim dtKABEKT As DataTable
    Dim cbKABEKT As OdbcCommandBuilder
    Dim BAUAKTE_PROJEKT As String
    Dim EKT_ANZ As Integer
    Dim StartMerker As Boolean
    Dim StartMerke1 As Boolean
    Dim StartBatch As Boolean
    Dim BatchMeldung As String
    Dim DranzMerker As Boolean
    Dim P_SORT As String
    Dim P_TREE As Boolean
    Dim P_NEP_ALT As String
    Dim PruefenAus As Boolean
    Dim EKTAnzeige As Boolean
    Dim mima_stamm As Boolean
    Dim ExpandStamm As Boolean
    Dim HITS As Integer
    ''' <summary>
    ''' Decimal stores base-ten fractions exactly, so an amount such as 0.10 held in both an alt and
    ''' a neu field is bit-for-bit equal; all four fields start at 0.
    ''' </summary>
    Dim ep_ziel_alt As Decimal      'Kopfdaten, Minimum-Wert
    Dim ep_ziel_neu As Decimal      'Kopfdaten, Minimum-Wert
    Dim ep_kalk_alt As Decimal      'Kopfdaten, Kalkulationswert
    Dim ep_kalk_neu As Decimal      'Kopfdaten, Kalkulationswert
    ''' <summary>
    ''' Although its name reads like a flag, this is a String, so it starts as Nothing rather than
    ''' False.
    ''' </summary>
    Dim noch_nicht_gespeichert As String
    Dim KAFI As String
    Dim X_POS As Integer
    Dim Y_POS As Integer
    Dim PR_GES_H As Decimal
    Dim PR_GES_B As Decimal
    Dim OZ_GES_H As Decimal
    Dim OZ_GES_B As Decimal
    Dim OZ_EIN_H As Decimal
    Dim OZ_EIN_B As Decimal
    '       2013-03-19
    Dim TL_KOX_G As Decimal         'Grundkosten aus Lohn-/Geräte-/Material-/Nachauftragskostenart je MA,GE,LO,ST,SU

    '       Bedingten Prüfen nach Mengenänderung:
    Dim rltre As Boolean

    '********************************************************************
    '********************************************************************
    '              2012-11-20  - REF_Dim-Konstante-SST
    Dim REF_OZST5 As Integer
    ''' <summary>
    ''' The REF_ integers and strings come in matched names (REF_OZST5 with REF_ST5 down to
    ''' REF_OZST1 with REF_ST1, then REF_OZPOS with REF_POS and REF_OZIND with REF_IND); each
    ''' integer starts at 0 and each string at Nothing.
    ''' </summary>
    Dim REF_OZST4 As Integer
    Dim REF_OZST3 As Integer
    Dim REF_OZST2 As Integer
    Dim REF_OZST1 As Integer
    Dim REF_OZPOS As Integer
    Dim REF_OZIND As Integer
    Dim REF_DROZ As String
    Dim REF_SAUS As String
    Dim REF_SSTU As String
    Dim REF_ST5 As String
    Dim REF_ST4 As String
    Dim REF_ST3 As String
    Dim REF_ST2 As String
    Dim REF_ST1 As String
    Dim REF_POS As String
    Dim REF_IND As String
    Dim oz_ref As String
    '********************************************************************
    Dim keydata As Keys
    ''' <summary>
    ''' keydata, declared just above, is a Keys enum and so starts as Keys.None, value 0.
    ''' </summary>
    Dim AKT_FELD As String

    Dim TLEKTFeld As String
    Dim OZZuLetzt As String

    Dim uk_tl As String
    Dim uk_ma As String
    Dim uk_ge As String
    Dim uk_lo As String

    '********************************************************************
    Dim daKASMAT As New OdbcDataAdapter    'Las VIEWS aus dem UP
    Dim dtKASMAT As DataTable
    Dim daKASMAT_ALL As New OdbcDataAdapter    'Last VIEWS aus dem UP
    Dim dtKASMAT_ALL As DataTable
    ''' <summary>
    ''' This block's shape, two Boolean flags, five level integers and a counter, recurs for the lo,
    ''' ge and tl prefixes below; all start False or 0.
    ''' </summary>
    Dim matre As Boolean
    Dim magru As Boolean
    Dim mast1 As Integer
    Dim mast2 As Integer
    Dim mast3 As Integer
    Dim mast4 As Integer
    Dim mast5 As Integer
    Dim mazae As Integer
    '********************************************************************
    Dim daKASLON As New OdbcDataAdapter    'Las VIEWS aus dem UP
    Dim dtKASLON As DataTable
    Dim daKASLON_ALL As New OdbcDataAdapter    'Last VIEWS aus dem UP
    Dim dtKASLON_ALL As DataTable
    Dim lotre As Boolean
    Dim logru As Boolean
    Dim lost1 As Integer
    Dim lost2 As Integer
    Dim lost3 As Integer
    Dim lost4 As Integer
    Dim lost5 As Integer
    Dim lozae As Integer
    '********************************************************************
    Dim daKASGER As New OdbcDataAdapter    'Las VIEWS aus dem UP
    Dim dtKASGER As DataTable
    Dim daKASGER_ALL As New OdbcDataAdapter    'Last VIEWS aus dem UP
    Dim dtKASGER_ALL As DataTable
    Dim getre As Boolean
    Dim gegru As Boolean
    Dim gest1 As Integer
    Dim gest2 As Integer
    Dim gest3 As Integer
    Dim gest4 As Integer
    Dim gest5 As Integer
    ''' <summary>
    ''' ge_nr and the three Decimal fields gesuh, gesuk and gesup exist only in the ge block and
    ''' have no counterpart in the ma, lo or tl blocks.
    ''' </summary>
    Dim ge_nr As String
    Dim gezae As Integer
    Dim gesuh As Decimal
    Dim gesuk As Decimal
    Dim gesup As Decimal
    '********************************************************************
    Dim daKASTL As New OdbcDataAdapter     '        U  P     L    OP      STAMM
    Dim dtKASTL As DataTable
    ''' <summary>
    ''' cbKASTL and cbKASEKT below are declared without New, so no commands are generated for
    ''' daKASTL or daKASEKT until a builder is created for them.
    ''' </summary>
    Dim cbKASTL As OdbcCommandBuilder
    Dim daKASTL_ALL As New OdbcDataAdapter         'U  P     lastVIEWS aus UP
    Dim dtKASTL_ALL As DataTable
    '********************************************************************
    Dim daKASEKT As New OdbcDataAdapter    'U  P  L     EK-Komponenten / TL
    Dim dtKASEKT As DataTable
    Dim cbKASEKT As OdbcCommandBuilder
    '********************************************************************
    Dim tltre As Boolean
    Dim tlgru As Boolean
    Dim tlst1 As Integer
    Dim tlst2 As Integer
    Dim tlst3 As Integer
    Dim tlst4 As Integer
    Dim tlst5 As Integer
    Dim tlzae As Integer
    '********************************************************************
    Dim PROREF(9) As String
    ''' <summary>
    ''' PROREF on the line above is allocated at construction with upper bound 9, so indices 0
    ''' through 9 are valid and index 10 raises IndexOutOfRangeException.
    ''' </summary>
    Dim PROZUF() As String
    Dim tl_fak As Decimal
    Dim tl_lei As Decimal
    Dim stamm_art As String
    Dim stamm_art_alt As String
    Dim stamm_snr_alt As String
    Dim stamm_anz As String
    ''' <summary>
    ''' LetzteKostenart is initialised in its declaration, so it holds an empty string rather than
    ''' Nothing from construction on.
    ''' </summary>
    Dim LetzteKostenart As String = ""
    Dim speichern_aktiv As Boolean
    Dim kopieren_aktiv As Boolean
    Dim NichtsMachen As Boolean
    Dim schon_da As Boolean
    Dim ka_gruppe As String

    Dim notiz_nicht_da As Boolean
    Dim rsplit_hl4 As Integer
    Dim art_g As String
    Dim art_m As String
    Dim art_l As String
    '********************************************************************
    Dim anz_tl As Boolean
    Dim WieVorPos As String
    '********************************************************************
    Dim TLANZ_V As System.Drawing.Color
    Dim TLANZ_VR As Integer
    Dim TLANZ_VG As Integer
    Dim TLANZ_VB As Integer
    ''' <summary>
    ''' Color is a structure, so TLANZ_V, TLANZ_H, EKANZ_V and EKANZ_H start as Color.Empty rather
    ''' than Nothing, and their integer companions start at 0.
    ''' </summary>
    Dim TLANZ_H As System.Drawing.Color
    Dim TLANZ_HR As Integer
    Dim TLANZ_HG As Integer
    Dim TLANZ_HB As Integer
    Dim EKANZ_V As System.Drawing.Color
    Dim EKANZ_VR As Integer
    Dim EKANZ_VG As Integer
    Dim EKANZ_VB As Integer
    Dim EKANZ_H As System.Drawing.Color
    Dim EKANZ_HR As Integer
    Dim EKANZ_HG As Integer
    Dim EKANZ_hB As Integer
    '********************************************************************
    Dim STA_FAR As Boolean   'ENTSCHEIDUNG: Farbe STA - invers - ja/nein

    Dim EN220_HR As Integer
    Dim EN220_HG As Integer
    Dim EN220_HB As Integer
    '********************************************************************
    '********************************************************************

    Dim ozanz_zh As Integer

    ''' <summary>
    ''' DS_MA and DS_TL are created at construction and hold no tables until some are added.
    ''' </summary>
    Dim DS_MA As New DataSet
    Dim DS_TL As New DataSet

    Dim RSplitter_HMI As Integer
    Dim Rsplitter_VRE As Integer
    Dim Rsplitter_TLEIN As Integer

    Dim FaktorAktuell As String
    Dim LeistungAktuell As String

    ''' <summary>
    ''' dtPROTO has no New; a DataRow such as drPROTO can only be made through a table's NewRow,
    ''' which gives the row that table's columns.
    ''' </summary>
    Dim dtPROTO As DataTable
    Dim drPROTO As DataRow

    Dim SDARechenart As String
    Dim FolgeTL As String


    Dim AufMitMA As Boolean

    Dim AufsetzenMit_TL As String
    Dim AufsetzenMit_EKT As String
    Dim AufsetzenMit_STA As String

    Dim OZAlt As String     'für OZ1 merken ...

    '********************************************************************
    'für Übersichten nach SR350
    Dim k1_bez As String
    ''' <summary>
    ''' The k fields form nine parallel slots in four groups: bez strings, a Decimal (k1_mlb for
    ''' slot 1, k2_bfa to k9_bfa for slots 2 to 9), mfa strings and mls strings; strings start
    ''' Nothing and Decimals 0.
    ''' </summary>
    Dim k2_bez As String
    Dim k3_bez As String
    Dim k4_bez As String
    Dim k5_bez As String
    Dim k6_bez As String
    Dim k7_bez As String
    Dim k8_bez As String
    Dim k9_bez As String

    Dim k1_mlb As Decimal
    Dim k2_bfa As Decimal
    Dim k3_bfa As Decimal
    Dim k4_bfa As Decimal
    Dim k5_bfa As Decimal
    Dim k6_bfa As Decimal
    Dim k7_bfa As Decimal
    Dim k8_bfa As Decimal
    Dim k9_bfa As Decimal

    Dim k1_mfa As String
    Dim k2_mfa As String
    Dim k3_mfa As String
    Dim k4_mfa As String
    Dim k5_mfa As String
    Dim k6_mfa As String
    Dim k7_mfa As String
    Dim k8_mfa As String
    Dim k9_mfa As String

    Dim k1_mls As String
    Dim k2_mls As String
    Dim k3_mls As String
    Dim k4_mls As String
    Dim k5_mls As String
    Dim k6_mls As String
    Dim k7_mls As String
    Dim k8_mls As String
    Dim k9_mls As String

    '********************************************************************
    Dim LVMNotiz As Boolean
    ''' <summary>
    ''' LVMNotiz and VAMNotiz, like LVMNotiz above, start False, and NotizOrg starts as Nothing.
    ''' </summary>
    Dim VAMNotiz As Boolean
    Dim NotizOrg As String

    Dim TLOrg As Decimal    '! TL des Artikels


    '********************************************************************
    Dim NMW_15082017 As Boolean
    ''' <summary>
    ''' Korrekturfaktor starts at 0, so any product with it before an assignment is 0, for example
    ''' 12.5 × 0 = 0.
    ''' </summary>
    Dim Korrekturfaktor As Decimal
    '********************************************************************

    '********************************************************************
    Dim EKSAM_KA As String

    '********************************************************************
    Dim dtPROVAR As New DataTable
    ''' <summary>
    ''' dtPROVAR and dtGW are created empty with no columns, while drPROVAR and drGW stay Nothing
    ''' until assigned.
    ''' </summary>
    Dim drPROVAR As DataRow
    Dim dtGW As New DataTable
    Dim drGW As DataRow
    ''' <summary>
    ''' GWNR is Nothing until it is sized or assigned, the same as PROZUF.
    ''' </summary>
    Dim GWNR() As String
    ''' <summary>
    ''' NichtsMachen_GW is a separate Boolean from NichtsMachen; each starts False, and setting one
    ''' does not change the other.
    ''' </summary>
    Dim NichtsMachen_GW As Boolean

    ''' <summary>
    ''' A DataView shows its table's rows live, filtered and sorted by its own settings; dvPOS,
    ''' dtPOS and drPOS are all Nothing until assigned.
    ''' </summary>
    Dim dtPOS As DataTable
    Dim drPOS As DataRow
    Dim dvPOS As DataView


    ''' <summary>
    ''' Altetro_gkos is a Decimal and starts at 0.
    ''' </summary>
    Dim Altetro_gkos As Decimal

End Class
