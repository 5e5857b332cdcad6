' Keeps process-wide settings in one module-level structure, GLDLLVar, and provides two helpers
' that read it. InitGLDLLVar resets most of its fields to start values at application start.
' ErmittleProxy then builds a WebProxy from the PROXY parameter row only once, using ProxyStatus
' as the flag that records whether that has been done. The grid helper reads SuchzeileInGrid and
' SuchzeileInGridSuchmodus from the same structure to switch an iBSuGrid's filter row on or off
' and to set each column's default filter operator. Both helpers catch their errors and hand them
' to Fehlermeldung instead of throwing.
Option Strict On
Option Explicit On

Imports System.Xml.Serialization
Imports System.Data.SqlClient
Imports System.Net
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Microsoft.VisualBasic.FileIO

''' <summary>
''' Module members are global, so every caller reads and writes the same GLDLLVar and GLDLLFarben.
''' </summary>
Public Module iBSVariable
    ''' <summary>
    ''' eine Variablen-Struktur, die zum Laden relevanter iBS-Variablen über die Funktion LadeVariablen() verwendet wird
    '''         - die Variabeln werden beim Appl.Start (AblaufModul.vb) zugewiesen
    ''' </summary>
    ''' <remarks>
    ''' häufig verwendete Variablen einmalig (global) laden
    ''' </remarks>
    Public Structure structGLDllVar
        Public KundenKuerzel As String
        Public VERFLIZKuerzel As String
        Public LizenzAnzahl As Integer
        ''' <summary>
        ''' InitGLDLLVar sets this to DateTime.MinValue, which stands for "no date loaded yet".
        ''' </summary>
        Public LizenzGueltigBis As Date
        Public VerfahrenVersion As String
        Public MitMenueProgramm As Boolean
        Public cnnStrgDBIBS As String
        Public DBIBS_MachineName As String
        Public DBIBS_DSN As String
        Public DBIBS_USER As String
        Public DBIBS_DBTYP As String
        Public DBIBS_MSS_DATABASE As String
        Public DBIBS_CS As String
        Public cnnStrgGEIBS As String
        Public GEIBS_USER As String
        Public GEIBS_CS As String
        Public cnnStrgKAIBS As String
        Public KAIBS_DSN As String
        Public KAIBS_USER As String
        Public KAIBS_PWD As String
        Public cnnStrgNEMG As String
        Public NEMG_DSN As String
        Public NEMG_USER As String
        Public NEMG_PWD As String
        Public VERFAHREN As String
        Public MENNAME As String
        Public Benutzer As String
        Public Benutzername As String
        Public Administrator As Boolean
        Public Firma As Integer
        Public Firmenname As String
        Public ADS_Anmeldung As Boolean
        Public ADS_System_Benutzer As String
        Public GLDllVar_Assemblyversion As String
        Public GLDllVar_Dateiversion As String
        Public AufrufAusDienst As Boolean
        Public EventLogMachineName As String
        Public LOGA_DSN As String
        Public LOGA_USER As String
        Public LOGA_PWD As String
        Public LOGA_MSS_DATABASE As String
        Public cnnStrgLOGA As String
        Public ADANMELD_LFDNR As Int64
        Public MitMitteilungen As Boolean
        ''' <summary>
        ''' Together with MitteilungsTimer and MitMitteilungen this carries message-polling state;
        ''' InitGLDLLVar clears the node and creates a stopped timer.
        ''' </summary>
        Public MitteilungsNode As TreeNode
        Public MitteilungsTimer As Timer
        Public GLFIRMA_KBEZ1 As Boolean
        Public PfadDruckDir As String
        Public PfadLLVorlagen As String
        Public PfadXLSVorlagen As String
        Public LL_LicensingInfo As String
        Public LL_ServicePack As String
        Public MitDesigner As Boolean
        Public LL_MitDebug As Boolean
        Public LL_Printerless As Boolean
        Public Verfahren_HOME As String
        Public IBS_HOME As String
        Public DruckVerwNurEigeneDateien As Boolean
        Public VoreinPDF As Boolean
        Public PGMStartVollbild As Boolean
        Public XLSExportWorkbookFormat As Infragistics.Documents.Excel.WorkbookFormat
        Public XLSExportDateiEndung As String
        Public FIGRP As String
        Public FIGRP_SL_UST As String
        Public FIGRP_SL_UST_FIRMA As Integer
        Public FIGRP_ZB As String
        Public FIGRP_ZB_FIRMA As Integer
        Public BebuNurBAUF As Boolean
        Public BebuNurBAUF_GRP502_NR As String
        Public BebuSPEZBEZ_WERK As String
        Public BebuSPEZBEZ_NIED As String
        Public BebuSPEZBEZ_BAUF As String
        Public BebuSPEZBEZ_SPARTE As String
        Public BebuMitPermanentBuchen As Boolean
        ''' <summary>
        ''' Holds "" before the first ErmittleProxy call, "OHNE" once it is known that no proxy is
        ''' built, and "DA" once Proxy has been assigned.
        ''' </summary>
        Public ProxyStatus As String
        ''' <summary>
        ''' Stays Nothing unless ErmittleProxy found an address and a positive port, so callers must
        ''' handle Nothing.
        ''' </summary>
        Public Proxy As WebProxy
        Public SDSAdresse As String
        Public SDSJedeAdresse As Boolean
        Public SDS_DebKred2SDS As Boolean
        Public SDSArchiv As String
        Public SDSHandle As Integer
        Public SDSPfadINI As String
        Public SDSBuild As Integer
        Public SDSVersion As Integer
        Public SDS_RG_KENNWORT As String
        Public SDS_ZV_KENNWORT As String
        Public SDS_MAHNUNG_KENNWORT As String
        Public SDS_FSB_KENNWORT As String
        Public SDS_ZB_FIRMA As Integer
        Public SDS_ZB_DEB As Integer
        Public SDS_ZB_KRED As Integer
        Public SDS_SB_KENNWORT As String
        Public SDS_NACHRICHT_KENNWORT As String
        Public SDS_BV_KENNWORT As String
        Public SDS_Passwort As String
        Public SDS_Praefix As String
        Public SDS_KleinGross As String
        Public SDS_TestSDSohneSDS As Boolean
        Public Archivsystem As enumArchivsystem
        Public DOCUWARE_DMS As Boolean
        Public DOCUWARE_AUFRUFEXE As String
        Public DOCUWARE_PARAMETER1 As String
        Public DOCUWARE_ARCHIVNAME As String
        Public ELO_KeineMeldung As Boolean
        Public ELO_Erweitert As Boolean
        Public ELO_DMS As String
        Public ELO_NWBC As Boolean
        Public ELO_mitSDS As Boolean
        Public ELO_Client As enumELOClient
        Public ELO_Client_ProcessId As Integer
        Public ELO_JavaClient As String
        ''' <summary>
        ''' Typed as Object, so late-bound or cast use is needed; InitGLDLLVar resets it to Nothing.
        ''' </summary>
        Public ELO_Server As Object
        Public ELO_IndexserverURL As String
        Public ELO_Benutzer As String
        Public ELO_Passwort As String
        Public ELO_RunAs As String
        Public ELO_HTTPrequest As String
        Public ELO_RESTlang As String
        Public ELO_RESTtimeout As Integer
        Public ELO_ProtokollErweitert As Boolean
        Public ELO_DokumentenVerzeichnis As String
        Public ELO_REGU_Ordner_Id As String
        Public ELO_REGU_Mask_Id As String
        Public ELO_Ticket As String
        ''' <summary>
        ''' Paired with ELO_Ticket; InitGLDLLVar clears both, to "" and DateTime.MinValue.
        ''' </summary>
        Public ELO_Ticket_erzeugt As Date
        Public ELO_Soldevel_EINRNG_Ordner_Id As String
        Public ELO_Soldevel_EINRNG_Mask_Id As String
        Public ELO_Soldevel_AUSRNG_Ordner_Id As String
        Public ELO_Soldevel_AUSRNG_Mask_Id As String
        Public ELO_Soldevel_LAGER_AB_Ordner_Id As String
        Public ELO_Soldevel_LAGER_AB_Mask_Id As String
        Public ELO_Soldevel_StempelBezahlt As String
        Public ELO_Soldevel_StempelBezahlt_X As Integer
        Public ELO_Soldevel_StempelBezahlt_Y As Integer
        Public ELO_Soldevel_StempelRebuFibu As String
        Public ELO_Soldevel_StempelRebuFibu_X As Integer
        Public ELO_Soldevel_StempelRebuFibu_Y As Integer
        Public ELO_Rentezo_EINRNG_Ordner_Id As String
        Public ELO_Rentezo_EINRNG_Mask_Id As String
        Public ELO_Rentezo_EINRNG_FeldNameFirma As String
        Public ELO_Rentezo_EINRNG_FeldNameBelegNr As String
        Public ELO_Rentezo_AUSRNG_Ordner_Id As String
        Public ELO_Rentezo_AUSRNG_Mask_Id As String
        Public ELO_Rentezo_AUSRNG_FeldNameFirma As String
        Public ELO_Rentezo_AUSRNG_FeldNameBelegNr As String
        Public ELO_Tortatix_EINRNG_Ordner_Id As String
        Public ELO_Tortatix_EINRNG_Mask_Id As String
        Public ELO_Tortatix_EINRNG_Mask_Name As String
        Public ELO_Tortatix_AUSRNG_Ordner_Id As String
        Public ELO_Tortatix_AUSRNG_Mask_Id As String
        Public ELO_Tortatix_StempelBezahlt As String
        Public ELO_Tortatix_StempelBezahlt_X As Integer
        Public ELO_Tortatix_StempelBezahlt_Y As Integer
        Public ELO_Privito_DEB_Ordner_Id As String
        Public ELO_Privito_KRED_Ordner_Id As String
        Public ELO_Privito_SAMMEL_Ordner_Id As String
        Public ELO_Privito_Feld_DKSuche As String
        Public ELO_Privito_TGA_Mask_Id As String
        Public ELO_Privito_SW_Mask_Id As String
        Public ELO_Privito_VerzeichnisER As String
        Public ELO_Privito_StempelBezahlt As String
        Public ELO_Privito_StempelBezahlt_X As Integer
        Public ELO_Privito_StempelBezahlt_Y As Integer
        Public ELO_Renbelio_EINRNG_Ordner_Id As String
        Public ELO_Renbelio_EINRNG_Ordner_Id_gebucht As String
        Public ELO_Renbelio_EINRNG_Mask_Id As String
        Public ELO_Renbelio_AUSRNG_Ordner_Id As String
        Public ELO_Renbelio_AUSRNG_Mask_Id As String
        Public ELO_Renbelio_StempelFIRECHBU2FIBUCH As String
        Public ELO_Renbelio_StempelFIRECHBU2FIBUCH_X As Integer
        Public ELO_Kiesae_StempelFIRECHBU2FIBUCH_Y As Integer
        Public ELO_Mellavio_BAUSTELLE_Mask_Id As String
        Public ELO_Mellavio_ANGEBOT_Ordner_Id As String
        Public ELO_Mellavio_ANGEBOT_Mask_Id As String
        Public ELO_Mellavio_EINRNG_Ordner_Id As String
        Public ELO_Mellavio_EINRNG_Mask_Id As String
        Public ELO_Mellavio_AUSRNG_Ordner_Id As String
        Public ELO_Mellavio_AUSRNG_Mask_Id As String
        Public ELO_Mellavio_MAHNUNG_Ordner_Id As String
        Public ELO_Mellavio_MAHNUNG_Mask_Id As String
        Public ELO_OAT_EINRNG_Ordner_Id As String
        Public ELO_OAT_EINRNG_Mask_Id As String
        Public ELO_OAT_AUSRNG_Ordner_Id As String
        Public ELO_OAT_AUSRNG_Mask_Id As String
        Public ELO_OAT_ANGEBOT_Ordner_Id As String
        Public ELO_OAT_ANGEBOT_Mask_Id As String
        Public ELO_OAT_SonderBenutzerLoesen As String
        Public ELO_VelreNix_EINRNG_Ordner_Id As String
        Public ELO_VelreNix_EINRNG_Mask_Id As String
        Public ELO_BUCHUNG_IN_ZAVO As Boolean
        Public STARKE_DMS As Boolean
        Public STARKE_APLOADER_EXE As String
        Public STARKE_SERVERNAME As String
        Public STARKE_AUTOARCHIVVERZ As String
        Public STARKE_AUSZUGMASKE As String
        Public STARKE_NEMGFRGUTMASKE As String
        Public WINDREAM_DMS As Boolean
        Public WINDREAM_AUFRUFEXE As String
        Public ENAIO_DMS As Boolean
        Public ENAIO_AUFRUF As String
        Public DOKUBIT_DMS As Boolean
        Public DOKUBIT_AUFRUF As String
        Public DOKUBIT_ParameterER As String
        Public DOKUBIT_ParameterAR As String
        Public DOKUBIT_VERZEICHNIS As String
        Public AMAGNO_DMS As Boolean
        Public AMAGNO_AUFRUF As String
        Public PHOENIX_DMS As Boolean
        Public PHOENIX_AUFRUF As String
        Public PHOENIX_PARAMETER1 As String
        Public BRIRILIO_DMS As Boolean
        Public BRIRILIO_AUFRUF As String
        Public dratenex_Interface As String
        Public dratenex_kontrool As String
        Public dratenex_User As String
        Public dratenex_Password As String
        Public SuchzeileInGrid As Boolean
        Public SuchzeileInGridSuchmodus As String
        Public Sprache As String
        Public InitUebersetzung As Boolean
        Public ErwBelegnummer As Boolean
        Public AdressLueckeErmittelt As Boolean
        Public AdressLueckeVon As Long
        Public AdressLueckeBis As Long
        Public AVFunktion As String
        ''' <summary>
        ''' Not assigned in InitGLDLLVar, so it keeps any DataSet set before a repeated call.
        ''' </summary>
        Public dsIBS As System.Data.DataSet
        Public HideGLDisplay As Boolean
        Public OhneSSO As Boolean
    End Structure
    ''' <summary>
    ''' structGLDllVar is a value type: copying GLDLLVar into a local variable copies all fields,
    ''' and changes to the copy never reach this global.
    ''' </summary>
    Public GLDLLVar As structGLDllVar

    ''' <summary>
    ''' InitGLDLLVar sets the LL_LicensingInfo and LL_ServicePack fields to "" and does not copy
    ''' these constants into them.
    ''' </summary>
    Public Const GLDLL_LL_Version As String = "LL27"
    Public Const GLDLL_LL_Copyright As String = "List & Label® Version 27: Copyright combit® GmbH"
    Public Const GLDLL_LL_LicensingInfo As String = "YOUR_LL_LICENSING_INFO"
    Public Const GLDLL_LL_ServicePack As String = "004"

    ''' <summary>
    ''' Initialisiert die iBSGLDll Struktur GLDllVar
    ''' </summary>
    ''' <remarks>beim Starten der Anwendung aufrufen (iBS\ABLAUF MODUL.vb>ErsteActivierung)</remarks>
    Public Sub InitGLDLLVar()
        ' The version lookup has its own Try, so a reflection failure falls back to the
        ' application version and the remaining defaults are still set.
        Try
            Dim oAktuelleAssembly As System.Reflection.Assembly
            oAktuelleAssembly = System.Reflection.Assembly.GetExecutingAssembly()
            ' GetExecutingAssembly is the assembly that contains this module, so the version is
            ' this library's own and not the host program's.
            GLDLLVar.GLDllVar_Assemblyversion = oAktuelleAssembly.GetName().Version.ToString()
            Dim attributes() As Object
            ' If no AssemblyFileVersionAttribute is found, the loop assigns nothing and
            ' Dateiversion keeps its previous value.
            attributes = oAktuelleAssembly.GetCustomAttributes(True)
            Dim attribute As Object
            For Each attribute In attributes
                If TypeOf attribute Is System.Reflection.AssemblyFileVersionAttribute Then
                    Dim fvInfo As System.Reflection.AssemblyFileVersionAttribute = CType(attribute, System.Reflection.AssemblyFileVersionAttribute)
                    GLDLLVar.GLDllVar_Dateiversion = fvInfo.Version
                End If
            Next
        Catch ex As Exception
            ' Only Dateiversion is filled here; Assemblyversion stays unassigned if the exception
            ' came before it was set.
            GLDLLVar.GLDllVar_Dateiversion = My.Application.Info.Version.ToString()
        End Try
        ' Fields not assigned below keep their current value. These include KundenKuerzel,
        ' VERFLIZKuerzel, FIGRP_*, SDSVersion, SDS_Passwort, SDS_Praefix, the customer-specific
        ' ELO_* ids and stamps, PHOENIX_*, dratenex_* and dsIBS. On the first call their strings are
        ' Nothing, so calling a method such as Trim on them fails.
        GLDLLVar.LizenzAnzahl = 0
        GLDLLVar.LizenzGueltigBis = System.DateTime.MinValue
        GLDLLVar.VerfahrenVersion = ""
        ' The only flag in this block that starts as True; the other Boolean fields start False.
        GLDLLVar.MitMenueProgramm = True
        GLDLLVar.cnnStrgDBIBS = ""
        GLDLLVar.DBIBS_MachineName = ""
        GLDLLVar.DBIBS_DSN = ""
        GLDLLVar.DBIBS_USER = ""
        GLDLLVar.DBIBS_DBTYP = ""
        GLDLLVar.DBIBS_MSS_DATABASE = ""
        GLDLLVar.DBIBS_CS = ""
        GLDLLVar.cnnStrgGEIBS = ""
        GLDLLVar.GEIBS_USER = ""
        GLDLLVar.GEIBS_CS = ""
        GLDLLVar.cnnStrgKAIBS = ""
        GLDLLVar.KAIBS_DSN = ""
        GLDLLVar.KAIBS_USER = ""
        GLDLLVar.KAIBS_PWD = ""
        GLDLLVar.cnnStrgNEMG = ""
        GLDLLVar.NEMG_DSN = ""
        GLDLLVar.NEMG_USER = ""
        GLDLLVar.NEMG_PWD = ""
        GLDLLVar.VERFAHREN = ""
        GLDLLVar.MENNAME = ""
        GLDLLVar.Benutzer = ""
        GLDLLVar.Benutzername = ""
        GLDLLVar.Administrator = False
        GLDLLVar.Firma = 0
        GLDLLVar.Firmenname = ""
        GLDLLVar.ADS_Anmeldung = False
        GLDLLVar.ADS_System_Benutzer = ""
        GLDLLVar.AufrufAusDienst = False
        GLDLLVar.EventLogMachineName = ""
        GLDLLVar.LOGA_DSN = ""
        GLDLLVar.LOGA_USER = ""
        GLDLLVar.LOGA_PWD = ""
        GLDLLVar.LOGA_MSS_DATABASE = ""
        GLDLLVar.cnnStrgLOGA = ""
        GLDLLVar.ADANMELD_LFDNR = 0
        GLDLLVar.MitMitteilungen = False
        GLDLLVar.MitteilungsNode = Nothing
        ' Each call creates a new timer and attaches the Tick handler to it, so the handler is
        ' bound only to the timer stored in the structure now.
        GLDLLVar.MitteilungsTimer = New Timer
        AddHandler GLDLLVar.MitteilungsTimer.Tick, AddressOf iBSMitteilungen.timerMitteilung_Tick
        GLDLLVar.MitteilungsTimer.Interval = 60000 '1 Minute
        GLDLLVar.MitteilungsTimer.Stop() 'nicht automatisch loslaufen lassen
        GLDLLVar.GLFIRMA_KBEZ1 = False
        GLDLLVar.PfadDruckDir = ""
        GLDLLVar.PfadLLVorlagen = ""
        GLDLLVar.PfadXLSVorlagen = ""
        GLDLLVar.LL_LicensingInfo = ""
        GLDLLVar.LL_ServicePack = ""
        GLDLLVar.MitDesigner = False
        GLDLLVar.LL_MitDebug = False
        GLDLLVar.LL_Printerless = False
        GLDLLVar.Verfahren_HOME = ""
        GLDLLVar.IBS_HOME = ""
        GLDLLVar.DruckVerwNurEigeneDateien = False
        GLDLLVar.VoreinPDF = False
        GLDLLVar.PGMStartVollbild = False
        ' The workbook format and the file extension below are set together; change them as a pair
        ' so exported files carry an extension that matches their format.
        GLDLLVar.XLSExportWorkbookFormat = CType(2, Infragistics.Documents.Excel.WorkbookFormat)
        GLDLLVar.XLSExportDateiEndung = ".XLSX"
        GLDLLVar.BebuNurBAUF = False
        GLDLLVar.BebuNurBAUF_GRP502_NR = ""
        ' The BebuSPEZBEZ fields are the only label fields here with non-empty German default
        ' texts, so screens get readable captions even when nothing else is loaded.
        GLDLLVar.BebuSPEZBEZ_WERK = "Werk"
        GLDLLVar.BebuSPEZBEZ_NIED = "Niederlassung"
        GLDLLVar.BebuSPEZBEZ_BAUF = "Bauleister"
        GLDLLVar.BebuSPEZBEZ_SPARTE = "Sparte"
        GLDLLVar.BebuMitPermanentBuchen = False
        ' Clearing this makes the next ErmittleProxy call read the proxy parameters again; Proxy
        ' is reset to Nothing with it.
        GLDLLVar.ProxyStatus = ""
        GLDLLVar.Proxy = Nothing
        ' SDSAdresse and SDSArchiv are strings with the value "NEIN", not Booleans, so code that
        ' reads them must compare text.
        GLDLLVar.SDSAdresse = "NEIN"
        GLDLLVar.SDSJedeAdresse = True
        GLDLLVar.SDS_DebKred2SDS = False
        GLDLLVar.SDSArchiv = "NEIN"
        GLDLLVar.SDSHandle = 0
        GLDLLVar.SDSPfadINI = ""
        GLDLLVar.SDSBuild = 0
        ' The SDS keywords start with "*"; only SDS_NACHRICHT_KENNWORT defaults to empty.
        GLDLLVar.SDS_RG_KENNWORT = "*RECHNUNG"
        GLDLLVar.SDS_ZV_KENNWORT = "*IBSZV"
        GLDLLVar.SDS_MAHNUNG_KENNWORT = "*IBSMAHNUNG"
        GLDLLVar.SDS_FSB_KENNWORT = "*IBSFSB"
        GLDLLVar.SDS_SB_KENNWORT = "*IBSSB"
        GLDLLVar.SDS_NACHRICHT_KENNWORT = ""
        GLDLLVar.SDS_BV_KENNWORT = "*BÜRGSCHAFT"
        GLDLLVar.SDS_ZB_FIRMA = 0
        GLDLLVar.SDS_ZB_DEB = 0
        GLDLLVar.SDS_ZB_KRED = 0
        GLDLLVar.SDS_TestSDSohneSDS = False
        'Archivsystem
        GLDLLVar.Archivsystem = enumArchivsystem.ohne
        GLDLLVar.DOCUWARE_DMS = False
        GLDLLVar.DOCUWARE_AUFRUFEXE = ""
        GLDLLVar.DOCUWARE_PARAMETER1 = ""
        GLDLLVar.DOCUWARE_ARCHIVNAME = ""
        GLDLLVar.ELO_KeineMeldung = False
        GLDLLVar.ELO_Erweitert = False
        GLDLLVar.ELO_DMS = ""
        GLDLLVar.ELO_NWBC = False
        GLDLLVar.ELO_mitSDS = False
        ' ELO_Client starts as Ohne, and its process id as 0.
        GLDLLVar.ELO_Client = enumELOClient.Ohne
        GLDLLVar.ELO_Client_ProcessId = 0
        GLDLLVar.ELO_JavaClient = ""
        GLDLLVar.ELO_Server = Nothing
        GLDLLVar.ELO_IndexserverURL = ""
        GLDLLVar.ELO_Benutzer = ""
        GLDLLVar.ELO_Passwort = ""
        GLDLLVar.ELO_RunAs = ""
        GLDLLVar.ELO_HTTPrequest = ""
        GLDLLVar.ELO_RESTlang = ""
        GLDLLVar.ELO_RESTtimeout = 0
        GLDLLVar.ELO_ProtokollErweitert = False
        GLDLLVar.ELO_DokumentenVerzeichnis = ""
        GLDLLVar.ELO_Ticket = ""
        GLDLLVar.ELO_Ticket_erzeugt = System.DateTime.MinValue
        GLDLLVar.STARKE_DMS = False
        GLDLLVar.STARKE_APLOADER_EXE = ""
        GLDLLVar.STARKE_SERVERNAME = ""
        GLDLLVar.STARKE_AUTOARCHIVVERZ = ""
        GLDLLVar.STARKE_AUSZUGMASKE = ""
        GLDLLVar.STARKE_NEMGFRGUTMASKE = ""
        GLDLLVar.WINDREAM_DMS = False
        GLDLLVar.WINDREAM_AUFRUFEXE = ""
        GLDLLVar.ENAIO_DMS = False
        GLDLLVar.ENAIO_AUFRUF = ""
        GLDLLVar.ELO_BUCHUNG_IN_ZAVO = False
        GLDLLVar.DOKUBIT_DMS = False
        GLDLLVar.DOKUBIT_AUFRUF = ""
        GLDLLVar.DOKUBIT_ParameterER = ""
        GLDLLVar.DOKUBIT_ParameterAR = ""
        GLDLLVar.DOKUBIT_VERZEICHNIS = ""
        GLDLLVar.AMAGNO_DMS = False
        GLDLLVar.AMAGNO_AUFRUF = ""
        GLDLLVar.BRIRILIO_DMS = False
        GLDLLVar.BRIRILIO_AUFRUF = ""
        GLDLLVar.SuchzeileInGrid = False
        GLDLLVar.SuchzeileInGridSuchmodus = ""
        ' "D" is the default language code; InitUebersetzung False marks that no translation setup
        ' has been done.
        GLDLLVar.Sprache = "D"
        GLDLLVar.InitUebersetzung = False
        GLDLLVar.ErwBelegnummer = False
        GLDLLVar.AdressLueckeErmittelt = False
        GLDLLVar.AdressLueckeVon = 0
        GLDLLVar.AdressLueckeBis = 0
        GLDLLVar.AVFunktion = ""
        Dim b As New sevSoft.DTA("YOUR_SEVDTA_LICENSE_KEY")
        GLDLLVar.HideGLDisplay = False
        GLDLLVar.OhneSSO = False
    End Sub

    ''' <summary>
    ''' Members carry explicit numbers, with SDS at 1 and the document systems from 10 upward, so
    ''' reordering members keeps each numeric value.
    ''' </summary>
    Public Enum enumArchivsystem
        ohne = 0
        SDS = 1
        ELO = 10
        DocuWare = 11
        Starke = 12
        windream = 13
        enaio = 14
        BRIRILIO = 15
        DokuBit = 16
        AMAGNO = 17
        PHOENIX = 18
    End Enum
    ''' <summary>
    ''' Ohne (0) is the state InitGLDLLVar sets.
    ''' </summary>
    Public Enum enumELOClient
        Ohne = 0
        Windows = 1
        Java = 2
    End Enum

    ''' <summary>
    ''' InitGLDLLVar does not touch this structure, so its colour strings stay Nothing until they
    ''' are assigned.
    ''' </summary>
    Public GLDLLFarben As structGLDllFarben
    Public Structure structGLDllFarben
        Public txtSuchFeld As String
        Public txtPflichtFeld As String
        Public txtMussFeld As String
        Public dgvZL1HG As String
        Public dgvZL1VG As String
        Public dgvZL2HG As String
        Public dgvZL2VG As String
    End Structure

    ''' <summary>
    ''' Builds GLDLLVar.Proxy at most once per reset of ProxyStatus; later calls return without
    ''' doing anything.
    ''' </summary>
    Public Sub ErmittleProxy()
        Dim ProxyIP As String = ""
        Dim ProxyPort As Integer = 0
        Dim ProxyAnmeldung As String = ""
        Dim ProxyUser As String = ""
        Dim ProxyPwd As String = ""
        Dim GLPROXYUSER As GLPROXYUSER = Nothing
        Try
            ' VB string comparison treats Nothing as equal to "", so a never-initialized
            ' ProxyStatus also takes the first branch.
            Select Case GLDLLVar.ProxyStatus
                Case ""
                    ' Set to "OHNE" before any lookup, so an early Exit Sub, a missing row, a
                    ' cancelled dialog or an exception all leave the status as "no proxy" and stop
                    ' later calls from retrying.
                    GLDLLVar.ProxyStatus = "OHNE"
                    Dim row As System.Data.DataRow
                    ' If no row comes back, ProxyIP stays "" and the check further down builds no
                    ' proxy.
                    row = DBZugriff.GetGLPARAM_1ROW(0, "PROXY", "*")
                    If Not row Is Nothing Then
                        ' Each setting is read from the row's DATEN value by its own key:
                        ' PROXY_IP, PROXY_PORT, PROXY_ANMELDUNG, and for fixed logins PROXY_USER
                        ' and PROXY_PWD.
                        ProxyIP = UFModule.GetItemID(iBSStr(row.Item("DATEN")), "PROXY_IP")
                        ' A port that converts to 0 or less fails the check further down, so no
                        ' proxy is created.
                        ProxyPort = iBSInt(UFModule.GetItemID(iBSStr(row.Item("DATEN")), "PROXY_PORT"))
                        ProxyAnmeldung = UFModule.GetItemID(iBSStr(row.Item("DATEN")), "PROXY_ANMELDUNG")
                        ' "OHNE" ends the method even when an address and port are set. "FEST"
                        ' takes the login from the parameter row, and "ERSTER_AUFRUF" asks the
                        ' user. Any other value, including "DEFAULT", keeps an empty user and
                        ' password.
                        Select Case ProxyAnmeldung
                            Case "OHNE"
                                Exit Sub
                            Case "FEST"
                                ProxyUser = UFModule.GetItemID(iBSStr(row.Item("DATEN")), "PROXY_USER")
                                ProxyPwd = UFModule.GetItemID(iBSStr(row.Item("DATEN")), "PROXY_PWD")
                            Case "ERSTER_AUFRUF"
                                'GLPROXYUSER öffnen
                                GLPROXYUSER = New GLPROXYUSER
                                ' The dialog is modal; only OK takes its two text fields.
                                ' Cancelling exits with status "OHNE", and the Finally block
                                ' closes the form.
                                Dim _ergebnis As DialogResult = GLPROXYUSER.ShowDialog()
                                If _ergebnis = DialogResult.OK Then
                                    ProxyUser = GLPROXYUSER.utePROXY_USER.Text
                                    ProxyPwd = GLPROXYUSER.utePROXY_PWD.Text
                                Else
                                    Exit Sub
                                End If
                            Case Else
                        End Select
                    End If
                    ' Example: an address of "   " trims to "" and a port of 0 fails the check, so
                    ' either leaves ProxyStatus at "OHNE" and Proxy at Nothing.
                    If ProxyIP.Trim() <> "" AndAlso ProxyPort > 0 Then
                        GLDLLVar.ProxyStatus = "DA"
                        GLDLLVar.Proxy = New WebProxy(ProxyIP, ProxyPort)
                        ' "DEFAULT" uses the current Windows user's credentials. Every other mode
                        ' that reaches here gets a NetworkCredential, which may hold empty
                        ' strings.
                        If ProxyAnmeldung = "DEFAULT" Then
                            GLDLLVar.Proxy.Credentials = CredentialCache.DefaultCredentials
                        Else
                            GLDLLVar.Proxy.Credentials = New System.Net.NetworkCredential(ProxyUser, ProxyPwd)
                        End If
                    End If
                ' "DA" and "OHNE" mean the work is already done, so these branches do nothing.
                Case "DA"

                Case "OHNE"

                Case Else

            End Select
        Catch ex As Exception
            ' The exception and a stack trace go to Fehlermeldung; nothing is rethrown, and
            ' ProxyStatus keeps whatever value it had reached.
            Dim stack As New StackTrace()
            Dim Fehlermeldung As New Fehlermeldung(stack, ex, False, "")
        Finally
            ' Finally also runs on the Exit Sub paths inside Try, so the dialog is closed and
            ' disposed whenever it was created.
            If GLPROXYUSER IsNot Nothing Then
                GLPROXYUSER.Close()
                GLPROXYUSER.Dispose()
            End If
        End Try
    End Sub

End Module
Public Module UltraGridModule
    ''' <summary>
    ''' With SuchzeileInGrid True this shows the filter row and, depending on the mode, sets a
    ''' default filter operator per column type; with False it restores the default filter UI on the
    ''' layout override.
    ''' </summary>
    Public Sub iBSuGrid_InitializeFilterRow(ByRef ue_iBSuGrid As CYLARIA.ENTW.iBS.iBSuGrid)
        Try
            ' Reads the global settings at call time, so they must be loaded before grids are
            ' initialized, or the grid keeps the default filter UI.
            If GLDLLVar.SuchzeileInGrid = True Then
                ue_iBSuGrid.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
                ' The mode must match "MATCH" or "BEGINSWITH" exactly, including case; any other
                ' text shows the filter row but leaves the columns unchanged.
                Select Case GLDLLVar.SuchzeileInGridSuchmodus
                    Case "MATCH"
                        ' Only bands and columns that exist at this moment are changed, so call
                        ' this after the layout has its columns; columns added later keep their
                        ' own defaults.
                        For Each layoutband As Infragistics.Win.UltraWinGrid.UltraGridBand In ue_iBSuGrid.DisplayLayout.Bands
                            For Each Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn In layoutband.Columns
                                ' The type is matched by its full name as a string, so only
                                ' System.DateTime and, in the other mode, System.String are
                                ' handled specially.
                                Dim typ As String = Spalte.DataType.FullName
                                Select Case typ
                                    ' Date columns get the same four settings in both modes:
                                    ' operator, column style, operand style and drop-down items.
                                    Case "System.DateTime"
                                        Spalte.FilterOperatorDefaultValue = CType(6, FilterOperatorDefaultValue)
                                        Spalte.Style = CType(11, Infragistics.Win.UltraWinGrid.ColumnStyle)
                                        Spalte.FilterOperandStyle = CType(4, FilterOperandStyle)
                                        Spalte.FilterOperandDropDownItems = CType(254, FilterOperandDropDownItems)

                                    ' In MATCH mode every non-date column, strings and numbers
                                    ' alike, gets the same operator value 8.
                                    Case Else
                                        Spalte.FilterOperatorDefaultValue = CType(8, FilterOperatorDefaultValue)
                                End Select

                            Next
                        Next
                    Case "BEGINSWITH"
                        For Each layoutband As Infragistics.Win.UltraWinGrid.UltraGridBand In ue_iBSuGrid.DisplayLayout.Bands
                            For Each Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn In layoutband.Columns
                                Dim typ As String = Spalte.DataType.FullName
                                Select Case typ
                                    ' BEGINSWITH gives string columns value 8, as MATCH gives
                                    ' every non-date column.
                                    Case "System.String"
                                        Spalte.FilterOperatorDefaultValue = CType(8, FilterOperatorDefaultValue)
                                    Case "System.DateTime"
                                        Spalte.FilterOperatorDefaultValue = CType(6, FilterOperatorDefaultValue)
                                        Spalte.Style = CType(11, Infragistics.Win.UltraWinGrid.ColumnStyle)
                                        Spalte.FilterOperandStyle = CType(4, FilterOperandStyle)
                                        Spalte.FilterOperandDropDownItems = CType(254, FilterOperandDropDownItems)
                                    ' The two modes differ only here: columns that are neither
                                    ' String nor DateTime get value 1 in BEGINSWITH mode but 8 in
                                    ' MATCH mode.
                                    Case Else
                                        Spalte.FilterOperatorDefaultValue = CType(1, FilterOperatorDefaultValue)

                                End Select
                            Next
                        Next
                    ' Unknown modes keep the filter row switched on with no per-column changes.
                    Case Else
                End Select
            Else
                ' Only the layout override is reset here; operators, styles and drop-down items
                ' set on columns by an earlier call with the search row on stay on those columns.
                ue_iBSuGrid.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
                ue_iBSuGrid.DisplayLayout.Override.FilterOperatorDefaultValue = CType(0, FilterOperatorDefaultValue)
            End If

        Catch ex As Exception
            ' Errors are reported through Fehlermeldung and not rethrown, so a failure partway
            ' through can leave only some columns configured.
            Dim stack As New StackTrace()
            Dim Fehlermeldung As New Fehlermeldung(stack, ex, False, "")
        End Try
    End Sub

End Module
