' Wraps the apisds.dll archive and address interface for the ledger: Declare functions expose the
' DLL entry points, and the public methods build address, contact and archive-tagging calls on top
' of them. Archive work passes through a three-column table from SDS_Mache_Archiv_Tabelle, which
' callers fill with line type, keyword slot and value. MacheSDSArchivZeil then turns each row into
' one SDSAddArchivZeil call between an open and a close of an archive handle. Keyword slots are
' resolved against GLARCHIVSW, new archive idents come from a counter row in GLPARAM, and the
' FIBUCH methods mark a booking's KZ2 field once it has been tagged. The address and contact
' writers use the session handle in GLDLLVar.SDSHandle and commit on a zero DLL result or roll
' back otherwise.
Imports System.Data.Odbc
Imports telleRio.DatenbankZugriff
Imports telleRio.ListenAllgemein.UFModule
Imports telleRio.Allgemein
Imports System.Runtime.InteropServices
Imports sev.Icons
Imports GL.UF
Imports GL.DBZugriff
Public Class SDSModule
#Region "Klassen Deklarationen"
    ''' <summary>
    ''' Members carry no explicit values, so they number 0 to 25 in declaration order (KOMPLETTZEIL
    ''' 0, ZUSATZ 11, ADRESSEIDENT 19, DATEIMODUS 25). MacheSDSArchivZeil sends that number
    ''' unchanged as the line type to SDSAddArchivZeil and compares it with ZUSATZ to decide whether
    ''' a keyword prefix is needed. Inserting or reordering a member changes the number sent for
    ''' every member after it.
    ''' </summary>
    Public Enum enumSDS_ARCHIV
        KOMPLETTZEIL    ' ue_SD1HOLE : Parameter = Kompletzeile (Feldname: INHALT_DATEI)
        PROJEKT         ' SD1VERX : Parameter 1 = Projektnummer (PROJEKT_PID)
        KURZTEXT        ' SD1VERX : Parameter 2 = Kurztext (SEND_ANK_1)
        NACHRICHT       ' SD1VERX : Parameter 3 = Nachricht (DAT)
        SENDART         ' SD1VERX : Parameter 4 = Kurztext (SENDART)
        SENDPOS         ' SD1VERX : Parameter 5 = Kurztext (SENDPOS)
        ADRESSE         ' Parameter 6 = ACHT mit TELLERIO (aktuelle Adresse auffinden)
        KENNWORT        ' SD1VERX : Parameter 7 = Kennwort (SD5KENN_KW)
        PERSON          ' SD1VERX : Parameter 8 = Serverperson, nach der Ident gefiltert (TEXT)
        PERSON_NACHRICHT ' SDASENDEN : Parameter 9 = Nachrichtenperson (DAT)
        SENDPERSON      ' SDASENDEN : Parameter 10 = Sendeperson (TEXT)
        ZUSATZ          ' telleRio: Parameter 1-3 = Parameter 11 = Parameter 12 = ACHT mit TELLERIO (benötigter Text wird gefunden und T11 LOG &filter wird verwendet)
        ANLAGE          ' SD1VERX : Parameter 12 = Zeilenart = Dokument (Feldname: ZEILENART)
        LANGTEXT_NACHRICHT  ' Parameter 13 (DAT)
        LANGTEXT      ' SD1VERX : Parameter 13 = Zeilenart = Langtext (INHALT_DATEI)
        IDENT           ' SD1VERX : Parameter 15 = Ident
        KOSTENZEIT      ' telleRio: Parameter 16 = Kostenzeit
        KOSTENBETRAG    ' telleRio: Parameter 17 = Kostenbetrag
        ADRESSEIBSID    ' ACHT mit telleRio (Parameter 18 = telleRio Modul / 14 = Adresse ; Parameter 19 wird vom Setajob eingetragen ==> ogriadr.og_ibsid)
        ADRESSEIDENT    ' Parameter 19 = Adresse
        PERSONLESEN     ' Parameter 20 = SDELSENDEN für Empfänger     
        GRUPPELESEN     ' Parameter 21 = SDELSENDEN für Gruppe(n)
        LANGTEXT_RTF    ' Parameter 22 = Zeilenart = Langtext (INHALT_DATEI) RTF-Format
        PROJEKT_MANDANT ' IBSV: Parameter 23 = Projekt.Mandant
        PROJEKT_KOSTENSTELLE    ' IBSV: Parameter 24 = Projekt.Kostenstelle
        DATEIMODUS      ' IBSV: Parameter 25 = Dateimodus NUR BEIM VERSCHLAGWORTEN ADD BZW. REPLACE
    End Enum
    ''' <summary>
    ''' MacheSDSArchivZeil matches these values against LFDNR in GLARCHIVSW, so each number must
    ''' equal the row it stands for. TELLERIO_VERFAHREN to KST_TEXT3 run 0 to 3, KST_BAUF is 3 + 28 =
    ''' 31, and BELEG_NR restarts the count at 4, so BELEG_DATUM is 5 and TEXT is 14. A member added
    ''' without an explicit value shifts every member after it.
    ''' </summary>
    Public Enum enumTELLERIO_SW
        TELLERIO_VERFAHREN
        KST
        JOURNAL_NR
        KST_TEXT3
        KST_BAUF = KST_TEXT3 + 28 'SDS045
        BELEG_NR = 4
        BELEG_DATUM
        KONTO_ART
        KONTO
        KONTO_IDENT
        KONTO_NAME1
        REF
        BETRAG_BRUTTO
        KONTO_PLZ
        KONTO_ORT
        TEXT
    End Enum
#End Region

#Region "Deklarationen"
    'Um SDS Funktionen aufzurufen ist die Bibliothek apisds.dll erforderlich
    '----------------------------------------------------------------------------------------------------'
    ' Login / Anmelden
    '----------------------------------------------------------------------------------------------------'
    Public Declare Function TELLERIO_SDSLogin Lib "apisds.dll" Alias "SDSLogin" ( _
           HWND_SDS As Integer, _
           ByRef INIDatei As String, _
           ByRef DBUSER As String, _
           ByRef DBPWD As String, _
           PGMKennung As Char, _
           ByRef OKAPI_KW As String) As Integer

    '----------------------------------------------------------------------------------------------------'
    ' logout / Beenden
    '----------------------------------------------------------------------------------------------------'
    Public Declare Function TELLERIO_SDSLogoff Lib "apisds.dll" Alias "SDSLogoff" ( _
           HWND_SDS As Integer) As Integer

'----------------------------------------------------------------------------------------------------'
' Kennwort setzen
'----------------------------------------------------------------------------------------------------'
    Public Declare Function TELLERIO_SDSSetNewPassword Lib "apisds.dll" Alias "SDSSetNewPassword" ( _
           HWND_SDS As Integer, _
           ByRef Benutzer As String, _
           ByRef Passwort As String) As Integer

'----------------------------------------------------------------------------------------------------'
' SDS Build und Version
'----------------------------------------------------------------------------------------------------'
    Public Declare Function TELLERIO_SDSGetBuild Lib "apisds.dll" Alias "SDSGetBuild" ( _
           HWND_SDS As Integer) As Integer

    ''' <summary>
    ''' Like every Declare in this class, it has no Ansi, Unicode or Auto modifier, so string
    ''' arguments are marshalled as ANSI. ByRef String parameters let the DLL write back into the
    ''' caller's string. The class compares the values held in GLDLLVar.SDSBuild and
    ''' GLDLLVar.SDSVersion with 20121024 and 8405 to choose between address call variants.
    ''' </summary>
    Public Declare Function TELLERIO_SDSGetVersion Lib "apisds.dll" Alias "SDSGetVersion" ( _
           HWND_SDS As Integer) As Integer

'----------------------------------------------------------------------------------------------------'
' Öffnen, Anzeigen und Schliessen des SDSViewers
' Voraussetzung:
' Um die Funktionalität SDSViewerNeu zu erreichen, muss beim Start der Applikation folgender
'Eintrag gemacht werden:
'Win.ini: [Classes]
'TL_APIVIEWER_OBECTINFORMATION="TL_Client_Starten\Application_ID="StarterApplicationID""
' Parameter:
'HWND_SDS    : Ist der von "SDS_Login" übergebene Handle. Wenn "HWND_SDS" = 0 ist, dann wird kein
'                Viewer geöffnet
'Ident   :1-19 Zeichen langer Objectident, wichtig !! der Identifikator, mit dem
'          der Archiveintrag angelegt wird muss an der 26 Stelle stehen, der
'          restliche Teil der Ident muss nur eindeutig sein.
'ViewerFilter : senderlokal = 0, adresse = 0, user=0
'           senderlokal = 1, adresse = 1, user=1
'           geschafteterSender = 2, adresse = 2, user=2
'           senderlokal = 100, adresse = 100, user=1
'ZUR ZEIT NUR VIEWERFILTER=0 MOEGLICH
' rdonly_flag - für Nur-Lesen-Viewer = True
' link_ermoeglichen - wird nicht ausgewertet
' releaseFlag - wird nicht ausgewertet
' True oder False
' Rückgabewert:
' 0 bedeutet Ok, eine Zahl ungleich 0 bedeutet error !
'----------------------------------------------------------------------------------------------------'

    Public Declare Function TELLERIO_OpenViewer Lib "apisds.dll" Alias "SDSOpenViewer" ( _
           HWND_SDS As Integer, _
           HWND_SDS_VIEWER As Integer, _
           ByRef Ident As String, _
           ViewerFilter As Integer, _
           rdonly_flag As Integer, _
           link_ermoeglichen As Integer, _
           releaseFlag As Integer) As Integer


    ''' <summary>
    ''' Fehlernummer is ByRef so the DLL can return the number through it. LaengeFehlertext is
    ''' passed by value alongside the ByRef text argument.
    ''' </summary>
    Public Declare Function TELLERIO_SDSGetLastError Lib "apisds.dll" Alias "SDSGetLastError" ( _
           HWND_SDS As Integer, _
           ByRef Fehlernummer As Integer, _
           ByRef Fehlertext As String, ByVal LaengeFehlertext As Integer) As Integer

    Public Declare Function TELLERIO_CloseViewer Lib "apisds.dll" Alias "SDSCloseViewer" (ByVal HWND_SDS As Integer, ByVal HWND_SDS_VIEWER As Integer) As Integer


    Public Declare Function TELLERIO_SetViewerTitle Lib "apisds.dll" Alias "SDSSetViewerTitle" (ByVal _
           HWND_SDS As Integer, _
           ByVal HWND_SDS_VIEWER As Integer, _
           ByRef Titel As String) As Integer

    Public Declare Function TELLERIO_SetViewerFilter Lib "apisds.dll" Alias "SDSSetViewerFilter" (ByVal HWND_SDS As Integer, _
           ByRef vonDatum As String, _
           ByRef bisDatum As String, _
           ByRef adressKey As String, _
           ByRef kennwortKey As String, _
           ByRef projektPID As String, _
           ByRef betreffMatch As String, _
           ByRef identMatch As String) As Integer


'----------------------------------------------------------------------------------------------------'
' Objektidentifikator (Ident) aus Zwischenablage ermitteln.
'----------------------------------------------------------------------------------------------------'

    Public Declare Function TELLERIO_GetViewerConnection Lib "apisds.dll" Alias "SDSGetViewerConnection" (ByVal HWND_SDS As Integer, _
        ByRef Ident As String) As Integer

    Public Declare Function TELLERIO_CopyViewerConnection Lib "apisds.dll" Alias "SDSCopyViewerConnection" (ByVal HWND_SDS As Integer, _
        ByRef vonIdent As String, _
        ByRef nachIdent As String) As Integer


    Public Declare Function TELLERIO_DeleteViewerConnection Lib "apisds.dll" Alias "SDSDeleteViewerConnection" (ByVal HWND_SDS As Integer, _
            ByRef Ident As String) As Integer

'----------------------------------------------------------------------------------------------------'
' Archiv öffnen, Zeile einfügen, Archiv schließen
' Parameter:
' HWND_SDS   : Ist der von "SDS_Login" übergebene Handle
' HWND_SDSARCHIV : Ist der von "SDS_OpenArchiv" übergebener Handle
' Zeileart   : Es gibt zur Zeit noch 5 verschiedene Zeilen in einem Archiv,
' sie dienen nur zu einer hören Sortierung
' Zeilentext   : Enthält den eigentlich benötigten Text für die verschiedensten
'                Aufgaben
' TRUE_FALSE (CLOSE_ARCHIV)  : =1 in Fehlerfall wird nur Timeout abgewartet.
'            =-1 in Dialog wird nachgefragt
' =-2 Archiv wird ohne Nachfrage geschlossen
' Rückgabewert:
'0 bedeutet Ok, eine Zahl ungleich 0 bedeutet error !
'----------------------------------------------------------------------------------------------------'
    Public Declare Function TELLERIO_SDSOpenArchiv Lib "apisds.dll" Alias "SDSOpenArchiv" (ByVal HWND_SDS As Integer) As Integer

    ''' <summary>
    ''' Opens an already existing archive by its ident, whereas SDSOpenArchiv creates a fresh one.
    ''' SDS_Nachricht and both SDS_Verschlagwortung overloads keep the returned handle and treat a
    ''' value above zero as open when deciding whether to force a close after an exception.
    ''' </summary>
    Public Declare Function TELLERIO_SDSOpenArchivIdent Lib "apisds.dll" Alias "SDSOpenArchivIdent" (ByVal HWND_SDS As Integer, _
    ByRef Ident As String) _
     As Integer

    ''' <summary>
    ''' Zeileart receives the numeric enumSDS_ARCHIV value and Zeilentext the value from the archive
    ''' table, prefixed with the keyword number and ";" for ZUSATZ lines.
    ''' </summary>
    Public Declare Function TELLERIO_SDSAddArchivZeil Lib "apisds.dll" Alias "SDSAddArchivZeil" (ByVal HWND_SDS As Integer, _
    ByVal HWND_SDS_ARCHIV As Integer, _
    ByVal Zeileart As Integer, _
    ByRef Zeilentext As String) _
     As Integer

    ''' <summary>
    ''' The methods below pass 1 on their normal path and -2 from their exception handlers, so a
    ''' failed run closes the archive without a dialog.
    ''' </summary>
    Public Declare Function TELLERIO_SDSCloseArchiv Lib "apisds.dll" Alias "SDSCloseArchiv" (ByVal HWND_SDS As Integer, _
    ByVal HWND_SDS_ARCHIV As Integer, ByVal TRUE_FALSE As Integer) As Integer

'----------------------------------------------------------------------------------------------------'
' Adresse lösen
'----------------------------------------------------------------------------------------------------'
    Public Declare Function TELLERIO_SDSLockAdresse Lib "apisds.dll" Alias "SDSLockAdresse" (ByVal HWND_SDS As Integer, _
    ByRef SDSAdressKey As String) As Integer


'----------------------------------------------------------------------------------------------------'
' Adresse entlösen
'----------------------------------------------------------------------------------------------------'
    Public Declare Function TELLERIO_SDSUnlockAdresse Lib "apisds.dll" Alias "SDSUnlockAdresse" (ByVal HWND_SDS As Integer, _
    ByRef SDSAdressKey As String) As Integer


'----------------------------------------------------------------------------------------------------'
' Adresse ermitteln/setzen
'----------------------------------------------------------------------------------------------------'
    'Die Felder Nummer, Name1, Name2 werden zum Suchen von bereits vorhandenen Adressen verwendet.
    Public Declare Function TELLERIO_SDSSetAdresse Lib "apisds.dll" Alias "SDSSetAdresse" (ByVal HWND_SDS As Integer, _
    ByRef fremdkey As String, _
    ByRef key As String, _
    ByRef anrede As String, _
    ByRef name1 As String, _
    ByRef name2 As String, _
    ByRef strasse As String, _
    ByRef postfach As String, _
    ByRef staat As String, _
    ByRef plz As String, _
    ByRef plz_postfach As String, _
    ByRef ort As String, _
    ByRef telefon As String, _
    ByRef telefax As String, _
    ByRef email As String, _
    ByRef www As String, _
    ByRef konto As String) As Integer

    'Die Felder Nummer, Name1, Name2 werden zum Suchen von bereits vorhandenen Adressen verwendet.
    Public Declare Function TELLERIO_SDSSetAdresseEx Lib "apisds.dll" Alias "SDSSetAdresseEx" (ByVal HWND_SDS As Integer, _
   ByRef fremdkey As String, _
   ByRef key As String, _
   ByRef anrede As String, _
   ByRef name1 As String, _
   ByRef name2 As String, _
   ByRef strasse As String, _
   ByRef postfach As String, _
   ByRef staat As String, _
   ByRef plz As String, _
   ByRef plz_postfach As String, _
   ByRef ort As String, _
   ByRef telefon As String, _
   ByRef telefax As String, _
   ByRef email As String, _
   ByRef www As String, _
   ByRef konto As String, _
   ByRef staat_postfach As String, _
   ByRef ort_postfach As String, _
   ByRef briefanrede1 As String, _
   ByRef briefanrede2 As String, _
   ByRef ortsteil As String, _
   ByRef name3 As String) As Integer

    ''' <summary>
    ''' SDSAdresse must be the handle returned by SDSSetAdresse. SDS_SchreibeAdresse passes
    ''' "TELLERIO", releaseFlag 1, and a 101-space string as SDSAdressKey so there is room for the
    ''' key the DLL returns.
    ''' </summary>
    Public Declare Function TELLERIO_SDSPutAdresse Lib "apisds.dll" Alias "SDSPutAdresse" (ByVal HWND_SDS As Integer, _
    ByVal SDSAdresse As Integer, _
    ByRef OpapiKennwort As String, _
    ByVal releaseFlag As Integer, _
    ByRef SDSAdressKey As String) As Integer

    'OpapiKennwort: möglicher Wert = "TELLERIO"
    'releaseFlag: Wird nicht mehr ausgewertet und ist fix ein (1)
    'Rückgabewert:
    '0 bedeutet Ok, eine Zahl ungleich 0 bedeutet error !
    '
    'SDS_PutAdresse             Adresse sichern

    'Parameter:
    '
    'Hwnd_sds : Ist der von "SDS_Login" übergebene Handle
    'SDS_Adresse     :  Ist der Rückgabewert von "SDSSetAdresse"
    'OpapiKennwort  : Kennwort des Programms
    'releaseFlag    :  wird nicht mehr ausgewertet und ist fix ein (1)
    'SDSAdressKey   : Name von TELLERIO in LK

    Public Declare Function TELLERIO_SDSPutAdresseEx Lib "apisds.dll" Alias "SDSPutAdresseEx" (ByVal HWND_SDS As Integer, _
    ByVal SDSAdresse As Integer, _
    ByRef OpapiKennwort As String, _
    ByVal releaseFlag As Integer, _
    ByRef SDSAdressKey As String) As Integer

    ''' <summary>
    ''' Mandant and Kontentart are passed by value as integers, while the address key and account
    ''' number go ByRef as strings.
    ''' </summary>
    Public Declare Function TELLERIO_SDSPutAdressKonto Lib "apisds.dll" Alias "SDSPutAdressKonto" (ByVal HWND_SDS As Integer, _
        ByRef SDSAdressKey As String, _
        ByVal Mandant As Integer, _
        ByVal Kontentart As Integer, _
        ByRef Kontonummer As String _
        ) As Integer

    Public Declare Function TELLERIO_SDSPutAdressZusatz Lib "apisds.dll" Alias "SDSPutAdressZusatz" (ByVal HWND_SDS As Integer, _
        ByRef SDSAdressKey As String, _
        ByVal IndexZusatzfeld As Integer, _
        ByRef InhaltZusatzfeld As String _
        ) As Integer


'----------------------------------------------------------------------------------------------------'
' Überprüfung der Adresse, ob Sperrkennzeichen gesetzt ist
' Rückgabewert:
' 0 bedeutet Ok, eine Zahl ungleich 0 bedeutet error !
'----------------------------------------------------------------------------------------------------'
    Public Declare Function TELLERIO_SDSCheckAdressZugriff Lib "apisds.dll" Alias "SDSCheckAdressZugriff" (ByVal HWND_SDS As Integer, _
    ByRef SDSAdressKey As String) As Integer


'----------------------------------------------------------------------------------------------------'
' Adresse Sperrkennzeichen entfernen
' Rückgabewert:
' 0 bedeutet Ok, eine Zahl ungleich 0 bedeutet error !
'----------------------------------------------------------------------------------------------------'
    Public Declare Function TELLERIO_SDSDelAdresse Lib "apisds.dll" Alias "SDSDelAdresse" (ByVal HWND_SDS As Integer, _
    ByRef SDSAdressKey As String, _
                            ByRef OpapiKennwort As String) As Integer

'----------------------------------------------------------------------------------------------------'
' Ansprechpartner ermitteln/setzen
' Rückgabewert:
' 0 bedeutet Ok, eine Zahl ungleich 0 bedeutet error !
'----------------------------------------------------------------------------------------------------'
    Public Declare Function TELLERIO_SDSSetAnsprechpartner Lib "apisds.dll" Alias "SDSSetAnsprechpartner" ( _
        HWND_SDS As Integer, _
        lfdnr As Integer, _
        ByRef anrede As String, _
        ByRef vorname As String, _
        ByRef nachname As String, _
        ByRef position As String, _
        ByRef telefon As String, _
        ByRef telefax As String, _
        ByRef email As String, _
        ByRef mobil As String) As Integer

'----------------------------------------------------------------------------------------------------'
' Ansprechpartner sichern
' Rückgabewert:
' 0 bedeutet Ok, eine Zahl ungleich 0 bedeutet error !
'----------------------------------------------------------------------------------------------------'
    Public Declare Function TELLERIO_SDSPutAnsprechpartner Lib "apisds.dll" Alias "SDSPutAnsprechpartner" (ByVal HWND_SDS As Integer, _
    ByRef SDSAdressKey As String, _
    ByVal SDSAnsprechpartner As Integer, _
    ByVal releaseFlag As Integer, _
    ByRef lfdnr As Integer) As Integer

'----------------------------------------------------------------------------------------------------'
' Verbindung zwischen Adresse und SDS-Adressschlüssel ermitteln
' Rückgabewert:
' 0 bedeutet Ok, eine Zahl ungleich 0 bedeutet error !
'----------------------------------------------------------------------------------------------------'
    Public Declare Function TELLERIO_SDSGetAdressConnection Lib "apisds.dll" Alias "SDSGetAdressConnection" (ByVal HWND_SDS As Integer, _
    ByRef Ident_Adresse As String, _
    ByRef adresskey As String) As Integer

'----------------------------------------------------------------------------------------------------'
' Eingefügte RG vom SDS übernehmen
' Rückgabewert:
' 0 bedeutet Ok, eine Zahl ungleich 0 bedeutet error !
'----------------------------------------------------------------------------------------------------'
    Public Declare Function TELLERIO_SDSGetBbAuftragJournal Lib "apisds.dll" Alias "SDSGetBbAuftragJournal" (ByVal HWND_SDS As Integer, _
    ByVal SDSBelkr As Integer, _
    ByRef Firma As String, _
    ByRef Kostenstelle As String, _
    ByRef Ident_Adresse As String, _
    ByRef SDSNr_Bestell As String) As Integer

'SDS Schnittstelle zum Fibu-Modul
'----------------------------------------------------------------------------------------------------'
' Lieferant erfassen
' Rückgabewert:
' 0 bedeutet Ok, eine Zahl ungleich 0 bedeutet error !
'Parameter:
'----------------------------------------------------------------------------------------------------'

    Public Declare Function TELLERIO_SDSPutBbRechnung Lib "apisds.dll" Alias "SDSPutBbRechnung" (ByVal HWND_SDS As Integer, _
    ByVal SDSBelkr As Integer, _
    ByRef Firma As String, _
    ByRef Kostenstelle As String, _
    ByVal Nr_Bestell As Integer, _
    ByRef Ident_Adresse As String, _
    ByRef Kto As String, _
    ByRef Text As String, _
    ByRef Beleg As String, _
    ByRef Dat_Beleg As String, _
    ByRef Lemo As String, _
    ByRef Betrag_EU As String, _
    ByRef Ident_Archiv As String, _
    ByRef ID As String) As Integer

    'Rechnung erfassen/aktualisieren
    'Wenn noch keine Verknüpfung zwischen dem Archiv und der Rechnung, dann wird sie durch
    'diese Funktion erzeugt.
    'Parameter Ident_Archiv: Identifikation des Archiv, unbedingt füllen mit Blank, wenn nicht
    'benötigt
    '----------------------------------------------------------------------------------------------------'
    ' Zahlung erfassen
    ' Rückgabewert:
    ' 0 bedeutet Ok, eine Zahl ungleich 0 bedeutet error !
    ' Parameter:
    '----------------------------------------------------------------------------------------------------'

    Public Declare Function TELLERIO_SDSPutZahlung Lib "apisds.dll" Alias "SDSPutZahlung" (ByVal HWND_SDS As Integer, _
       ByVal SDSBelkr As Integer, _
       ByVal Nr_Bestell As Integer, _
       ByRef ID_RechBu As String, _
       ByRef Dat_Zahl As String, _
       ByRef Beleg As String, _
       ByRef Zahlbetrag As String) As Integer

    'Zahlung erfassen/aktualisieren. Aktuallisiert die Rechnung wenn Zahlbetrag = Nettobetrag.
    '----------------------------------------------------------------------------------------------------'
    ' Transaktion fesschreiben:
    ' Rückgabewert:
    ' 0 bedeutet Ok, eine Zahl ungleich 0 bedeutet error !
    '----------------------------------------------------------------------------------------------------'

    Public Declare Function TELLERIO_SDSCommit Lib "apisds.dll" Alias "SDSCommit" ( _
ByVal HWND_SDS As Integer) As Integer

    ''' <summary>
    ''' SDS_LoescheAdresse, SDS_SchreibeAdresse and SDS_SchreibeAnsprechpartner call this after a
    ''' nonzero DLL result and from their exception handlers. The archive methods never call
    ''' SDSCommit or SDSRollback.
    ''' </summary>
    Public Declare Function TELLERIO_SDSRollback Lib "apisds.dll" Alias "SDSRollback" ( _
ByVal HWND_SDS As Integer) As Integer

#End Region

#Region "Funktionen"


#Region "SDS Service Funktionen"

    ''' <summary>
    ''' Reads the whole keyword table GLARCHIVSW into memory. The data adapter opens and closes the
    ''' connection itself during Fill, so the returned table stays usable after the Finally block
    ''' disposes the connection. On any error the exception goes to Fehlermeldung and the result is
    ''' Nothing, which MacheSDSArchivZeil treats as "skip this ZUSATZ row".
    ''' </summary>
    Private Function EinlesenARCHIVSW() As DataTable
        Dim cnnTELLERIO As Odbc.OdbcConnection = Nothing
        Dim odcCommand As Odbc.OdbcCommand = Nothing
        Dim daxAdapter As Odbc.OdbcDataAdapter = Nothing
        Dim dtTable As New DataTable
        Try
            cnnTELLERIO = New Odbc.OdbcConnection(GLDLLVar.cnnStrgDBIBS)
            odcCommand = New Odbc.OdbcCommand
            odcCommand.Connection = cnnTELLERIO
            odcCommand.CommandText = "SELECT * FROM GLARCHIVSW"
            odcCommand.CommandType = CommandType.Text
            daxAdapter = New OdbcDataAdapter(odcCommand)
            daxAdapter.Fill(dtTable)
            Return dtTable
        Catch ex As Exception
            ' Every exception handler in this class builds a Fehlermeldung from the current stack
            ' trace and the exception and then returns a neutral value instead of rethrowing.
            ' Callers therefore only ever see Nothing, False or an empty string.
            Dim ST As New StackTrace
            Dim fhm As New Fehlermeldung(ST, ex, False, "")
            Return Nothing
        Finally
            If daxAdapter IsNot Nothing Then daxAdapter.Dispose()
            If odcCommand IsNot Nothing Then odcCommand.Dispose()
            If cnnTELLERIO IsNot Nothing Then cnnTELLERIO.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Sends each row of an archive table to the open archive as one line, in row order. Rows whose
    ''' value is blank after TrimEnd are skipped. For a ZUSATZ row, the keyword slot in
    ''' SDS_ARCHIV_TELLERIO_SW is looked up as LFDNR in GLARCHIVSW, and that row's NR_SCHLAGWORT
    ''' plus ";" is put in front of the value. For example, a JOURNAL_NR row (slot 2) with value
    ''' "17-3-5-1" is sent as line type 11 with text "&lt;NR_SCHLAGWORT of LFDNR 2&gt;;17-3-5-1". An
    ''' exception stops the remaining rows, and lines already added stay in the archive.
    ''' </summary>
    Private Sub MacheSDSArchivZeil(ByVal ue_SDSHandle As Integer, ByVal ue_HWND_SDSARCHIV As Integer, ByVal ue_DataTable As DataTable)
        ' The keyword table is loaded lazily on the first ZUSATZ row. If the load returns Nothing,
        ' the variable stays Nothing and the next ZUSATZ row tries the load again.
        Dim dtSDS_TELLERIO_SW As DataTable = Nothing             ' Nur einmal je Aufruf einlesen!
        Dim strVorwort As String = ""
        Try
            For Each drwDRW As DataRow In ue_DataTable.Rows
                ' Wenn Value = "" => keine Archivzeile bilden => kein Laufzeitfehler!

                If drwDRW("SDS_ARCHIV_WERT").ToString.TrimEnd = "" Then
                Else
                    ' The SDS_ARCHIV_ID column holds enumSDS_ARCHIV values, so CInt yields the
                    ' line type number, for example 11 for ZUSATZ.
                    If CInt(drwDRW("SDS_ARCHIV_ID")) = enumSDS_ARCHIV.ZUSATZ Then
                        If dtSDS_TELLERIO_SW Is Nothing Then
                            ' SDS_ARCHIV_TELLERIO_SW_WERT einlesen ..
                            dtSDS_TELLERIO_SW = EinlesenARCHIVSW()
                            ' Without the keyword table no prefix can be built, so the row is
                            ' dropped rather than sent without its keyword number.
                            If dtSDS_TELLERIO_SW Is Nothing Then Continue For
                        End If
                        ' Filter mit der LFDNR (das entspricht dem Inhalt von lSDSArchiv.ZeilenText LAENGE = 2
                        ' Das gilt für die lSDSArchiv.Zeilenart 't00','g00','w00','v00','s00'
                        dtSDS_TELLERIO_SW.DefaultView.RowFilter = "LFDNR=" & CInt(drwDRW("SDS_ARCHIV_TELLERIO_SW"))
                        ' Zero matches or more than one match for the LFDNR both leave the row
                        ' unsent.
                        If dtSDS_TELLERIO_SW.DefaultView.Count = 1 Then
                            strVorwort = dtSDS_TELLERIO_SW.DefaultView.Item(0)("NR_SCHLAGWORT").ToString & ";"
                        Else
                            Continue For
                        End If
                    Else
                        ' strVorwort lives across iterations, so it must be cleared here.
                        ' Otherwise a plain row would inherit the prefix of the previous ZUSATZ
                        ' row.
                        strVorwort = ""
                    End If
                    ' The DLL's return value is not inspected, so a rejected line does not stop
                    ' the lines after it.
                    TELLERIO_SDSAddArchivZeil(ue_SDSHandle, ue_HWND_SDSARCHIV, _
                    CInt(drwDRW("SDS_ARCHIV_ID")), strVorwort & drwDRW("SDS_ARCHIV_WERT").ToString)
                End If
            Next
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim fhm As New Fehlermeldung(ST, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Sends the delete for the address ident under the program name TELLERIO. Commits on a zero
    ''' result. Otherwise it rolls back and shows a message.
    ''' </summary>
    Public Function SDS_LoescheAdresse(ByVal ue_IDENT As Long) As Boolean
        ' The ident is right-padded with spaces before it goes to the DLL as a fixed-width key.
        Dim strSDS_IDENT As String = ""
        Dim intLen As Integer
        Dim i As Integer
        Dim strSDS_USER As String
        Try
            strSDS_IDENT = ue_IDENT.ToString
            intLen = strSDS_IDENT.Length()
            ' The loop runs from the current length to 100 inclusive, adding 101 minus length
            ' spaces, so the key is always 101 characters long. For example, ident 12345 (5
            ' characters) gets 96 spaces. An ident longer than 100 characters would get none, but
            ' a Long has at most 20.
            For i = intLen To 100
                strSDS_IDENT = strSDS_IDENT & " "
            Next
            ' The same program name is passed as OpapiKennwort in SDS_SchreibeAdresse.
            strSDS_USER = "TELLERIO"
            If TELLERIO_SDSDelAdresse(GLDLLVar.SDSHandle, strSDS_IDENT, strSDS_USER) = 0 Then
                TELLERIO_SDSCommit(GLDLLVar.SDSHandle)
                Return True
            Else
                TELLERIO_SDSRollback(GLDLLVar.SDSHandle)
                MessageBox.Show("Adresse kann in SDS nicht gelöst werden.", "SDS_LoescheAdresse", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return False
        Catch ex As Exception
            ' A rollback is also issued when the DLL call itself throws, so no half-finished
            ' delete stays pending on the session.
            TELLERIO_SDSRollback(GLDLLVar.SDSHandle)
            Dim ST As New StackTrace
            Dim fhm As New Fehlermeldung(ST, ex, False, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes an address to SDS in two steps: SDSSetAdresse(Ex) builds the record and returns a
    ''' handle, and SDSPutAdresse(Ex) stores it under the program name TELLERIO, followed by a
    ''' commit or a rollback. Every text field is TrimEnd-ed before it is passed. The optional NAME3
    ''' is only sent when the Ex variants are used.
    ''' </summary>
    Public Function SDS_SchreibeAdresse(ByVal ue_IDENT As Long, _
        ByVal ue_ANREDE As String, _
        ByVal ue_NAME1 As String, _
        ByVal ue_NAME2 As String, _
        ByVal ue_STR As String, _
        ByVal ue_PF As String, _
        ByVal ue_LKZ As String, _
        ByVal ue_PLZ_STR As String, _
        ByVal ue_PLZ_PF As String, _
        ByVal ue_ORT As String, _
        ByVal ue_TEL As String, _
        ByVal ue_FAX As String, _
        ByVal ue_E_MAIL1 As String, _
        ByVal ue_INTERNET As String, _
        Optional ByVal ue_NAME3 As String = "") As Boolean
        ' Holds the record handle returned by the Set call. It is only meaningful as input to the
        ' matching Put call.
        Dim SDS_ADRESSE As Integer = 0
        Dim strFremdSchluessel As String = ""
        Dim blnAdresseLocked As Boolean = False
        ' A 101-space buffer, the same width as the padded idents elsewhere in the class, so the
        ' DLL has room to write the address key back through the ByRef argument.
        Dim strSDSOpkey As String = New String(" "c, 101)
        Try
            ' A foreign key is only built on DLL builds from 20121024 on. On older builds, and
            ' whenever the ident is already connected, an empty foreign key is sent.
            If GLDLLVar.SDSBuild >= CInt(20121024) Then
                Dim strIdentADR As String = New String(" "c, 101)
                ' A zero result means the ident already has an address connection, so no new
                ' foreign key is made. The key found in strIdentADR is not used further.
                If TELLERIO_SDSGetAdressConnection(GLDLLVar.SDSHandle, ue_IDENT.ToString, strIdentADR) = 0 Then
                Else
                    strFremdSchluessel = "I" & ue_IDENT.ToString
                    ' Up to 30 characters: as much of the upper-cased first name line as fits,
                    ' followed by "I" and the ident. For example, ident 4711 gives "I4711" (5
                    ' characters), so up to 25 characters of the name are kept, and "Müller GmbH"
                    ' becomes "MÜLLER GMBHI4711".
                    strFremdSchluessel = Mid(ue_NAME1.TrimEnd.ToUpper, 1, 30 - strFremdSchluessel.Length) & strFremdSchluessel
                End If
            End If
            ' From version 8405 on, the Ex variants are used, which take the additional address
            ' fields. The six extra fields are sent as empty strings and only NAME3 is filled.
            If GLDLLVar.SDSVersion >= CInt(8405) Then
                SDS_ADRESSE = TELLERIO_SDSSetAdresseEx(GLDLLVar.SDSHandle, _
                    ue_IDENT.ToString, _
                    strFremdSchluessel, _
                    ue_ANREDE.TrimEnd, _
                    ue_NAME1.TrimEnd, _
                    ue_NAME2.TrimEnd, _
                    ue_STR.TrimEnd, _
                    ue_PF.TrimEnd, _
                    ue_LKZ.TrimEnd, _
                    ue_PLZ_STR.TrimEnd, _
                    ue_PLZ_PF.TrimEnd, _
                    ue_ORT.TrimEnd, _
                    ue_TEL.TrimEnd, _
                    ue_FAX.TrimEnd, _
                    ue_E_MAIL1.TrimEnd, _
                    ue_INTERNET.TrimEnd, _
                    "", "", "", "", "", "", _
                    ue_NAME3.TrimEnd)

                ' Only a zero result counts as success. Anything else rolls back and shows the
                ' message, and the caller gets False.
                If TELLERIO_SDSPutAdresseEx(GLDLLVar.SDSHandle, SDS_ADRESSE, "TELLERIO", 1, strSDSOpkey) = 0 Then
                    TELLERIO_SDSCommit(GLDLLVar.SDSHandle)
                    Return True
                Else
                    TELLERIO_SDSRollback(GLDLLVar.SDSHandle)
                    MessageBox.Show("Adresse kann in SDS nicht geschrieben werden.", "SSDS_SchreibeAdresse", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Else
                SDS_ADRESSE = TELLERIO_SDSSetAdresse(GLDLLVar.SDSHandle, _
                    ue_IDENT.ToString, _
                    strFremdSchluessel, _
                    ue_ANREDE.TrimEnd, _
                    ue_NAME1.TrimEnd, _
                    ue_NAME2.TrimEnd, _
                    ue_STR.TrimEnd, _
                    ue_PF.TrimEnd, _
                    ue_LKZ.TrimEnd, _
                    ue_PLZ_STR.TrimEnd, _
                    ue_PLZ_PF.TrimEnd, _
                    ue_ORT.TrimEnd, _
                    ue_TEL.TrimEnd, _
                    ue_FAX.TrimEnd, _
                    ue_E_MAIL1.TrimEnd, _
                    ue_INTERNET.TrimEnd, _
                    "")
                If TELLERIO_SDSPutAdresse(GLDLLVar.SDSHandle, SDS_ADRESSE, "TELLERIO", 1, strSDSOpkey) = 0 Then
                    TELLERIO_SDSCommit(GLDLLVar.SDSHandle)
                    Return True
                Else
                    TELLERIO_SDSRollback(GLDLLVar.SDSHandle)
                    MessageBox.Show("Adresse kann in SDS nicht geschrieben werden.", "SSDS_SchreibeAdresse", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If

        Catch ex As Exception
            ' Nothing returned from a Boolean function becomes False, so an exception looks the
            ' same to the caller as a rejected write.
            TELLERIO_SDSRollback(GLDLLVar.SDSHandle)
            Dim ST As New StackTrace
            Dim fhm As New Fehlermeldung(ST, ex, False, "")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds a contact record from the given fields and saves it under the address ident. The Set
    ''' call returns a record handle, and the Put call attaches that handle to the address key with
    ''' releaseFlag 1. A zero result from the Put call commits and anything else rolls back with a
    ''' message. An exception also rolls back, and Nothing reaches the caller as False.
    ''' </summary>
    Public Function SDS_SchreibeAnsprechpartner( _
                ByVal ue_IDENT As Long, _
                ByVal ue_LFDNR As Integer, _
                ByVal ue_ANREDE As String, _
                ByVal ue_VORNAME As String, _
                ByVal ue_NACHNAME As String, _
                ByVal ue_POSITION As String, _
                ByVal ue_TELEFON As String, _
                ByVal ue_TELEFAX As String, _
                ByVal ue_EMAIL As String, _
                ByVal ue_MOBIL As String) As Boolean
        Dim SDS_ANSPRECHPARTNER As Integer = 0
        ' Passed ByRef to SDSPutAnsprechpartner, so the DLL can write the contact's running number
        ' into it.
        Dim SDS_LFDNR As Integer = 0
        Dim strSDS_IDENT As String = ""
        Try
            SDS_ANSPRECHPARTNER = TELLERIO_SDSSetAnsprechpartner(GLDLLVar.SDSHandle, _
                                        ue_LFDNR, _
                                        ue_ANREDE.TrimEnd, _
                                        ue_VORNAME.TrimEnd, _
                                        ue_NACHNAME.TrimEnd, _
                                        ue_POSITION.TrimEnd, _
                                        ue_TELEFON.TrimEnd, _
                                        ue_TELEFAX.TrimEnd, _
                                        ue_EMAIL.TrimEnd, _
                                        ue_MOBIL.TrimEnd)
            ' The address key is padded to 101 characters exactly as in SDS_LoescheAdresse: ident
            ' 4711 gets 97 spaces.
            strSDS_IDENT = ue_IDENT.ToString
            Dim intLen As Integer = strSDS_IDENT.Length()
            For i As Integer = intLen To 100
                strSDS_IDENT = strSDS_IDENT & " "
            Next
            If TELLERIO_SDSPutAnsprechpartner(GLDLLVar.SDSHandle, strSDS_IDENT, SDS_ANSPRECHPARTNER, 1, SDS_LFDNR) = 0 Then
                TELLERIO_SDSCommit(GLDLLVar.SDSHandle)
                Return True
            Else
                TELLERIO_SDSRollback(GLDLLVar.SDSHandle)
                MessageBox.Show("Ansprechpartner kann in SDS nicht geschrieben werden.", "SDS_SchreibeAnsprechpartner", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As Exception
            TELLERIO_SDSRollback(GLDLLVar.SDSHandle)
            Dim ST As New StackTrace
            Dim fhm As New Fehlermeldung(ST, ex, False, "")
            Return Nothing
        End Try
    End Function
#End Region


#Region "ARCHIVIERUNGSFUNKTIONEN"

    ''' <summary>
    ''' Creates the empty archive table that every archiving method fills. Callers add rows
    ''' positionally as (line type, keyword slot, value), so the column order here must not change.
    ''' The keyword slot is only read for ZUSATZ rows, and other rows pass DBNull or Nothing there.
    ''' The value column is a string, so callers convert numbers and dates with ToString first.
    ''' </summary>
    Public Function SDS_Mache_Archiv_Tabelle() As Data.DataTable
        Try
            Dim DT As New DataTable
            With DT
                .Columns.Add("SDS_ARCHIV_ID", GetType(enumSDS_ARCHIV))
                .Columns.Add("SDS_ARCHIV_TELLERIO_SW", GetType(enumTELLERIO_SW))
                .Columns.Add("SDS_ARCHIV_WERT", GetType(String))
            End With
            Return DT
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim fhm As New Fehlermeldung(ST, ex, False, "")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Creates a new archive, writes the table's rows and closes the archive with flag 1.
    ''' MacheSDSArchivZeil handles its own errors, so True only means that opening and closing did
    ''' not throw, not that every line was accepted.
    ''' </summary>
    Public Function SDS_Archivieren(ByVal ue_SDSHandle As Integer, ByVal ue_DataTable As DataTable) As Boolean
        Dim lngHWND_SDSARCHIV As Integer = 0
        Try
            lngHWND_SDSARCHIV = TELLERIO_SDSOpenArchiv(ue_SDSHandle)
            MacheSDSArchivZeil(ue_SDSHandle, lngHWND_SDSARCHIV, ue_DataTable)
            TELLERIO_SDSCloseArchiv(ue_SDSHandle, lngHWND_SDSARCHIV, 1)
            Return True
        Catch ex As Exception
            ' Only a handle above zero is treated as open, so a failure before or during
            ' SDSOpenArchiv does not trigger a close call.
            If lngHWND_SDSARCHIV > 0 Then _
                TELLERIO_SDSCloseArchiv(ue_SDSHandle, lngHWND_SDSARCHIV, -2)
            Dim ST As New StackTrace
            Dim fhm As New Fehlermeldung(ST, ex, False, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Attaches a message to an archive. If the given ident already has a viewer connection, that
    ''' archive is reopened and only the message lines are written. Otherwise a new archive is
    ''' opened and first receives the keyword GLDLLVar.SDS_NACHRICHT_KENNWORT, the current user and,
    ''' when given, the address ident and short text. For example, an existing archive gets 4 rows,
    ''' while a new one with address 4711 and a short text gets 8 rows. Row order is the order in
    ''' which the lines reach the archive.
    ''' </summary>
    Public Function SDS_Nachricht(ByVal ue_SDSHandle As Integer, _
                  ByVal ue_ARCHIV_IDENT As String, _
                  ByVal ue_SDS_USER As String, _
                  ByVal ue_SDS_Nachricht As String, _
                  Optional ByVal ue_IDENT_ADRESSE As Long = 0, _
                  Optional ByVal ue_SDS_Kurztext As String = "") As Boolean
        ' A separate instance is created only to build the archive table, which needs no state
        ' from it.
        Dim sDS As New SDSModule
        Dim lngHWND_SDSARCHIV As Integer = 0
        Try
            Dim DT As DataTable = sDS.SDS_Mache_Archiv_Tabelle
            ' The ident is passed ByVal into this method, so anything the DLL writes back through
            ' the ByRef argument only changes the local copy.
            If TELLERIO_GetViewerConnection(ue_SDSHandle, ue_ARCHIV_IDENT) = 0 Then
                lngHWND_SDSARCHIV = TELLERIO_SDSOpenArchivIdent(ue_SDSHandle, ue_ARCHIV_IDENT)
            Else
                lngHWND_SDSARCHIV = TELLERIO_SDSOpenArchiv(ue_SDSHandle)

                '#### Ausbau der Notwendigen Mandatory Felder für das CustomView ###########################
                DT.Rows.Add(enumSDS_ARCHIV.KENNWORT, System.DBNull.Value, GLDLLVar.SDS_NACHRICHT_KENNWORT)
                DT.Rows.Add(enumSDS_ARCHIV.PERSON, System.DBNull.Value, GLDLLVar.Benutzer) '###############

                If ue_IDENT_ADRESSE > 0 Then DT.Rows.Add(enumSDS_ARCHIV.ADRESSEIDENT, System.DBNull.Value, ue_IDENT_ADRESSE.ToString)
                ' The short text is checked with Trim but sent with TrimEnd, so leading spaces are
                ' kept in the archive.
                If ue_SDS_Kurztext.Trim <> "" Then DT.Rows.Add(enumSDS_ARCHIV.KURZTEXT, System.DBNull.Value, ue_SDS_Kurztext.TrimEnd)
            End If

            ' The file mode line "ADD" goes out on both paths, before the message lines.
            DT.Rows.Add(enumSDS_ARCHIV.DATEIMODUS, System.DBNull.Value, "ADD")

            DT.Rows.Add(enumSDS_ARCHIV.NACHRICHT, System.DBNull.Value, "ja")
            DT.Rows.Add(enumSDS_ARCHIV.PERSON_NACHRICHT, System.DBNull.Value, ue_SDS_USER)
            DT.Rows.Add(enumSDS_ARCHIV.LANGTEXT_NACHRICHT, System.DBNull.Value, ue_SDS_Nachricht)


            MacheSDSArchivZeil(ue_SDSHandle, lngHWND_SDSARCHIV, DT)
            TELLERIO_SDSCloseArchiv(ue_SDSHandle, lngHWND_SDSARCHIV, 1)
            Return True
        Catch ex As Exception
            If lngHWND_SDSARCHIV > 0 Then _
                TELLERIO_SDSCloseArchiv(ue_SDSHandle, lngHWND_SDSARCHIV, -2)
            Dim ST As New StackTrace
            Dim fhm As New Fehlermeldung(ST, ex, False, "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reopens an existing archive and writes the caller's table, after appending the keyword
    ''' "RG-EINGANG", the optional "*IBSSUCHE" keyword and the file mode "ADD". The rows are added
    ''' to the caller's own table, so they remain in it after the call. Calling twice with the same
    ''' table sends the keywords twice.
    ''' </summary>
    Public Function SDS_Verschlagwortung(ByVal ue_SDSHandle As Integer, ByVal ue_Ident As String, _
                  ByVal ue_DataTable As DataTable, ByVal ue_IBSSUCHE As Boolean) As Boolean
        Dim lngHWND_SDSARCHIV As Integer = 0
        Try
            lngHWND_SDSARCHIV = TELLERIO_SDSOpenArchivIdent(ue_SDSHandle, ue_Ident)
            ue_DataTable.Rows.Add(enumSDS_ARCHIV.KENNWORT, System.DBNull.Value, "RG-EINGANG")
            If ue_IBSSUCHE = True Then
                ue_DataTable.Rows.Add(enumSDS_ARCHIV.KENNWORT, System.DBNull.Value, "*IBSSUCHE")
            End If
            ue_DataTable.Rows.Add(enumSDS_ARCHIV.DATEIMODUS, System.DBNull.Value, "ADD")
            MacheSDSArchivZeil(ue_SDSHandle, lngHWND_SDSARCHIV, ue_DataTable)
            TELLERIO_SDSCloseArchiv(ue_SDSHandle, lngHWND_SDSARCHIV, 1)
            Return True
        Catch ex As Exception
            ' The same guarded forced close as in SDS_Archivieren, so an exception after a
            ' successful open does not leave the archive open.
            If lngHWND_SDSARCHIV > 0 Then TELLERIO_SDSCloseArchiv(ue_SDSHandle, lngHWND_SDSARCHIV, -2)
            Dim ST As New StackTrace
            Dim fhm As New Fehlermeldung(ST, ex, False, "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same as the overload above, but without adding any keywords. Only the "ADD" file mode line
    ''' is appended to the caller's table before it is sent.
    ''' </summary>
    Public Function SDS_Verschlagwortung(ByVal ue_SDSHandle As Integer, ByVal ue_Ident As String, _
              ByVal ue_DataTable As DataTable) As Boolean
        Dim lngHWND_SDSARCHIV As Integer = 0
        Try
            lngHWND_SDSARCHIV = TELLERIO_SDSOpenArchivIdent(ue_SDSHandle, ue_Ident)
            ue_DataTable.Rows.Add(enumSDS_ARCHIV.DATEIMODUS, System.DBNull.Value, "ADD")
            MacheSDSArchivZeil(ue_SDSHandle, lngHWND_SDSARCHIV, ue_DataTable)
            TELLERIO_SDSCloseArchiv(ue_SDSHandle, lngHWND_SDSARCHIV, 1)
            Return True
        Catch ex As Exception
            If lngHWND_SDSARCHIV > 0 Then TELLERIO_SDSCloseArchiv(ue_SDSHandle, lngHWND_SDSARCHIV, -2)
            Dim ST As New StackTrace
            Dim fhm As New Fehlermeldung(ST, ex, False, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Issues the next sequential archive identifier from the GLPARAM row FIRMA 0, TELLERIO_SDS,
    ''' ARCHIV_IDENT. Returns an empty string on any failure, so callers must check for "" before
    ''' using the result.
    ''' </summary>
    Public Function NeueIDENT_ARCHIV(ByVal ue_Vorwort As String) As String
        Dim cnnTELLERIO As New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
        Dim odcCommand As New OdbcCommand
        Dim daxAdapter As New OdbcDataAdapter
        Dim dtTable As New DataTable
        Dim drwItem As DataRow
        Dim strItemWert As String = ""
        Dim lngIDENT As Long = 0
        Try
            cnnTELLERIO.Open()
            odcCommand.Connection = cnnTELLERIO
            odcCommand.CommandText = "SELECT * FROM GLPARAM WHERE FIRMA = 0 " & _
                "  AND IDENT = 'TELLERIO_SDS' " & _
                "  AND SO_NR = 'ARCHIV_IDENT'"
            odcCommand.CommandType = CommandType.Text

            daxAdapter.SelectCommand = odcCommand
            'Daten in den Adapter holen.
            daxAdapter.Fill(dtTable)
            ' Any count other than one, including none or several matching rows, leads to a new
            ' parameter row that starts from "IDENT=0". The first ident issued in that case is
            ' therefore 1.
            If dtTable.Rows.Count = 1 Then
                drwItem = dtTable.Rows(0)
            Else
                drwItem = dtTable.NewRow
                drwItem.Item("FIRMA") = 0
                drwItem.Item("IDENT") = "TELLERIO_SDS"
                drwItem.Item("SO_NR") = "ARCHIV_IDENT"
                drwItem.Item("U_VERSION") = "!"
                drwItem.Item("DATEN") = "IDENT=0"
                dtTable.Rows.Add(drwItem)
            End If

            ' GetItemID is given the DATEN text and the key IDENT and fills strItemWert. The
            ' counter only advances when that succeeds and the value parses as a Long. For
            ' example, "IDENT=41" becomes 42. DATEN is then rewritten to just "IDENT=42", and any
            ' other content in that field is replaced.
            If GetItemID(drwItem.Item("DATEN").ToString, "IDENT", strItemWert) AndAlso Long.TryParse(strItemWert, lngIDENT) Then
                lngIDENT += 1
                drwItem.Item("DATEN") = "IDENT=" & lngIDENT.ToString
                ' The command builder derives the INSERT or UPDATE statement from the SELECT.
                ' Passing True makes it use column names as parameter names. The row state decides
                ' which command is needed: a freshly created row is inserted, and an existing one
                ' is updated.
                Dim odbCommandBuilder As New OdbcCommandBuilder(daxAdapter)
                If drwItem.RowState = DataRowState.Added Then
                    daxAdapter.InsertCommand = odbCommandBuilder.GetInsertCommand(True)
                Else
                    daxAdapter.UpdateCommand = odbCommandBuilder.GetUpdateCommand(True)
                End If
                daxAdapter.Update(dtTable)
            Else
                ' Raising here sends control to the Catch, so a counter that cannot be read yields
                ' "" and the row is not written.
                Err.Raise(1000, , "Fehler bei der Ermittlung der IDENT_ARCHIV")
            End If
            ' The counter is padded to 18 digits. A prefix "RG " and a new counter of 42 give
            ' "RG-000000000000000042". A blank prefix gives "TELLERIO-000000000000000042".
            If ue_Vorwort.Trim <> "" Then Return RTrim(ue_Vorwort) & "-" & lngIDENT.ToString("000000000000000000") Else Return "TELLERIO-" & lngIDENT.ToString("000000000000000000")
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim fhm As New Fehlermeldung(ST, ex, False, "")
            Return ""
        Finally
            dtTable.Rows.Clear()
            dtTable.Dispose()
            daxAdapter.Dispose()
            odcCommand.Dispose()
            ' The connection was opened explicitly, unlike in the methods that leave opening to
            ' Fill, so it is closed here before it is disposed.
            If Not cnnTELLERIO.State = ConnectionState.Closed Then cnnTELLERIO.Close()
            cnnTELLERIO.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Tags the archive whose ident is stored in TEXT2 of a ledger booking with that booking's
    ''' data. The first matching FIBUCH row drives the tagging: procedure "FI", the journal key,
    ''' account type, account number and name, document number and date, cost centres, text,
    ''' reference and gross amount. When the tagging succeeds, KZ2 becomes "V" so the booking is not
    ''' tagged twice. True means KZ2 was blank, even if no viewer connection existed. False means no
    ''' row, no ident, KZ2 already set, or an exception.
    ''' </summary>
    Public Function Verschlagwortung_FIBUCH(ByVal ue_FIRMA As Integer, ByVal ue_JOURNAL_NR As Integer, ByVal ue_BELKR As Integer, ByVal ue_USER_NR As Integer, ByVal ue_LFD_NR_USER As Integer) As Boolean
        Dim cnnTELLERIO_Spezial As Odbc.OdbcConnection = Nothing
        Dim odcCommand As Odbc.OdbcCommand = Nothing
        Dim daxAdapter As Odbc.OdbcDataAdapter = Nothing
        Dim dtTable_FIBUCH As New DataTable
        Dim dtArchiv_Tabelle As DataTable = Nothing
        Try
            cnnTELLERIO_Spezial = New Odbc.OdbcConnection(GLDLLVar.cnnStrgDBIBS)
            odcCommand = New Odbc.OdbcCommand
            odcCommand.Connection = cnnTELLERIO_Spezial
            ' Rows match when either LFD_NR_USER or LFD_NR_USER_PR equals the given number. The
            ' sort puts a predictable row first, and row 0 supplies all single-value keywords.
            odcCommand.CommandText = "SELECT * FROM FIBUCH WHERE FIRMA = ? " & _
            "  AND JOURNAL_NR = ? " & _
            "  AND BELKR = ? " & _
            "  AND USER_NR = ? " & _
            "  AND (LFD_NR_USER = ? OR LFD_NR_USER_PR = ?)" & _
            " ORDER BY FIRMA ASC, JOURNAL_NR ASC, BELKR ASC, USER_NR ASC, LFD_NR_USER ASC"
            odcCommand.CommandType = CommandType.Text

            ' ODBC binds "?" placeholders by position, not by name, so these Add calls must stay
            ' in the same order as the placeholders. The last two both carry ue_LFD_NR_USER for
            ' the OR condition.
            odcCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            odcCommand.Parameters.Add("JOURNAL_NR", OdbcType.Int).Value = ue_JOURNAL_NR
            odcCommand.Parameters.Add("BELKR", OdbcType.Int).Value = ue_BELKR
            odcCommand.Parameters.Add("USER_NR", OdbcType.Int).Value = ue_USER_NR
            odcCommand.Parameters.Add("LFD_NR_USER", OdbcType.Int).Value = ue_LFD_NR_USER
            odcCommand.Parameters.Add("LFD_NR_USER_PR", OdbcType.Int).Value = ue_LFD_NR_USER

            daxAdapter = New OdbcDataAdapter(odcCommand)

            ' The UPDATE command is prepared from the SELECT before Fill, so the later Update only
            ' writes back the changed KZ2 of row 0.
            Dim odbCommandBuilder As New OdbcCommandBuilder(daxAdapter)
            daxAdapter.UpdateCommand = odbCommandBuilder.GetUpdateCommand(True)

            daxAdapter.Fill(dtTable_FIBUCH)
            If dtTable_FIBUCH.Rows.Count <> 0 Then
                If dtTable_FIBUCH.Rows(0)("TEXT2").ToString.Trim <> "" Then
                    ' Eine Ident wurde eingetragen
                    If dtTable_FIBUCH.Rows(0)("KZ2").ToString.Trim = "" Then
                        ' A nonzero result means the ident in TEXT2 has no viewer connection.
                        ' Nothing is tagged and KZ2 stays blank, but the method still returns True
                        ' below.
                        If TELLERIO_GetViewerConnection(GLDLLVar.SDSHandle, dtTable_FIBUCH.Rows(0)("TEXT2").ToString) = 0 Then
                            dtArchiv_Tabelle = SDS_Mache_Archiv_Tabelle()
                            ' In Archiv eintragen :
                            ' Button: Anwenden
                            dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.ZUSATZ, enumTELLERIO_SW.TELLERIO_VERFAHREN, "FI")
                            ' The journal key joins four fields with "-". For example, journal 17,
                            ' BELKR 3, user 5 and running number 1 give "17-3-5-1".
                            dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.ZUSATZ, enumTELLERIO_SW.JOURNAL_NR, _
                                                      dtTable_FIBUCH.Rows(0)("JOURNAL_NR").ToString & "-" & _
                                                      dtTable_FIBUCH.Rows(0)("BELKR").ToString & "-" & _
                                                      dtTable_FIBUCH.Rows(0)("USER_NR").ToString & "-" & _
                                                      dtTable_FIBUCH.Rows(0)("LFD_NR_USER").ToString)

                            dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.ZUSATZ, enumTELLERIO_SW.KONTO_ART, dtTable_FIBUCH.Rows(0)("SA").ToString.TrimEnd)
                            dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.ZUSATZ, enumTELLERIO_SW.KONTO, dtTable_FIBUCH.Rows(0)("KTO").ToString)
                            ' Account type "S" reads the name from FISACH. Every other type reads
                            ' the address data from FIPERS_GLADRES by type and account. If no row
                            ' is found, the name, postcode and city keywords are simply left out.
                            If dtTable_FIBUCH.Rows(0)("SA").ToString.TrimEnd = "S" Then
                                Dim drwFISACH As DataRow = GetFISACH_1ROW(ue_FIRMA, CLng(dtTable_FIBUCH.Rows(0)("KTO")))
                                If drwFISACH IsNot Nothing Then
                                    ' Konto muss nicht verschlagwortet werden
                                    dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.ZUSATZ, enumTELLERIO_SW.KONTO_NAME1, drwFISACH.Item("BEZ").ToString.TrimEnd)
                                End If
                            Else
                                Dim drwFIPERS_GLADRES As DataRow = GetFIPERS_GLADRES_1ROW(ue_FIRMA, dtTable_FIBUCH.Rows(0)("SA").ToString, CLng(dtTable_FIBUCH.Rows(0)("KTO")))
                                If drwFIPERS_GLADRES IsNot Nothing Then
                                    'Konto muss verschlagwortet werden (privates MAND und Konto)
                                    If iBSLng(drwFIPERS_GLADRES.Item("IDENT_ADRESSE")) > 0 Then
                                        dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.ZUSATZ, enumTELLERIO_SW.KONTO_IDENT, drwFIPERS_GLADRES.Item("IDENT_ADRESSE").ToString)
                                        dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.ADRESSEIDENT, Nothing, drwFIPERS_GLADRES.Item("IDENT_ADRESSE").ToString)
                                    End If
                                    dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.ZUSATZ, enumTELLERIO_SW.KONTO_NAME1, drwFIPERS_GLADRES.Item("NAME1").ToString.TrimEnd)
                                    dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.ZUSATZ, enumTELLERIO_SW.KONTO_PLZ, drwFIPERS_GLADRES.Item("PLZ_STR").ToString.TrimEnd)
                                    dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.ZUSATZ, enumTELLERIO_SW.KONTO_ORT, drwFIPERS_GLADRES.Item("ORT").ToString.TrimEnd)
                                End If
                            End If
                            ' Document number and date are only tagged when present. For the date,
                            ' the comparison is with Nothing, which for a Date is its minimum
                            ' value.
                            If iBSInt(dtTable_FIBUCH.Rows(0)("BELEG")) > 0 Then
                                dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.ZUSATZ, enumTELLERIO_SW.BELEG_NR, dtTable_FIBUCH.Rows(0)("BELEG").ToString)
                            End If
                            If iBSDate(dtTable_FIBUCH.Rows(0)("DAT_BELEG")) > Nothing Then
                                dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.ZUSATZ, enumTELLERIO_SW.BELEG_DATUM, dtTable_FIBUCH.Rows(0)("DAT_BELEG").ToString)
                            End If
                            ' The cost centres of all matching rows are collected into a
                            ' ";"-delimited list. The leading ";" lets InStr find whole entries
                            ' only, so 10 is not matched inside 100. For example, rows with 100,
                            ' 200, 100 and 0 give ";100;200;", which is trimmed to "100;200".
                            Dim strKST As String = ";"
                            For i As Integer = 0 To dtTable_FIBUCH.Rows.Count - 1
                                If iBSLng(dtTable_FIBUCH.Rows(i)("KOSTENSTELLE")) > 0 Then
                                    If InStr(strKST, ";" & iBSStr(dtTable_FIBUCH.Rows(i)("KOSTENSTELLE")) & ";") = 0 Then
                                        strKST = strKST & iBSStr(dtTable_FIBUCH.Rows(i)("KOSTENSTELLE")) & ";"
                                    End If
                                End If
                            Next
                            ' If no cost centre was found, the string ";" becomes "" here, and the
                            ' Trim check below skips both the KST keyword and the project line.
                            If strKST.StartsWith(";") Then strKST = Mid(strKST, 2)
                            If strKST.EndsWith(";") Then strKST = Mid(strKST, 1, strKST.Length - 1)
                            If strKST.Trim <> "" Then
                                dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.ZUSATZ, enumTELLERIO_SW.KST, strKST)
                                Dim arrKST() As String = strKST.Split(";"c)
                                For Each strKST_EINZEL As String In arrKST
                                    ' The KST keyword gets the full list, but only the first cost
                                    ' centre becomes the PROJEKT line, for example "100" out of
                                    ' "100;200".
                                    dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.PROJEKT, Nothing, strKST_EINZEL)
                                    Exit For    'Es darf nur ein Projekt eingetragen werden!
                                Next
                            End If
                            dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.ZUSATZ, enumTELLERIO_SW.TEXT, dtTable_FIBUCH.Rows(0)("TEXT").ToString.TrimEnd)
                            dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.ZUSATZ, enumTELLERIO_SW.REF, dtTable_FIBUCH.Rows(0)("REF").ToString.TrimEnd)
                            dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.ZUSATZ, enumTELLERIO_SW.BETRAG_BRUTTO, iBSDbl(dtTable_FIBUCH.Rows(0)("BETRAG_EU")).ToString)

                            ' KZ2 is set to "V" only when the tagging call reports success. On
                            ' False the booking stays unmarked and a later call tags it again.
                            If SDS_Verschlagwortung(GLDLLVar.SDSHandle, dtTable_FIBUCH.Rows(0)("TEXT2").ToString, dtArchiv_Tabelle, False) Then
                                dtTable_FIBUCH.Rows(0)("KZ2") = "V"
                                daxAdapter.Update(dtTable_FIBUCH)
                            End If
                        End If
                        Return True
                    End If
                End If
            End If
            Return False
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim fhm As New Fehlermeldung(ST, ex, False, "")
            Return False
        Finally
            If dtArchiv_Tabelle IsNot Nothing Then dtTable_FIBUCH.Dispose()
            dtTable_FIBUCH.Dispose()
            If daxAdapter IsNot Nothing Then daxAdapter.Dispose()
            If odcCommand IsNot Nothing Then odcCommand.Dispose()
            If cnnTELLERIO_Spezial IsNot Nothing Then
                If Not cnnTELLERIO_Spezial.State = ConnectionState.Closed Then cnnTELLERIO_Spezial.Close()
                cnnTELLERIO_Spezial.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Tags only the address of a booking's archive and marks the booking with KZ2 "A". Both blank
    ''' and "A" are accepted, so this can run repeatedly, but a booking already marked "V" by
    ''' Verschlagwortung_FIBUCH is left alone and gets False. The address line is added only for
    ''' non-"S" accounts with a positive address ident and when GLDLLVar.SDSAdresse is "JA".
    ''' </summary>
    Public Function Verschlagwortung_FIBUCH_NurAdresse(ByVal ue_FIRMA As Integer, ByVal ue_JOURNAL_NR As Integer, ByVal ue_BELKR As Integer, ByVal ue_USER_NR As Integer, ByVal ue_LFD_NR_USER As Integer) As Boolean
        Dim cnnTELLERIO As Odbc.OdbcConnection = Nothing
        Dim odcCommand As Odbc.OdbcCommand = Nothing
        Dim daxAdapter As Odbc.OdbcDataAdapter = Nothing
        Dim dtTable_FIBUCH As New DataTable
        Dim dtArchiv_Tabelle As DataTable = Nothing
        Try
            cnnTELLERIO = New Odbc.OdbcConnection(GLDLLVar.cnnStrgDBIBS)
            odcCommand = New Odbc.OdbcCommand
            odcCommand.Connection = cnnTELLERIO
            odcCommand.CommandText = "SELECT * FROM FIBUCH WHERE FIRMA = ? " & _
            "  AND JOURNAL_NR = ? " & _
            "  AND BELKR = ? " & _
            "  AND USER_NR = ? " & _
            "  AND (LFD_NR_USER = ? OR LFD_NR_USER_PR = ?)" & _
            " ORDER BY FIRMA ASC, JOURNAL_NR ASC, BELKR ASC, USER_NR ASC, LFD_NR_USER ASC"
            odcCommand.CommandType = CommandType.Text

            odcCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            odcCommand.Parameters.Add("JOURNAL_NR", OdbcType.Int).Value = ue_JOURNAL_NR
            odcCommand.Parameters.Add("BELKR", OdbcType.Int).Value = ue_BELKR
            odcCommand.Parameters.Add("USER_NR", OdbcType.Int).Value = ue_USER_NR
            odcCommand.Parameters.Add("LFD_NR_USER", OdbcType.Int).Value = ue_LFD_NR_USER
            odcCommand.Parameters.Add("LFD_NR_USER_PR", OdbcType.Int).Value = ue_LFD_NR_USER

            daxAdapter = New OdbcDataAdapter(odcCommand)

            Dim odbCommandBuilder As New OdbcCommandBuilder(daxAdapter)
            daxAdapter.UpdateCommand = odbCommandBuilder.GetUpdateCommand(True)

            daxAdapter.Fill(dtTable_FIBUCH)
            If dtTable_FIBUCH.Rows.Count <> 0 Then
                If dtTable_FIBUCH.Rows(0)("TEXT2").ToString.Trim <> "" Then
                    ' Eine Ident wurde eingetragen
                    If dtTable_FIBUCH.Rows(0)("KZ2").ToString.Trim = "" OrElse dtTable_FIBUCH.Rows(0)("KZ2").ToString.Trim = "A" Then                     'ungeachtet ob bereits verschlagwortet oder nicht wird die Adresse verschlagwortet.
                        ' When the ident has no viewer connection, the tagging is skipped, but KZ2
                        ' is still set to "A" below.
                        If TELLERIO_GetViewerConnection(GLDLLVar.SDSHandle, dtTable_FIBUCH.Rows(0)("TEXT2").ToString) = 0 Then
                            dtArchiv_Tabelle = SDS_Mache_Archiv_Tabelle()
                            If dtTable_FIBUCH.Rows(0)("SA").ToString.TrimEnd = "S" Then
                                '+++ Konto muss nicht verschlagwortet werden
                            Else
                                Dim drwFIPERS_GLADRES As DataRow = GetFIPERS_GLADRES_1ROW(ue_FIRMA, dtTable_FIBUCH.Rows(0)("SA").ToString, CLng(dtTable_FIBUCH.Rows(0)("KTO")))
                                If drwFIPERS_GLADRES IsNot Nothing Then
                                    'Konto muss verschlagwortet werden (privates MAND und Konto)
                                    If iBSLng(drwFIPERS_GLADRES.Item("IDENT_ADRESSE")) > 0 Then
                                        If GLDLLVar.SDSAdresse = "JA" Then
                                            dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.ADRESSEIDENT, Nothing, drwFIPERS_GLADRES.Item("IDENT_ADRESSE").ToString)
                                        End If
                                    End If
                                End If

                            End If
                            ' The four-argument overload is used here, so even an empty table
                            ' still receives the "RG-EINGANG" keyword and the "ADD" line. The
                            ' result is not checked.
                            SDS_Verschlagwortung(GLDLLVar.SDSHandle, dtTable_FIBUCH.Rows(0)("TEXT2").ToString, dtArchiv_Tabelle, False)
                        End If

                        ' This assignment sits outside the viewer-connection check, so the booking
                        ' is marked "A" whenever KZ2 was blank or "A", whatever happened in SDS.
                        dtTable_FIBUCH.Rows(0)("KZ2") = "A"                    'nachdem die Adresse verschlagwortet wurde - Kennzeichen neu setzen oder überschreiben
                        daxAdapter.Update(dtTable_FIBUCH)
                        Return True
                    End If
                End If
            End If
            Return False
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim fhm As New Fehlermeldung(ST, ex, False, "")
            Return False
        Finally
            If dtArchiv_Tabelle IsNot Nothing Then dtTable_FIBUCH.Dispose()
            dtTable_FIBUCH.Dispose()
            If daxAdapter IsNot Nothing Then daxAdapter.Dispose()
            If odcCommand IsNot Nothing Then odcCommand.Dispose()
            If cnnTELLERIO IsNot Nothing Then
                If Not cnnTELLERIO.State = ConnectionState.Closed Then cnnTELLERIO.Close()
                cnnTELLERIO.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Tags an invoice archive with its address and its cost centre (client and cost centre).
    ''' Nothing is sent unless the ident has a viewer connection and at least one of the address
    ''' ident or cost centre is positive. The three-argument overload adds no keywords, only "ADD".
    ''' For example, address 0 with cost centre 500 for client 1 sends PROJEKT_MANDANT "1" and
    ''' PROJEKT_KOSTENSTELLE "500". The result is True whenever no exception occurs, including when
    ''' nothing was tagged.
    ''' </summary>
    Public Function Verschlagwortung_ReBu_AdresseKst(ByVal ue_IDENT_ARCHIV As String, ByVal ue_IDENT_ADRESSE As Long, ByVal ue_FIRMA As Integer, ByVal ue_KST As Long) As Boolean
        Dim dtArchiv_Tabelle As DataTable = Nothing
        Try
            If TELLERIO_GetViewerConnection(GLDLLVar.SDSHandle, ue_IDENT_ARCHIV) = 0 AndAlso _
                (ue_IDENT_ADRESSE > 0 OrElse ue_KST > 0) Then
                dtArchiv_Tabelle = SDS_Mache_Archiv_Tabelle()
                ' The address line also depends on GLDLLVar.SDSAdresse being "JA". With a positive
                ' address but a different setting and no cost centre, only the "ADD" line is
                ' written.
                If ue_IDENT_ADRESSE > 0 AndAlso GLDLLVar.SDSAdresse = "JA" Then dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.ADRESSEIDENT, Nothing, ue_IDENT_ADRESSE.ToString)
                If ue_KST > 0 Then
                    dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.PROJEKT_MANDANT, Nothing, ue_FIRMA.ToString)
                    dtArchiv_Tabelle.Rows.Add(enumSDS_ARCHIV.PROJEKT_KOSTENSTELLE, Nothing, ue_KST.ToString)
                End If
                SDS_Verschlagwortung(GLDLLVar.SDSHandle, ue_IDENT_ARCHIV, dtArchiv_Tabelle)
            End If
            Return True
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim fhm As New Fehlermeldung(ST, ex, False, "")
            Return False
        Finally
            If dtArchiv_Tabelle IsNot Nothing Then dtArchiv_Tabelle.Dispose()
        End Try
    End Function
#End Region


#End Region


End Class
