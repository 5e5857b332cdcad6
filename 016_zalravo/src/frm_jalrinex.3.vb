' Partial class of the form frm_jalrinex that adds two things: a routine that writes the release
' history to optionen_help_wr, and a set of properties that pass values to and from
' underscore-prefixed fields of the same class. The routine writes one line per call, so the order
' of the calls is the order of the text. Every property setter stores the given value directly.
' Only nummer transforms its value, on read.
Imports Microsoft.Win32
Imports System
Imports System.Xml
Imports System.Environment
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.DataFormats
Imports System.Security.Permissions
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Data.OracleClient


Partial Public Class frm_jalrinex
    Inherits System.Windows.Forms.Form

#Region "globale Deklarationen"

    ''' <summary>
    ''' Writes the release notes as a fixed sequence of optionen_help_wr calls. The wording and
    ''' layout exist only in the string literals below, so changing the text means editing these
    ''' calls.
    ''' </summary>
    Public Function jalrinex_release_write() As Boolean

        ' The leading line break separates the heading from whatever optionen_help_wr wrote before
        ' this call.
        optionen_help_wr(vbCrLf & "Releaseinformationen zu Gaeb-2000 XML importieren.")
        optionen_help_wr("==================================================")
        optionen_help_wr("Datum     /Anpassung")
        optionen_help_wr("25.06.2010=bei falsch formatiertem Submissiondatum / Uhrzeit erfolgt keine Fehlermeldung mehr." & vbCrLf)
        optionen_help_wr("19.10.2010=Wird eine Pauschalposition mit LV-Menge 0,00 geliefert, so kann die LV-Menge in 1,00 geändert werden." & vbCrLf)
        optionen_help_wr("23.02.2012=Der EP (UP) wurde um Faktor 10 zu klein eingelesen" & vbCrLf)
        optionen_help_wr("27.06.2012=Zugriff auf Mircosoft Sql-Server MSS integriert," & vbCrLf)
        ' Continuation lines start with two tabs so they line up under the text after the date of
        ' the entry above. A trailing vbCrLf closes an entry with an empty line.
        optionen_help_wr(vbTab & vbTab & "sowie die Initialisierung von Pos. und Titeln aktualisiert." & vbCrLf)
        optionen_help_wr("06.07.2012=Bei vorhandenen Positionen wird eine Meldung mit Anzahl Pos. / Titeln gebracht.")
        optionen_help_wr(vbTab & vbTab & "Dann kann wahlweise eingelesen werden. Dabei werden die vorhandenen Daten überschrieben.")
        optionen_help_wr(vbTab & vbTab & "Vor dem Schreiben der Daten wird die OZ-Maske auf Gleichheit geprüft: bei Abweichung kommt eine Meldung.")
        optionen_help_wr(vbTab & vbTab & "=>Umlaute im Kurztext führen nicht mehr zu einer extra Leerstelle im Text.")
        optionen_help_wr(vbTab & vbTab & "Der EP (UP) wird, wenn vorhanden mit 3 NK-Stellen geschrieben." & vbCrLf)
        optionen_help_wr("21.09.2012=unbelegte Fehlstufen werden protokolliert....Hinweis am Ende." & vbCrLf)
        optionen_help_wr("26.03.2013=GAEB2000 XML-Version kleiner als 3.1 wird gemeldet und nur nach Hinweis eingelesen.")
        optionen_help_wr(vbTab & vbTab & "die importierte Gaeb-XML-Datei wird gezippt sobald die zip-Komponente ""Ionic.Zip.dll"" im Verzeichnis ""tellerio\ka\dll"" vorhanden ist.")
        optionen_help_wr(vbTab & vbTab & "dann wird unter tellerio\ka\dll das Zip-Archiv ""jalrinex-import.zip"" mit Unterordnern: ""Benutzer Datum Uhrzeit Firma Projekt"" angelegt.")
        optionen_help_wr(vbTab & vbTab & "dieses Zip-Archiv ""jalrinex-import.zip"" enthält die eingelesenen GAEB2000XML-Dateien." & vbCrLf)
        optionen_help_wr("10.04.2013=Bilder werden in die Tabellenspalte ""BILD"" der KABPOS geschrieben. offen: mehrere Bilder ???" & vbCrLf)
        ' The stated limit is read from pos_me_length_max when this runs, so the text follows that
        ' value instead of a fixed number.
        optionen_help_wr("04.06.2013=zu lange Mengeneinheiten >" & CStr(pos_me_length_max) & " Stellen werden gemeldet mit Eingabemöglichkeit einer korrekten Mengeneinheit." & vbCrLf)

        optionen_help_wr("10.10.2013=Projekte ohne Stufen einlesen.")

        ' Two line breaks set the list of open items apart from the dated entries. The list reuses
        ' the double-tab indent for its items.
        optionen_help_wr(vbCrLf & vbCrLf & "Offen: die vorhandenen Positionen (vor überschreiben) anzeigen.")
        optionen_help_wr(vbTab & vbTab & "Die Hinweistexte in die Tabelle KABPON-Feld: ""Hinweis"" abstellen.")
        optionen_help_wr(vbTab & vbTab & "Metastufen schreiben (wie G90/ JALRINEX).")
        optionen_help_wr(vbTab & vbTab & "DA84 einlesen mit schreiben der Preise in Pos(Zep) / TL-EKT lt. Eingabe / Ausschreibung für Preisspiegel.")
        optionen_help_wr(vbTab & vbTab & "Maske zur Anzeige der kompletten Positionsdaten (einzeln).")
        optionen_help_wr(vbTab & vbTab & "Die CSS-Style Formatierung in RTF-Formatierung übernehmen.")
        optionen_help_wr(vbTab & vbTab & "bei generellen Problemen: Aufruf des GAEB_Analyser.  Dann evtl. des XML-Notepad.  jeweils nur, wenn im dll-Verzeichnis vorhanden")
        ' This separator is indented by one tab. The entries after it go back to the date=text
        ' layout.
        optionen_help_wr(vbTab & "==================================================")
        optionen_help_wr("10.1.2014=Ausführungsbeschreibung wie Hinweistexte in KABPON anstellen.")
        optionen_help_wr("11.4.2014=Tabellen schreiben per ODBC.")

    End Function

    ''' <summary>
    ''' Reads and writes _stufe2 unchanged, with no checks.
    ''' </summary>
    Property stufe2() As String
        Get
            stufe2 = _stufe2
        End Get

        Set(ByVal Value As String)
            _stufe2 = Value
        End Set


    End Property


    ''' <summary>
    ''' Reading passes _nummer through ToString with the cult_DE format provider. Writing stores the
    ''' given string as is, without that formatting.
    ''' </summary>
    Property nummer() As String
        Get
            nummer = _nummer.ToString(cult_DE)
        End Get

        Set(ByVal Value As String)
            _nummer = Value
        End Set


    End Property

    ''' <summary>
    ''' Vorbem_einlesen, ora and ODBC are plain Boolean wrappers that return and store their backing
    ''' fields unchanged.
    ''' </summary>
    Property Vorbem_einlesen() As Boolean
        Get
            Vorbem_einlesen = _Vorbem_einlesen
        End Get

        Set(ByVal Value As Boolean)
            _Vorbem_einlesen = Value
        End Set
    End Property

    Property ora() As Boolean
        Get
            ora = _ora
        End Get

        Set(ByVal Value As Boolean)
            _ora = Value
        End Set
    End Property

    Property ODBC() As Boolean
        Get
            ODBC = _ODBC
        End Get

        Set(ByVal Value As Boolean)
            _ODBC = Value
        End Set
    End Property

    ''' <summary>
    ''' The public name differs from its field: Service_ibs reads and writes _Service_tellerio.
    ''' </summary>
    Property Service_ibs() As String
        Get
            Service_ibs = _Service_tellerio
        End Get

        Set(ByVal Value As String)
            _Service_tellerio = Value
        End Set
    End Property

#End Region

#Region "GridSteuerung"
#End Region


End Class
