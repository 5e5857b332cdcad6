' Declares the state of a Windows Forms dialog used when importing an XML file into database
' tables. Most of it is fields: header text boxes and labels, an XmlDocument with parameter
' elements, flags and counters for reading phases and five outline levels, text buffers,
' position-type labels, length limits, and paired Oracle and ODBC adapters that share one
' DataTable each. Field initializers run before the constructor body, so every builder, element
' and adapter object created inline exists before InitializeComponent builds the controls.
' IniLesen reads INI values in managed code, while IniSchreiben writes them through a native
' kernel32 call.
Option Explicit On
Option Strict Off
Imports System.ComponentModel

Imports System.Data
Imports System.Text
Imports System.IO
Imports System.Globalization.CultureInfo
Imports System.Environment
Imports System.EventArgs
Imports System.Object
Imports System.Xml
Imports System.Xml.XPath
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.OracleClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_jalrinex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container that InitializeComponent can register components in; Dispose releases it only when
    ''' disposing is True.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets Handles clauses on this form subscribe to these controls' events; assigning
    ''' a new control to a field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tb_version As System.Windows.Forms.TextBox
    Friend WithEvents tb_date As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Tb_time As System.Windows.Forms.TextBox
    Friend WithEvents tb_we As System.Windows.Forms.TextBox
    Friend WithEvents tb_proj_bez As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tb_proj_kuerzel As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tb_BoQ_Art As System.Windows.Forms.TextBox
    Friend WithEvents tb_BoQ_Name As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tb_MWST As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tb_Version_vom As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tb_pfad As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmd_suchen As System.Windows.Forms.Button
    Friend WithEvents Dialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tb_stufen As System.Windows.Forms.TextBox
    Friend WithEvents bt_jalrinex_info As System.Windows.Forms.Button
    Friend WithEvents bt_hardcopy As System.Windows.Forms.Button
    Friend WithEvents tb_firma As System.Windows.Forms.TextBox
    Friend WithEvents lb_firma As System.Windows.Forms.Label
    Friend WithEvents tb_projekt_nummer As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents tb_vorlauf As System.Windows.Forms.TextBox
    Friend WithEvents Tb_submissions_zeit As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tb_submissions_datum As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tb_posart As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents bt_close As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents tb_cat As System.Windows.Forms.TextBox
    Friend WithEvents tb_Vergabenummer As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents tb_oz As System.Windows.Forms.TextBox
    Friend WithEvents lb_oz As System.Windows.Forms.Label
    Friend WithEvents LB_Zeile As System.Windows.Forms.Label

    'Groups 3 bis 5 	Projekt-Kopfdaten - 2 255-Byte Einheiten 
    ' Text1 - Länge 04 	Abschnitt 02b01 DP 83 und 81 	Feld 243 	
    ' Text2 - Länge 11 	Abschnitt 02b14 DP 84 	Feld 256 	
    Public name_exe As String = "Gaeb2000-import"
    ' xml - übergabe Datei mit Parameterliste
    Dim XmlG2000Vorlauf As New XmlDocument
    ''' <summary>
    ''' Holds no node until code assigns one, so it is Nothing after construction.
    ''' </summary>
    Dim XmlG2000node As XmlNode

    ''' <summary>
    ''' Field initializers run in declaration order, so XmlG2000Vorlauf must stay above these lines;
    ''' if it were moved below, CreateElement would be called on Nothing and construction would
    ''' throw. The elements belong to that document but are not attached to any parent until they
    ''' are appended.
    ''' </summary>
    Dim xml_jalrinex_pfad_element As XmlElement = XmlG2000Vorlauf.CreateElement("Pfadname-Gaeb2000XML-Datei")
    Dim xml_jalrinex_firma_element As XmlElement = XmlG2000Vorlauf.CreateElement("Firma")
    Dim xml_jalrinex_projekt_element As XmlElement = XmlG2000Vorlauf.CreateElement("Projekt")
    Dim xml_jalrinex_benutzer_element As XmlElement = XmlG2000Vorlauf.CreateElement("Benutzer")
    Dim xml_jalrinex_asn_pfad_element As XmlElement = XmlG2000Vorlauf.CreateElement("ASN-File")
    Dim xml_jalrinex_optionen_element As XmlElement = XmlG2000Vorlauf.CreateElement("Optionen")

    ''' <summary>
    ''' Declared without initializers, so each text node is Nothing until it is created and
    ''' assigned.
    ''' </summary>
    Dim xml_g2000pfad_text As XmlText
    Dim xml_g2000firma_text As XmlText
    Dim xml_g2000projekt_text As XmlText
    Dim xml_g2000benutzer_text As XmlText
    Dim xml_g2000asn_pfad_text As XmlText
    Dim xml_g2000optionen_text As XmlText

    ''' <summary>
    ''' Three test switches: only g2000test_proto starts True, and the update and write switches
    ''' start False.
    ''' </summary>
    Dim g2000test_update As Boolean = False
    Dim g2000test_proto As Boolean = True
    Dim g2000test_schreiben As Boolean = False
    ''' <summary>
    ''' With Option Strict Off, the Date returned by Now is converted to a String using the current
    ''' culture at the moment the form object is constructed.
    ''' </summary>
    Dim g2000test_jetzt As String = Now
    ''' <summary>
    ''' Public and without a default, so it is Nothing until a caller or code in the class sets it.
    ''' </summary>
    Public jalrinex_ini_Pfad As String

    ''' <summary>
    ''' Fixed absolute default location, kept until the public field is overwritten.
    ''' </summary>
    Public BAR_ASN_Pfad As String = "c:\tellerio\tellerio\ka\bar_nb.asn"
    Private jalrinex_ok As Boolean = False
    ''' <summary>
    ''' Set at construction as a constant date value and not changed by the code shown.
    ''' </summary>
    Private zalravo_version_datum As Date = New Date(2014, 4, 11)

    ''' <summary>
    ''' GetCommandLineArgs puts the program path at index 0, so real arguments start at index 1; a
    ''' length of 1 means no arguments were given.
    ''' </summary>
    Public arguments() As String = System.Environment.GetCommandLineArgs()

    ''' <summary>
    ''' Nothing by default, unlike jalrinex_Pfad, which already holds a fixed default file path.
    ''' </summary>
    Public test_jalrinex_Pfad As String = Nothing
    Public jalrinex_Pfad As String = "S:\tellerio_knd\veldatra\test.x83"
    Public gezippt As Boolean = False
    ''' <summary>
    ''' Starts True even though jalrinex_Pfad already has a default value.
    ''' </summary>
    Public jalrinex_Pfad_fehlt As Boolean = True
    ''' <summary>
    ''' The help path starts empty; the StreamWriter is Nothing and jalrinex_optionen_help_da is
    ''' False until a writer is opened.
    ''' </summary>
    Public jalrinex_optionen_help_pfad As String = ""
    Private jalrinex_optionen_help As StreamWriter
    Private jalrinex_optionen_help_da As Boolean = False
    ''' <summary>
    ''' Parameter counter starting at 0.
    ''' </summary>
    Private jalrinex_param_nr As Integer = 0

    ''' <summary>
    ''' A second XmlDocument, separate from XmlG2000Vorlauf; nodes created by one document cannot be
    ''' appended to the other without ImportNode.
    ''' </summary>
    Dim xdoc As New Xml.XmlDocument
    ' phase 0 bis 3 
    Public phase_name As String

    ''' <summary>
    ''' phase, depth and phase_alt all start at 0; phasen starts at the EINLESEphase.PH_GAEB member.
    ''' </summary>
    Public phase As Integer = 0
    Public depth As Integer = 0
    Public phase_alt As Integer = 0
    Dim phasen As EINLESEphase = EINLESEphase.PH_GAEB

    ' ueberlese Tiefe
    Dim name_phase1 As String
    ''' <summary>
    ''' One declaration gives both names the Integer type, and both start at 0.
    ''' </summary>
    Dim ueberlesen_tiefe, xxx As Integer
    Dim ueberlesen As Boolean = False

    Dim pos_lv_menge_DA As Boolean = False
    Dim grid_exists As Boolean = False
    Dim element As String
    Dim tr_langtext As Boolean = False
    ''' <summary>
    ''' A one-character string literal assigned to Char; here that gives the asterisk character.
    ''' </summary>
    Private p_S As Char = "*"
    Private abbruch As Boolean = False

    Dim ohne_pos As Boolean = False
    Dim tr_text_len As Boolean = True
    ''' <summary>
    ''' Public line counter starting at 0, while the private Zeile field below starts at 1.
    ''' </summary>
    Public ZEILEN_NR As Integer = 0
    Dim zeile_oz As Integer
    Dim deb_zeile As Boolean = False
    Dim deb_kabpos_schreiben As Boolean = False

    ' Stufen Struktur
    Dim stufen_topdown As Boolean = True
    ''' <summary>
    ''' Level count starting at 0; tab_stufen is Nothing until a DataTable is assigned.
    ''' </summary>
    Dim stufen As Integer = 0
    Dim tab_stufen As DataTable
    Public stufe_kurztext_texte As New System.Text.StringBuilder
    Public stufe_langtext_texte As New System.Text.StringBuilder

    ''' <summary>
    ''' In VB the bound 5 is the upper index, so this array has six slots, 0 to 5, one for each of
    ''' levels 1 to 5 plus an index 0 slot.
    ''' </summary>
    Dim stufen_anzahl(5) As Integer
    Dim tiefe As Integer = 0

    ''' <summary>
    ''' Each of the five levels has the same group of fields: a code string, a changed flag starting
    ''' False, and short-text and long-text builders created empty at construction. Level 2's code
    ''' field is named _stufe2.
    ''' </summary>
    Public stufe1 As String
    Dim ch_stufe1 As Boolean = False
    Public stufe1_kurztext_texte As New System.Text.StringBuilder
    Public stufe1_langtext_texte As New System.Text.StringBuilder

    Public _stufe2 As String

    Dim ch_stufe2 As Boolean = False
    Public stufe2_kurztext_texte As New System.Text.StringBuilder
    Public stufe2_langtext_texte As New System.Text.StringBuilder

    Public stufe3 As String
    Dim ch_stufe3 As Boolean = False
    Public stufe3_kurztext_texte As New System.Text.StringBuilder
    Public stufe3_langtext_texte As New System.Text.StringBuilder

    Public stufe4 As String
    Dim ch_stufe4 As Boolean = False
    Public stufe4_kurztext_texte As New System.Text.StringBuilder
    Public stufe4_langtext_texte As New System.Text.StringBuilder

    Public stufe5 As String
    Dim ch_stufe5 As Boolean = False
    Public stufe5_kurztext_texte As New System.Text.StringBuilder
    Public stufe5_langtext_texte As New System.Text.StringBuilder


    ''' <summary>
    ''' position and index are Nothing until assigned; OZ_index starts at 0.
    ''' </summary>
    Public position As String
    Public index As String
    Dim OZ_index As Integer = 0
    Dim stufen_lesen As Integer
    ''' <summary>
    ''' LCID 1031 is the de-DE culture, so numbers formatted or parsed with it use a comma as the
    ''' decimal separator: 1234.5 is written as 1234,5.
    ''' </summary>
    Public cult_DE As New System.Globalization.CultureInfo(1031)
    Public firma As Integer = 98
    Public _nummer As String = ""
    ''' <summary>
    ''' Captured once when the form instance is constructed, not when any later step starts;
    ''' schreiben and warten have no value until they are assigned.
    ''' </summary>
    Public beginn As DateTime = Now
    Public schreiben As DateTime
    Public warten As TimeSpan
    Dim xml_lesen As TimeSpan
    ''' <summary>
    ''' Default user name, used until the public field is replaced.
    ''' </summary>
    Public benutzer As String = "mustermann"
    Public vorlaufdaten As String
    'rtf laden Handling
    Dim rtf_ok As Boolean = False
    Dim zalravo_ini_Pfad As String

    Dim ohne_rtf As Boolean = True


    ''' <summary>
    ''' RTF test switches, all False. rtf_testdaten_max is 10 and rtf_testdaten_anz starts at 0.
    ''' </summary>
    Dim rtf_trace As Boolean = False
    Dim rtf_test_schreiben As Boolean = False
    Dim rtf_test_zeigen As Boolean = False
    Dim rtf_testdatei As String
    Dim rtf_testdaten As String = Nothing
    Dim rtf_testdaten_ok As Boolean = False
    Dim rtf_testdaten_anz As Integer = 0
    Dim rtf_testdaten_max As Integer = 10
    ''' <summary>
    ''' Untyped ArrayLists, so items come back as Object and, under Option Strict Off, are converted
    ''' implicitly when assigned to typed variables.
    ''' </summary>
    Dim rtf_befehle As New System.Collections.ArrayList
    Dim rtf_para As New System.Collections.ArrayList

    '------------- Vortexte und Hinweise -------------+
    Dim _Vorbem_einlesen As Boolean = False
    '-----------------------------------------------------------------+
    Dim EP_NACH_EPFAKT As Boolean = False



    '-----------------------------------------------------------------+

    Dim ZEIGEN_PARAMETER As Boolean = False
    ''' <summary>
    ''' Starts False, like the other switches in this group.
    ''' </summary>
    Dim index_gross As Boolean = False

    'Oracle Konstante #######################################################
    Dim _ora As Boolean = False

    ''' <summary>
    ''' MSS_TRUE and MSS_FALSE are public mutable fields rather than constants, so other code can
    ''' change their values.
    ''' </summary>
    Public MSS As Boolean = False
    Public MSS_TRUE As Boolean = True

    Public MSS_FALSE As Boolean = False
    ''' <summary>
    ''' Starts False, like _ora above.
    ''' </summary>
    Dim _ODBC As Boolean = False
    Public KA_BENUTZER As String

    ''' <summary>
    ''' The service name, connection string and password are empty until set; the ODBC connection,
    ''' command and command builder are Nothing until created.
    ''' </summary>
    Public _Service_tellerio As String
    Public conn_string_tellerio As String
    Dim pwd As String
    Dim tellerioODBC As System.Data.Odbc.OdbcConnection
    Dim cmdsql As System.Data.Odbc.OdbcCommand
    Dim cmdbuilder As System.Data.Odbc.OdbcCommandBuilder

    ''' <summary>
    ''' oradb and the Oracle connection, command and command builder start as Nothing. The
    ''' connection string builder is created empty at construction.
    ''' </summary>
    Public oradb As String
    Public tellerio_ORA As OracleConnection
    Public cmdsql_ora As OracleCommand
    Public cmdbuilder_ora As OracleCommandBuilder
    Public oarcsbdb As New OracleConnectionStringBuilder
    '-------------------------------------------------------------
    Dim dakabpro_ora As OracleDataAdapter
    ''' <summary>
    ''' From here on, each DataTable field is paired with an Oracle adapter and an ODBC adapter, so
    ''' it can be filled from either connection type. All of them are Nothing until created.
    ''' </summary>
    Dim dakabpro_odbc As OdbcDataAdapter
    Dim dtkabpro As DataTable
    '+-------------------------------------------------------------------------------+

    ' Vorgabe Projekt - Einstellungen aus den tellerio programmen
    Dim dakavor_ora As OracleDataAdapter
    ''' <summary>
    ''' Second adapter pair with its own DataTable, declared like the group above.
    ''' </summary>
    Dim dakavor_odbc As OdbcDataAdapter
    Dim dtkavor As DataTable

    '+-------------------------------------------------------------------------------+
    ' neue Positionsarten Bedarf, Grundposition, Wahlposition, Pauschalposition,
    ' Stundenlohnposition, Entfallene Position Nachtragsposition
    Dim poa_vor As New telleRioFunktionen
    ''' <summary>
    ''' kavor_posarten is Nothing until assigned.
    ''' </summary>
    Dim kavor_posarten As String
    '+-------------------------------------------------------------------------------+
    Public pa01 As String

    ' Projektvorgabe in den Texten vom Projekt

    Public K_BP_OGP As String = "Bedarf ohne GP"
    ''' <summary>
    ''' Default display texts for the position types. They are public mutable fields, so they can be
    ''' replaced before use.
    ''' </summary>
    Public K_BP_MGP As String = "Bedarf mit GP"
    Public K_GRUND As String = "Grundposition"
    Public K_WAHL As String = "Wahlposition"
    Public K_PAUSCHAL As String = "Pauschal"
    Public K_STD_LOHN As String = "Stundenlohn"
    Public K_ENTFALLEN As String = "Entfallen"
    Public K_NACHTRAG As String = "Nachtrag"
    Public K_SCHWERPUNKT As String = "Schwerpunkt"
    Public K_ZUSCHLAG As String = "Zuschlagposition"

    ' Konstante für GRUWA-Gruppe
    Dim gruwa_gruppe(0) As String
    Dim gruwa_gruppe_neu As Boolean = False
    'Konstante für GRUWA-laufende Nummer
    Dim gruwa_lfdnr(0) As String
    Dim gruwa_lfdnr_neu As Boolean = False
    Dim dakabpoa_ora As OracleDataAdapter
    Dim dakabpoa_odbc As OdbcDataAdapter
    ''' <summary>
    ''' Public table and current row for position types; both are Nothing until assigned.
    ''' </summary>
    Public dtkabpoa As DataTable
    Dim drkabpoa As DataRow

    ''' <summary>
    ''' These arrays are declared without bounds, so they are Nothing until sized; reading Length or
    ''' indexing them before that throws.
    ''' </summary>
    Private pa_nr() As String
    Private pa_kurz() As String
    Private pa_bez() As String
    Private pa_nep() As String
    Private pa_komm() As String
    Public pa_jalrinex() As String

    ' Projekt
    Dim kabpos_merge As Boolean = False
    Dim dakabpos_ora As OracleDataAdapter
    Dim dakabpos_odbc As OdbcDataAdapter
    Dim dtkabpos As DataTable
    ''' <summary>
    ''' Public current row of dtkabpos, Nothing until a row is selected or created.
    ''' </summary>
    Public drkabpos As DataRow

    ''' <summary>
    ''' Starts False; deb_kabpos_schreiben above is a separate flag.
    ''' </summary>
    Private _kabpos_schreiben As Boolean = False

    ''' <summary>
    ''' Further adapter pairs with their tables and public current rows, following the same
    ''' Oracle-or-ODBC pattern.
    ''' </summary>
    Dim daokabpos_ora As OracleDataAdapter
    Dim daokabpos_odbc As OdbcDataAdapter
    Dim dtokabpos As DataTable
    Public drokabpos As DataRow

    Dim dakabpot_ora As OracleDataAdapter
    Dim dakabpot_odbc As OdbcDataAdapter
    Dim dtkabpot As DataTable
    Public drkabpot As DataRow

    Dim dakabpon_ora As OracleDataAdapter
    Dim dakabpon_odbc As OdbcDataAdapter
    Dim dtkabpon As DataTable
    Public drkabpon As DataRow

    '+-------------------------------------------------------------------------------+
    ' Text zu Projektposition
    Dim dakabtl_ora As OracleDataAdapter
    Dim dakabtl_odbc As OdbcDataAdapter

    Dim dtkabtl As DataTable
    Dim dakabEKT_ora As OracleDataAdapter
    Dim dakabEKT_odbc As OdbcDataAdapter

    Dim dtkabEKT As DataTable
    Dim dakabgoz_ora As OracleDataAdapter
    Dim dakabgoz_odbc As OdbcDataAdapter

    Dim dtkabgoz As DataTable
    ' Frage Einheitspreisberechnung
    Public da84_OK, da84_ep_ZEP, da84_ep_FAKT,
    da84_ep_loe As Boolean
    ' showen Feld Bezeichnungen
    Public col As DataColumn

    ' Vortext und Hinweise #######################
    Private OZ_PK As String

    ''' <summary>
    ''' Message text and level-tracking state. stufe_wechsel and stufe_aktuell start at 0, and
    ''' keine_stufen starts True.
    ''' </summary>
    Private msg As String
    Dim deb_stufen_aktuell As Boolean = False
    Dim stufe_wechsel As Integer = 0
    Dim stufe_aktuell As Integer = 0
    Dim keine_stufen As Boolean = True

    ' Stufen geändert und Stufen_aktuell
    Dim ch_stufen As Boolean = False
    ''' <summary>
    ''' Both masks are five characters long. As a numeric format string, "00000" pads to five
    ''' digits, so 12 becomes 00012.
    ''' </summary>
    Dim LOS As Boolean = False
    Dim oz_maske As String = "00000"
    Dim oz_num As String = "_____"

    ''' <summary>
    ''' Counter starting at 0.
    ''' </summary>
    Public anz_ep_anteile As Integer = 0
    ' Ordnungszahl neu aufbauen   

    Dim oz_summe As Integer = 0
    Dim _ende As Boolean = False
    '#################### alle Debug LabeL Variablen ################

    Dim trace_aktiv As Boolean = False
    Dim deb As Boolean = False

    Dim deb_phaseOZ As Boolean = False
    Dim deb_phaseSTUFE As Boolean = False
    Dim deb_phasePOS As Boolean = False
    Dim deb_phasePOSTEXT As Boolean = False
    Dim deb_phaseSTUFETEXT As Boolean = False
    Dim deb_phaseVORTEXT As Boolean = False
    Dim deb_rtf_umsetzen As Boolean = False
    ''' <summary>
    ''' proto_Pfad is Nothing until set; spaltenfaktor starts at 5.
    ''' </summary>
    Dim proto_Pfad As String
    Dim spaltenfaktor As Integer = 5

    Dim nr As String

    ' export Langtext Info berechnen 
    'Rechenblatt
    Public GAEB_Version As String = ""
    Public GAEB_Version_vom As String = ""
    Public ProgSystem As String
    Public Zertifikat As Boolean = False

    ''' <summary>
    ''' Until they are assigned, these Date fields hold Date's default value, midnight of 1 January
    ''' of year 1.
    ''' </summary>
    Public submissions_datum As Date
    Public submissions_zeit As Date
    Public mit_own_adresse As Boolean

    ''' <summary>
    ''' One declaration makes every listed name, including Vergabenummer, a String.
    ''' </summary>
    Public ADR_NAME1, ADR_NAME2, ADR_NAME3, ADR_NAME4, ADR_Street, ADR_COUNTRY, ADR_PCode, ADR_City, Vergabenummer As String

    ''' <summary>
    ''' A multi-line message built once at construction; vbCrLf inserts the line breaks, and doubled
    ''' quotes inside the literal produce quotation marks.
    ''' </summary>
    Dim M_POS_NO_PROJEKT As String = "Die Positionen wurden NICHT in das Projekt geschrieben !" &
                                     vbCrLf & "können mit dem grünen Button " & vbCrLf &
                                     """Positionen in das Projekt schreiben""" & vbCrLf &
                                     "jetzt noch in das Projekt geschrieben werden !"
    ''' <summary>
    ''' Counters for positions, levels and long texts, all starting at 0.
    ''' </summary>
    Public kabpos_stufe As Integer

    Public kabpos_anz As Integer
    Public positionen_anz As Integer
    Public Stufen_anz As Integer
    Public Langtexte_anz As Integer

    ''' <summary>
    ''' Identifier strings, Nothing until assigned.
    ''' </summary>
    Private stufe_ID As String
    Private position_ID As String

    ''' <summary>
    ''' pos_pa_kurz is Nothing until set; pos_art_fehlt starts False and its counter starts at 0.
    ''' </summary>
    Private pos_pa_kurz As String
    Dim pos_art_fehlt As Boolean = False
    Dim positionen_mit_posart_fehlt As Integer = 0

    Private pos_text As String

    ''' <summary>
    ''' Counters and flags for position quantities and types, starting at 0 or False.
    ''' </summary>
    Dim pos_lv_menge_null As Integer = 0
    Dim pos_lv_menge_null_psch As Integer = 0
    Dim pos_LV_MENGE_NULL_in_1 As Boolean = False
    Dim pos_poa_psch As Boolean = False
    Dim pos_poa_zusch As Boolean = False

    ''' <summary>
    ''' Numeric values of the current position, each 0 until assigned; the unit string has a length
    ''' limit of 4 stored in pos_me_length_max.
    ''' </summary>
    Dim pos_va_menge As Double
    Dim pos_EP As Double
    Dim pos_nachlass As Double
    Dim pos_GP As Double
    Public pos_me As String
    Public pos_me_length_max As Integer = 4
    Public pos_art As String
    Public pos_art_gru_wahl As String

    ' Neu Nachtragsnummer für Post_Index
    Public Nachtrag_nr As Integer

    ''' <summary>
    ''' Image counters start at 0. By default images are saved but not shown.
    ''' </summary>
    Public imageNumber As Integer = 0
    Public imageaktuell As Integer = 0
    Public image_speichern As Boolean = True
    Public image_zeigen As Boolean = False

    Public image_alle_speichern As Boolean = False ' alle gefunden Bilder werden in das Involve gestellt
    Public image_nichts_speichern As Boolean = True ' kein gefundenes Bild wird in das Involve gestellt
    Public image_in_db_speichern As Boolean = False ' alle gefunden Bilder werden in die Positon in der Oracle Datenbank gespeichert
    ''' <summary>
    ''' Both byte buffers are Nothing until an array is assigned.
    ''' </summary>
    Public image_buffer_LV As Byte() ' hole einen Byte Buffer für das aktuelle Image
    Public image_pos As Byte() ' Byte Buffer anstellen
    ''' <summary>
    ''' Created at construction, so an instance exists before any image handling runs.
    ''' </summary>
    Dim oimage As New bild
    Public image_encoding As String
    'auf P P Postext lesen
    Public KZ_EFB_POS As String = "F"
    Dim pos_art_anz As Integer = 0

    ''' <summary>
    ''' Public counter starting at 0.
    ''' </summary>
    Public pos_arten_fehlen_anz As Integer = 0
    ''' <summary>
    ''' Empty until an unknown type is met. pos_arten_fehlen_anz is kept separately and is not
    ''' derived from this array.
    ''' </summary>
    Public pos_arten_fehlen As String() = {}

    ''' <summary>
    ''' Text length limits. len_lt starts equal to len_lt_ora. For each database the OFT limit is
    ''' larger than the plain one (8139 against 7423, 7945 against 7149), and len_lt_rtf_ora is 4
    ''' less than len_lt_ora.
    ''' </summary>
    Dim len_kt As Integer = 255
    Public len_lt As Integer = 7423

    Public len_lt_ora As Integer = 7423
    Dim len_lt_OFT_ORA As Integer = 8139
    Dim del_mss As Integer = 0
    Dim len_lt_MSS As Integer = 7149
    Dim len_lt_OFT_MSS As Integer = 7945
    Dim len_lt_rtf_ora As Integer = 7419

    ' Vortexte und Hinweise

    Public sb_vortext_texte As New System.Text.StringBuilder
    Dim _vortext As Boolean = False

    Dim _sb_hinweis_texte As New System.Text.StringBuilder
    Dim Ausfuehrung_beschreibung_nr As Integer
    Dim hinweis_vorhanden As Boolean = False

    Dim hinweis As Boolean = False
    Public hinweise_einlesen As Boolean = True
    Public hinweis_gefunden As Boolean = False
    Dim text_formatieren As Boolean = True
    Public vt_anz As Integer = 0

    Dim vortext_vorhanden As Boolean = False
    Dim vortext_texte As String

    ''' <summary>
    ''' Short-text state: the builder is created empty, kt_anz starts at 0 and the flags start
    ''' False.
    ''' </summary>
    Public sb_kurztext_texte As New System.Text.StringBuilder
    Dim kurztext As Boolean = False
    Dim r_kt As Boolean = False
    Dim kt_anz As Integer = 0

    Dim kurztext_vorhanden As Boolean = False

    ''' <summary>
    ''' Long-text state: langtexte_einlesen starts False, so this is off by default.
    ''' </summary>
    Public sb_langtext_texte As New System.Text.StringBuilder
    Public langtexte_einlesen As Boolean = False

    Dim langtext As Boolean = False
    Dim r_lt As Boolean = False

    Dim lt_anz As Integer = 0
    Dim langtext_vorhanden As Boolean = False

    ''' <summary>
    ''' Owner and bidder text buffer with counters starting at 0; owbt_NR has no initializer and is
    ''' also 0.
    ''' </summary>
    Public sb_ownerbietertext_texte As New System.Text.StringBuilder

    Dim ownertext As Boolean = False
    Dim bietertext As Boolean = False
    Dim owbt_LNR As Integer = 0
    Dim owbt_NR As Integer
    Dim owbt_anz As Integer = 0
    Dim ownerbietertext_vorhanden As Boolean = False

    ''' <summary>
    ''' STLB_NR is Nothing until set; Zeile starts at 1.
    ''' </summary>
    Private STLB_NR As String
    Dim Zeile As Integer = 1


    ' INI - Datei Lesen Deklaration ########################
    '  Deklarationen für DLL Funktionen im Modul auffführen, da 
    '  sie vom Metafile Server in der gleichen Datei sein müssen
    ' Managed form of kernel32 GetPrivateProfileStringA (no kernel32 under Mono): the value of
    ' Eintrag in [Sektion] of Datei, or DefaultWert, goes into Ergebnis ending in Chr(0); the
    ' result is its length.
    Public Shared Function IniLesen(ByVal Sektion As String, ByVal Eintrag As String, ByVal DefaultWert As String, _
    ByRef Ergebnis As String, ByVal Anzahl As Int32, ByVal Datei As String) As Int32
        ' abschnitt tracks the section of the line being scanned. wert starts as DefaultWert, so a
        ' missing file, section or key returns the default.
        Dim abschnitt As String = "", wert As String = DefaultWert
        If File.Exists(Datei) Then
            ' Encoding.Default uses the system ANSI code page on .NET Framework, so the file is
            ' decoded the same way the A-variant Win32 calls would read it.
            For Each zeile As String In File.ReadAllLines(Datei, Encoding.Default)
                zeile = zeile.Trim
                ' Trim removes every leading and trailing bracket, then spaces, so the header "[
                ' Abc ]" sets the section to "Abc".
                If zeile.StartsWith("[") Then
                    abschnitt = zeile.Trim("["c, "]"c).Trim
                ElseIf zeile.Contains("=") AndAlso String.Equals(abschnitt, Sektion, StringComparison.OrdinalIgnoreCase) _
                    AndAlso String.Equals(zeile.Split("="c)(0).Trim, Eintrag, StringComparison.OrdinalIgnoreCase) Then
                    ' Only the first "=" separates key from value: the line "a = b=c" gives key
                    ' "a" and value "b=c".
                    wert = zeile.Substring(zeile.IndexOf("="c) + 1).Trim
                    Exit For
                End If
            Next
        End If
        ' Leaves room for the Chr(0) terminator within Anzahl. For example, with Anzahl 5 and
        ' value "abcdef", Ergebnis becomes "abcd" plus Chr(0), and the function returns 4. Anzahl
        ' must be at least 1, because with 0 Substring receives a negative length and throws.
        If wert.Length > Anzahl - 1 Then wert = wert.Substring(0, Anzahl - 1)
        Ergebnis = wert & Chr(0)
        ' The returned length does not count the appended Chr(0).
        Return wert.Length
    End Function

    ''' <summary>
    ''' Unlike IniLesen, this is a native call to Win32 WritePrivateProfileStringA, so it needs
    ''' kernel32. Strings are passed as ANSI, and a nonzero result means success.
    ''' </summary>
    Public Declare Function IniSchreiben Lib "kernel32" Alias "WritePrivateProfileStringA" _
    (ByVal Sektion As String, ByVal Eintrag As String, ByVal Wert As String, _
    ByVal Datei As String) As Int32

    ''' <summary>
    ''' Field initializers have already run when InitializeComponent is called, so the XML elements,
    ''' builders and helper objects exist before the controls are built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Disposes the components container only when disposing is True and the container exists; the
    ''' base call then releases the form and its controls.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
