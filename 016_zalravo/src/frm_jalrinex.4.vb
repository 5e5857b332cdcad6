' Runs a GAEB XML import from program start: the Load handler reads the command-line arguments
' into form-level state, and GAEB then loads, checks and reads the import file and writes the
' result to the database. parameter_read tests argument 0 for a companion test XML and passes
' arguments 1 to 7 to matching para_N functions, which validate them and set shared fields such as
' jalrinex_Pfad, firma, nummer, benutzer, BAR_ASN_Pfad, ODBC and the option flags; GAEB and the
' reading routines act on those fields, so parameter_read must finish first. GAEB keeps a fixed
' order: ASN or connect data, database connect, import path, optional schema check, XML load,
' position reading, a confirmation dialog and the database write. In test mode the arguments are
' logged into an XML file beside the program and the import file is added to a zip archive there.
' A release info text file in the program folder is kept through optionen_help_wr.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Environment
Imports System.Xml
Imports System.Data.OracleClient
Imports Microsoft.VisualBasic
Imports System.Text

Partial Public Class frm_jalrinex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When deb_kabpos_schreiben is set, every assignment first shows the new value in a
    ''' Yes/No/Cancel box with No as default; Cancel turns the prompts off for later assignments,
    ''' Yes breaks into the debugger, No just continues, and the value is stored in every case.
    ''' </summary>
    Public Property kabpos_schreiben() As Boolean
        Get
            Return _kabpos_schreiben
        End Get
        Set(ByVal value As Boolean)
            If deb_kabpos_schreiben Then
                Dim msg As String = "kabpos_schreiben:"
                Dim style As MsgBoxStyle = MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton2
                Dim Response As MsgBoxResult
                Response = MsgBox("stufe1:" & value & " J=Stop", style, msg)
                If Response = MsgBoxResult.Cancel Then
                    deb_kabpos_schreiben = False
                End If
                If Response = MsgBoxResult.Yes Then    ' User chose Yes.
                    ' Stop DEBUGGEN 
                    Stop
                End If
            End If
            _kabpos_schreiben = value
        End Set
    End Property
    Public Property ende() As Boolean
        Get
            Return _ende
        End Get
        Set(ByVal value As Boolean)
            _ende = value
        End Set
    End Property

    Public Property vortext() As Boolean
        Get
            Return _vortext
        End Get
        Set(ByVal value As Boolean)
            _vortext = value
        End Set
    End Property

    Public Property sb_hinweis_texte() As StringBuilder
        Get
            Return _sb_hinweis_texte
        End Get
        Set(ByVal value As StringBuilder)
            Stop
            _sb_hinweis_texte = value
        End Set
    End Property


    ''' <summary>
    ''' Startup order: release info is written, the arguments are read, and only if reading succeeds
    ''' is the import run through GAEB; a False from either step ends Load with the form left as it
    ''' is.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim erg_okstr As Boolean = False
        Dim exc As Exception
        jalrinex_release_write()
        Try
           ' Any exception from closing the release info writer, for example when the field was
           ' never assigned, is swallowed so startup goes on.
           jalrinex_optionen_help.Close()
        Catch exc
        End Try
        ' The window title gets the assembly version and zalravo_version_datum appended to its
        ' designer text.
        Me.Text = Me.Text & "      Version:" & My.Application.Info.Version.ToString & "  vom: " & CStr(zalravo_version_datum)
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        erg_okstr = parameter_read()
        ' firma is shown after its integer conversion, so an argument of "050" appears as "50".
        tb_firma.Text = CStr(firma)
        tb_projekt_nummer.Text = nummer
        If erg_okstr Then
            erg_okstr = GAEB(jalrinex_Pfad)
            If Not erg_okstr Then
                Exit Sub
            End If
            ' The test log is written only when parameter_read switched on g2000test_schreiben
            ' (test XML found and g2000test_proto set) and GAEB cleared jalrinex_Pfad_fehlt;
            ' write_para_to_xml indexes arguments up to position 6, so at least seven arguments
            ' are needed here.
            If g2000test_schreiben And Not jalrinex_Pfad_fehlt Then    ' jalrinex_Pfad_fehlt--> Testdatei beschreiben
                write_para_to_xml(arguments)            ' Parameter ins XML-Test-Format schreiben
                zip_x8x(arguments)                      ' xml +ASN --> X86-File 
            End If                                      ' Ende TESTSCHREIB
        End If
    End Sub


    ''' <summary>
    ''' Returns False only through Exit Function (a failed or throwing call for parameters 1 to 5)
    ''' or when the user cancels the parameter display; other paths return True, including ones
    ''' where a check failed, such as a missing test XML or RTF test file.
    ''' </summary>
    Public Function parameter_read() As Boolean
        '   G2000TEST für proto/test Verzeichnis = 1. Parameter JALRINEX-Datei (Schreibt xml/X81 in proto Verz. (Parameteroption)
        ' <arguments(0)=2000 Pass (Pfad JALRINEX-Datei)
        ' <arguments(1) = 050 (GAEB-Firma)
        ' <arguments(2) = xxxxx (Projektnummer)
        ' <arguments(3) = zzz (Benutzerkennung)
        ' <arguments(4)= yyyy bar_asn oder Pfad bar_asn oder für connect
        ' <arguments(5)= 0000100000000010001
        '                 ABCDEFGHIJKLMNOPQRS

        Dim erg_okstr As Boolean = True          ' hier Ende wegen Fehler
        ' With fewer than three arguments only the test XML path is checked (argument 1 when there
        ' are two, else argument 0), and True is returned whatever that check gives, so no
        ' company, project or user values are taken from the command line.
        If arguments.Length < 3 Then    ' kein oder nur ein Parameter
            If arguments.Length = 2 Then
                erg_okstr = test_xml_pfad(arguments(1))
            Else
                erg_okstr = test_xml_pfad(arguments(0))
            End If
            If erg_okstr Then
            End If
            Return True
        End If

        If arguments.Length > 1 Then
            ' From here on there are at least three arguments; argument 0, the program path, is
            ' tested for a companion test XML.
            erg_okstr = test_xml_pfad(arguments(0))
            If erg_okstr And g2000test_proto Then
                g2000test_schreiben = True
            End If
            ' In Visual Basic a String compared with Nothing counts as equal when it is empty, so
            ' an empty argument is skipped the same way as a missing one.
            If Not arguments(1) = Nothing Then
                Try
                    ' A False result or an exception from a para_N call leaves through Exit
                    ' Function, which makes the Boolean result False and stops the Load handler
                    ' before GAEB.
                    erg_okstr = para_1_pfad(arguments(1))
                    If Not erg_okstr Then
                        Exit Function
                    End If
                Catch exc As Exception
                    MessageBox.Show("Vorlaufparameter 1: XML-Eingabedatei fehlt/falsch")
                    Exit Function
                End Try
                If Not arguments(2) = Nothing Then
                    Try
                        ' para_2_firma uses CInt, so a non-numeric company such as "abc" throws
                        ' and lands in this Catch.
                        erg_okstr = para_2_firma(arguments(2))   '    ' GAEB-Firma
                        If Not erg_okstr Then
                            Exit Function
                        End If
                    Catch exc As Exception
                        MessageBox.Show("Vorlaufparameter 2: Firma fehlt/falsch")
                        Exit Function
                    End Try
                End If
                ' Arguments 3 and 4 are optional: the length check keeps a missing one from being
                ' indexed.
                If arguments.Length > 3 AndAlso Not arguments(3) = Nothing Then
                    Try
                        erg_okstr = para_3_projekt(arguments(3))
                        If Not erg_okstr Then
                            Exit Function
                        End If
                    Catch exc As Exception
                        MessageBox.Show("Vorlaufparameter 3: Projekt fehlt/falsch")
                        Exit Function
                    End Try
                End If
                If arguments.Length > 4 AndAlso Not arguments(4) = Nothing Then
                    Try
                        erg_okstr = para_4_benutzer(arguments(4))
                        If Not erg_okstr Then
                            Exit Function
                        End If
                    Catch exc As Exception
                        MessageBox.Show("Vorlaufparameter 4: Benutzer fehlt/falsch")
                        Exit Function
                    End Try
                End If
                ' ABKLÄRUNG
                Try
                    ' There is no length check before arguments(5): with only five arguments the
                    ' index throws, this Catch shows the parameter-5 message and the function
                    ' returns False.
                    If Not arguments(5) = Nothing Then
                        erg_okstr = para_5_asn_odbc(arguments(5)) ' Connect vorhanden?
                        If Not erg_okstr Then
                            Exit Function
                        End If
                    End If
                Catch exc As Exception
                    MessageBox.Show("Vorlaufparameter 5: ASN-File fehlt/falsch  bzw. Parameter für Connect fehlen/sind falsch")
                    Exit Function
                End Try

                Try
                    ' A missing or failing option string only produces a message; para_6_optionen
                    ' is then not run, so the option flags keep the values they had before, and
                    ' parsing continues.
                    If Not arguments(6) = Nothing Then
                        erg_okstr = para_6_optionen(arguments(6)) ' Parameter 6: text_formatieren, OHNRTF,VorbemEinlesen, StammEpNachEPFakt, ParaAnzeigen, Indexgross, 
                    End If                                        ' Imagesspeichern(D,Z,B,Maximum) muss ein wert ="Ja" sein
                Catch exc As Exception                            ' Testdatei(Test-RTF-Datei)erzeugen
                    MessageBox.Show("Vorlaufparameter 6: Optionen fehlen und werden durch Defaultwerte ersetzt.")
                End Try
                ' rtf_test_schreiben comes from the ninth option character; only exactly eight
                ' arguments supply the RTF test file name in arguments(7), any other count uses
                ' rtf_test.rtf in the program folder.
                If rtf_test_schreiben Then                        ' ab 7.Parameter Name einer Testdatei.rtf
                    erg_okstr = False
                    If arguments.Length = 8 Then
                        erg_okstr = para_7_optionen(arguments(7))
                    Else
                        ' wird der 7. Parameter (Dateiname der Testdatei.rtf)nicht übegeben wird die Standard-RTF-Datei 
                        ' (Dateiname _testdatei.rtf, \bin\debug) erzeugt.
                        rtf_testdatei = Application.StartupPath & "\rtf_test.rtf"
                        erg_okstr = para_7_optionen(rtf_testdatei)
                    End If
                    ' para_7_optionen already falls back to the default file when the named one is
                    ' missing, so False here means no file could be found or read; the function
                    ' still returns True afterwards.
                    If Not erg_okstr Then ' wird der 7.Parameter "RTF-Dateiname" übergeben ist die Datei zu prüfen
                        MessageBox.Show("Vorlaufparameter 7: fehlt--> RTF-Testdatei fehlt und wird durch " & rtf_testdatei & " ersetzt.")
                    End If
                    If Not erg_okstr Then
                        MessageBox.Show("Vorlaufparameter 7: RTF-Testdatei: " & rtf_testdatei & " fehlt.")
                    End If
                End If
                ' ==========================================================================
                ' vorlauf_parameter + Ergebnisdaten anzeigen
                ' ==========================================================================
                If ZEIGEN_PARAMETER Then
                    Dim msg As String
                    Dim Response As MsgBoxResult
                    Dim style As MsgBoxStyle
                    Dim Title As String
                    ' The list starts with "Gaeb2000.exe" followed directly by argument 0 without
                    ' a separator; each later argument gets a line such as "2.Parameter -->", a
                    ' tab and its value.
                    Dim zeile As String = ".Parameter -->" & Chr(9)
                    Dim p_nr As Integer = 0
                    Dim dummy As String
                    Title = "GAEB2000 XML Startparameter-->" & "Version:" & My.Application.Info.Version.ToString & "  vom: " & CStr(zalravo_version_datum)

                    msg = "Gaeb2000.exe"
                    For Each dummy In arguments
                        If p_nr = 0 Then
                            msg = msg & arguments(p_nr) & vbCrLf
                        Else
                            msg = msg & CStr(p_nr) & zeile & arguments(p_nr) & vbCrLf
                        End If
                        p_nr = p_nr + 1
                    Next
                    style = MsgBoxStyle.OkCancel
                    Response = MsgBox(msg, style, Title)
                    ' Cancel returns False, which makes the Load handler skip the import; OK
                    ' clears ZEIGEN_PARAMETER so the list is not shown again.
                    If Response = MsgBoxResult.Cancel Then
                        Return False    ' Parameter  anzeigen angeklickt 
                    End If
                    ZEIGEN_PARAMETER = False
                End If
            End If
        End If
        Return True
    End Function            ' OPTIONEN gelesen
    ' ==========================================================================
    Public Function test_xml_pfad(ByVal _arg_0 As String) As Boolean
        ' The path is recorded in test_jalrinex_Pfad; a missing file clears it and returns False,
        ' an existing one returns True whether or not the companion XML is found.
        Try        ' Testdatei-xxx-Schreiben
            test_jalrinex_Pfad = _arg_0
            Dim _test_zip As String = _arg_0                ' XML-Pfad zu Res etc. 
            If Not File.Exists(_arg_0) Then
                MessageBox.Show("GAEB_2000 Testdatei: XML-Datei (aus Parameter 1) fehlt:" & test_jalrinex_Pfad.ToString & " Weiter")
                test_jalrinex_Pfad = Nothing
                Return False
            End If
            ' EndsWith is case-sensitive here, so only a lower-case "exe" ending is swapped for
            ' the companion file, e.g. "jalrinex.exe" becomes "jalrinex.xml".
            If _test_zip.EndsWith("exe") Then                ' zip funktion in jalrinex_exe 
                _test_zip = Mid(_test_zip, 1, _test_zip.Length - 3) & "xml"
            End If
            ' Setting g2000test_update tells write_para_to_xml that the document already has a
            ' declaration and root, so it only adds a new run entry.
            If File.Exists(_test_zip) Then
                XmlG2000Vorlauf.Load(_test_zip)
                XmlG2000node = XmlG2000Vorlauf.DocumentElement
                g2000test_update = True
                Return True
            End If
            Return True
        Catch exc As Exception
            Stop        ' Fehler beim Testschreiben
        End Try
    End Function
    ' ==========================================================================
    ' Testdatei-xxx-Schreiben(Xml-Format)Parametersätze in XML-Format speichern
    ' ==========================================================================
    Public Sub write_para_to_xml(ByVal Arguments() As String)
        Dim neue_vorlauf As XmlElement
        Dim neue_ebene As XmlElement
        Dim neuer_node As XmlNode

        Dim var As String = Arguments(0)

        ' Turns the time stamp text into an element name: "D" is put in front, the 11th character
        ' is replaced by "Z" and everything from character 12 on is kept; colons then become dots,
        ' since CreateElement reads a colon as a namespace prefix separator.
        g2000test_jetzt = "D" & Mid(g2000test_jetzt, 1, 10) & "Z" & Mid(g2000test_jetzt, 12, g2000test_jetzt.Length)
        g2000test_jetzt = Replace(g2000test_jetzt, ":", ".")
        ' neue Ebene im Knoten jalrinex einfügen
        neue_vorlauf = XmlG2000Vorlauf.CreateElement("GAEB2000_TEST")
        If Not g2000test_update Then
            Dim neuer_xml_kopf As XmlDeclaration = XmlG2000Vorlauf.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
            ' With no root element yet, InsertBefore with a Nothing reference appends, so the
            ' declaration comes first and the root follows it.
            XmlG2000Vorlauf.InsertBefore(neuer_xml_kopf, XmlG2000Vorlauf.DocumentElement)
            XmlG2000Vorlauf.AppendChild(neue_vorlauf)
        End If

        neuer_node = XmlG2000Vorlauf.CreateElement("V:" & GAEB_Version)
        neue_ebene = XmlG2000Vorlauf.CreateElement(g2000test_jetzt)
        neue_ebene.SetAttribute("AttributName", "AttributWert")
        ' PrependChild puts the newest run at the top of the root, so the latest parameters are
        ' the first child in the saved file.
        XmlG2000Vorlauf.DocumentElement.PrependChild(neue_ebene)

        ' Textknoten
        xml_g2000pfad_text = XmlG2000Vorlauf.CreateTextNode(Arguments(1))
        ' Arguments 2 to 6 follow argument 1 as text nodes of the same document; indexing up to 6
        ' needs at least seven arguments.
        xml_g2000firma_text = XmlG2000Vorlauf.CreateTextNode(Arguments(2))
        xml_g2000projekt_text = XmlG2000Vorlauf.CreateTextNode(Arguments(3))
        xml_g2000benutzer_text = XmlG2000Vorlauf.CreateTextNode(Arguments(4))
        xml_g2000asn_pfad_text = XmlG2000Vorlauf.CreateTextNode(Arguments(5))
        xml_g2000optionen_text = XmlG2000Vorlauf.CreateTextNode(Arguments(6))

        ' Ebenen einfügen
        neue_ebene.AppendChild(xml_jalrinex_pfad_element)     ' Pfad 
        ' The six value elements are form-level fields; each is hung under this run entry and then
        ' gets its text node, in the order path, company, project, user, ASN or connect, options.
        neue_ebene.AppendChild(xml_jalrinex_firma_element)    ' Firma 
        neue_ebene.AppendChild(xml_jalrinex_projekt_element)  ' Projekt
        neue_ebene.AppendChild(xml_jalrinex_benutzer_element) ' Benutzer
        neue_ebene.AppendChild(xml_jalrinex_asn_pfad_element) ' Asn-Pfad etc.
        neue_ebene.AppendChild(xml_jalrinex_optionen_element)  '     Optionen
        ' Text einfügen
        xml_jalrinex_pfad_element.AppendChild(xml_g2000pfad_text)
        xml_jalrinex_firma_element.AppendChild(xml_g2000firma_text)
        xml_jalrinex_projekt_element.AppendChild(xml_g2000projekt_text)
        xml_jalrinex_benutzer_element.AppendChild(xml_g2000benutzer_text)
        xml_jalrinex_asn_pfad_element.AppendChild(xml_g2000asn_pfad_text)
        xml_jalrinex_optionen_element.AppendChild(xml_g2000optionen_text)
        ' The log is saved only when argument 0 ends in lower-case "exe", as the .xml beside the
        ' program, which is the file test_xml_pfad loads on the next start; a save error is shown
        ' but does not stop the program.
        If var.EndsWith("exe") Then                ' Vorlauf-Datei immer in Testverz.
            var = Mid(var, 1, var.Length - 3) & "xml"
            Try        ' Testdatei-xxx-Schreiben
                XmlG2000Vorlauf.Save(var)
            Catch exc As Exception
                MessageBox.Show(exc.ToString, "Xml-Test schreiben", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End If
    End Sub
    ' ==========================================================================
    ' XML-Datei(mit Startparameter ohne ASN) + BAR_ASN zu X86-Datei zippen
    ' ==========================================================================
    Public Function zip_x8x(ByVal arguments() As String) As Boolean
        ' Argument 1 is the import file to archive and argument 4 the user name, which becomes the
        ' top folder of the entry.
        Dim msg As String = arguments(1)
        Dim titel As String = arguments(4)
        Dim test_zip As String = arguments(0)
        Dim ion_dll_path As String = arguments(0)
        ' The zip file and the zip component DotNetZip.dll are placed beside the program, e.g. "jalrinex.exe" gives
        ' "jalrinex.zip".
        If test_zip.EndsWith("exe") Then
            test_zip = Mid(test_zip, 1, test_zip.Length - 3) & "zip"        ' zipdatei
            ion_dll_path = IO.Path.GetDirectoryName(ion_dll_path)
            ion_dll_path = ion_dll_path & "\DotNetZip.dll"                  ' für ZIP.dll
        End If
        ' ============================================================
        ' With the zip component beside the program, the imported file goes into the archive in a
        ' folder per import: user, date, time, company and project.
        If test_zip.EndsWith("zip") AndAlso File.Exists(ion_dll_path) Then
            ' A ZipFile built from a path reads the existing archive when there is one, and Save
            ' writes it back, so entries from earlier runs are kept.
            Using zip As New Ionic.Zip.ZipFile(test_zip)
                ' UpdateFile adds the import file, or replaces one of the same name, in the folder
                ' user\yyyyMMdd\HHmmss\company\project; with user "zzz", company "050" and project
                ' "xxxxx" this is zzz\<day>\<time>\050\xxxxx, so each run to the second gets its
                ' own folder.
                zip.UpdateFile(msg, titel & "\" & Format(Now, "yyyyMMdd") & "\" & Format(Now, "HHmmss") & "\" & arguments(2) & "\" & arguments(3))
                zip.Save()
            End Using
            ' gezippt records that the archive was written; it is left unchanged when the .zip
            ' name or the component is missing.
            gezippt = True
        End If
    End Function

    ' ==========================================================================
    Public Function para_1_pfad(ByVal _arg_1 As String) As Boolean       'Arguments(1)  Pfad JALRINEX-Datei
        ' Only stored here; existence is checked later in GAEB, which falls back to g2000pfad when
        ' the path is empty or missing.
        jalrinex_Pfad = _arg_1
        Return True
    End Function        ' Pfad JALRINEX-Datei
    ' ==========================================================================
    Public Function para_2_firma(ByVal _arg_2 As String) As Boolean
        ' Valid companies are non-zero and at most 999: "050" becomes 50 and passes, "1000" is
        ' refused with a message.
        firma = CInt(_arg_2)
        If firma = 0 Or firma > 999 Then
            MessageBox.Show("GAEB_2000 XML Parameter: Firma falsch:" & firma.ToString & " Weiter")
            Return False
        End If
        Return True
    End Function        ' GAEB-Firma
    ' ==========================================================================
    Public Function para_3_projekt(ByVal _arg_3 As String) As Boolean
        nummer = _arg_3
        ' The project number must be 1 to 10 characters long; "xxxxx" (5) passes, an 11-character
        ' value is refused.
        If nummer = "" Or nummer.Length > 10 Then
            MessageBox.Show("GAEB_2000 XML Parameter: Projekt falsch:" & nummer.ToString & " Weiter")
            Return False
        End If
        Return True
    End Function        ' Projektnummer
    ' ==========================================================================
    Public Function para_4_benutzer(ByVal _arg_4 As String) As Boolean
        benutzer = _arg_4
        Return True
    End Function        ' Benutzer
    ' ==========================================================================
    Public Function para_5_asn_odbc(ByRef _arg_5 As String) As Boolean
        ' nur für lokale Ausführung relevant
        ' beinhaltet auch connect_string ab :
        Dim ext As String = "asn"
        ' A value starting with ":" is a connect string: conn_daten decides, and the result is
        ' kept in ODBC, which later makes GAEB skip reading the ASN file.
        If Mid(_arg_5, 1, 1) = ":" Then
            ODBC = conn_daten(_arg_5)
            If Not ODBC Then MessageBox.Show("Vorlaufparameter 5: ASN-File fehlt/falsch  bzw. Parameter für Connect fehlen/sind falsch")
            Return ODBC
        End If
        ' Otherwise the value must be an existing file whose extension is .asn in any letter case,
        ' so "BAR.ASN" is accepted; its path goes to BAR_ASN_Pfad.
        If Path.GetExtension(_arg_5).ToLower = ".asn" Then
            If File.Exists(_arg_5) Then
                BAR_ASN_Pfad = _arg_5
                Return True
            End If
            MessageBox.Show("Vorlaufparameter 5: ASN-File fehlt/falsch: " & _arg_5)
            Return False
        End If
        MessageBox.Show("Vorlaufparameter 5: .asn-File fehlt/falsch: " & _arg_5)
        Return False
    End Function            ' Bar_asn_Pfad
    ' ==========================================================================
    Public Function para_6_optionen(ByVal _arg_6 As String) As Boolean
        ' Xj  hier wurden vorher nur alpha-Zeichen(J/N) geprüft und als Parameter 6 übergeben
        ' wird Parameter 6 als leerer String nach dieser Funktion übergeben ist Defaultwert N (NEIN) 
        ' Wird Parameter 6 übergeben, erfolgt die Prüfung auf "J" (Ja) oder sonstige und Setzung einer Boolean-Variablen
        ' J  langtexttabelle einlesen
        ' J  Text-Positionstexte  formatieren ?
        ' J  text-Positionstexte  ohne rtf ?
        ' J  vbemerkungen_einlesen
        ' J  EP_NACH_EPFAKT
        ' J  zeigen   Parameter  anzeigen?
        ' Z = ZipArchiv nur 1 Datei(ZUKNFT:+ 1 Verzeichnis mit allen Cache + 0 Systemdateien)
        '           1. Kennung = neues Verzeichnis + Zip-Datei(1 Datei) zum Weitersenden
        langtexte_einlesen = False
        ' Defaults are set before anything is checked, so an empty option string, or one too short
        ' for a position, leaves these values; Mid past the end returns an empty string, which
        ' never equals "J".
        text_formatieren = True
        ohne_rtf = False    ' True 1995-ok
        Vorbem_einlesen = True
        EP_NACH_EPFAKT = False
        ZEIGEN_PARAMETER = False
        index_gross = False
        image_speichern = False
        image_zeigen = False
        rtf_test_schreiben = False
        ' The raw option string is shown in tb_vorlauf even when it is empty.
        tb_vorlauf.Text = _arg_6         ' Anzeige Parameterstr. in Textbox
        If _arg_6 = Nothing Then         ' nur Bestimmung Pfad echter/Testdatei möglich (immer echte Daten)
            Return True                  ' erspart Prüfung wenn kein Parameter
        End If
        vorlaufdaten = _arg_6
        ' Example "JNNJNJNDJZ": long texts read, formatting on, preliminary remarks read, EP flag
        ' off, parameter display on, index_gross off, images saved, shown and put in the database,
        ' RTF test written and shown.
        If Mid(vorlaufdaten, 1, 1) = "J" Then
            langtexte_einlesen = True
        Else
            langtexte_einlesen = False
        End If
        ' Position 2 is inverted: "J" switches text formatting off.
        If Mid(vorlaufdaten, 2, 1) = "J" Then
            text_formatieren = False
        Else
            text_formatieren = True
        End If
        ' Position 3 is not read; whenever an option string is given, ohne_rtf is set, overriding
        ' the default False.
        ohne_rtf = True             ' 1996 Neuaufnahme
        If Mid(vorlaufdaten, 4, 1) = "J" Then
            Vorbem_einlesen = True
        Else
            Vorbem_einlesen = False
        End If
        If Mid(vorlaufdaten, 5, 1) = "J" Then
            EP_NACH_EPFAKT = True
        Else
            EP_NACH_EPFAKT = False
        End If
        If Mid(vorlaufdaten, 6, 1) = "J" Then       '   Zwischenzeilen auch zeigen
            ZEIGEN_PARAMETER = True
        Else
            ZEIGEN_PARAMETER = False
        End If
        If Mid(vorlaufdaten, 7, 1) = "J" Then
            index_gross = True
        Else
            index_gross = False
        End If
        ' Position 8 selects image handling: D saves to the database and shows, B saves to the
        ' database without showing, Z only shows, J saves and shows without image_in_db_speichern.
        ' Any other character returns here, so positions 9 and 10 are ignored and
        ' image_in_db_speichern keeps its earlier value.
        Dim bilder As String = Mid(vorlaufdaten, 8, 1)
        If bilder = "J" Or bilder = "D" Or bilder = "B" Or bilder = "Z" Then
        Else
            Return True
        End If
        If bilder = "D" Then        ' in DB  zipre.img speichern, auch anzeigen
            image_speichern = True
            image_zeigen = True
            image_in_db_speichern = True
        ElseIf bilder = "B" Then    ' in DB  zipre.img speichern, nicht anzeigen
            image_speichern = True
            image_zeigen = False
            image_in_db_speichern = True
        ElseIf bilder = "Z" Then ' in DB  bilder nicht speichern, anzeigen
            image_speichern = False
            image_zeigen = True
            image_in_db_speichern = False
        Else                ' was sonst? Bilder in DB und anzeigen
            image_speichern = True
            image_zeigen = True
            image_in_db_speichern = False
        End If
        ' rtf_test_zeigen is only assigned when position 9 is "J"; otherwise it keeps its earlier
        ' value.
        If Mid(vorlaufdaten, 9, 1) = "J" Then       ' 9. Parameter = Test-RTF schreiben/zeigen
            rtf_test_schreiben = True               ' JZ = schreiben und in Word öffnen 
            If Mid(vorlaufdaten, 10, 1) = "Z" Then  ' J = Nur als DB-Test schreiben
                rtf_test_zeigen = True
            Else
                rtf_test_zeigen = False
            End If
        End If
        Return True

    End Function
    ' ==========================================================================
    Public Function para_7_optionen(ByVal _arg_7 As String) As Boolean
        ' Name der in DB zu schreibender RTF-Datei in "justify" holen
        ' 2017: Nur wenn ja(Parameter 9= 1)
        ' langtexte_einlesen, text_formatieren, ohne_rtf = Parameter 5
        rtf_testdaten_ok = False
        ' A missing named file falls back to rtf_test.rtf in the program folder, and False comes
        ' only when that is missing too; rtf_testdatei then names the file that is read.
        If Not File.Exists(_arg_7) Then
            rtf_testdatei = Application.StartupPath & "\rtf_test.rtf"
            If Not File.Exists(rtf_testdatei) Then
                Return False
            End If            ' fehlt in den Param
        Else
            rtf_testdatei = _arg_7
        End If
        ' Schreiben RTF-Testdatei-Rtf-Datentyp Named Text in Datentyp String für DB --> RTF-Feld
        ' TEXT-RTF-FELD GROSS()
        Try    ' RTF-Datei lesen
            ' The whole file is read into rtf_testdaten as one string; rtf_testdaten_ok tells
            ' later code whether that content is usable.
            Dim rtf As New System.IO.StreamReader(rtf_testdatei)
            rtf_testdaten = rtf.ReadToEnd
            rtf.Close()
        Catch exc As Exception
            MsgBox("Die " & rtf_testdatei & " kann nicht gelesen werden " & vbCrLf & exc.Message)
            rtf_testdaten_ok = False
            Return False
        End Try
        rtf_testdaten_ok = True
        Return True
    End Function        ' 8 Text - Rtf schreiben (Bilder Zippen und DB)
    ' ==========================================================================
    Private Sub optionen_help_wr(ByVal text As String)
        Dim jalrinex_param_text As String
        Dim fehler_text As String = "Fehler beim schreiben der Infodatei zum Programmstand von " & name_exe
        ' A jalrinex_param_nr of 0 marks the first call: it builds
        ' <name_exe>_Version_<version>_Release_info.txt in the program folder and, if that file
        ' does not exist, opens a new writer with a header; the text passed on this call is not
        ' written. The counter then jumps to 8, and later calls append their text only when the
        ' file was created in this run.
        If jalrinex_param_nr = 0 Then
            jalrinex_param_text = "_Release_info.txt"
            ' de-DE with format D gives the long German date in the header line.
            Dim myDateFormat As New System.Globalization.CultureInfo("de-DE")
            Try
                jalrinex_optionen_help_pfad = Application.StartupPath & "\" & name_exe & "_Version_" & _
                    My.Application.Info.Version.ToString & jalrinex_param_text         ' Name auf app. Name709
                If Not File.Exists(jalrinex_optionen_help_pfad) Then
                    ' Runs before the new file is created, so the pattern *_Release_info.txt only
                    ' finds files of other names, such as ones for other versions, in the program
                    ' folder and all subfolders.
                    jalrinex_optionen_loe(jalrinex_param_text)
                    jalrinex_optionen_help = New System.IO.StreamWriter(jalrinex_optionen_help_pfad)
                    jalrinex_optionen_help.WriteLine(" JALRINEX - Optionen sind z.Zt keine definiert.")
                    jalrinex_optionen_help.WriteLine(Chr(9) & "-------------------------------------------")
                    jalrinex_optionen_help.WriteLine("JALRINEX-Import-Version:" & My.Application.Info.Version.ToString & vbCrLf & _
                                        " Heute ist " & String.Format(myDateFormat, "{0:D}", Now) & vbCrLf)
                Else
                    jalrinex_optionen_help_da = True
                End If
            Catch exc As Exception
                MsgBox(fehler_text & exc.Message)
            End Try
            jalrinex_param_nr = 8
        Else
            If jalrinex_optionen_help_da Then
            Else
                Try
                    jalrinex_optionen_help.WriteLine(text)
                Catch exc As Exception
                    MsgBox(fehler_text & exc.Message)
                End Try
                jalrinex_param_nr = jalrinex_param_nr + 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Every file whose name ends in _K_Version under the program folder, subfolders included, goes
    ''' to the recycle bin, then jalrinex-import.txt in the program folder does too.
    ''' </summary>
    Private Function jalrinex_optionen_loe(ByVal _K_Version As String) As Boolean
        Dim version As String = My.Application.Info.Version.ToString  '  Applicationsname + Version(1.0.4.367) 
        ' incl. Unterverzeichnisse
        For Each foundFile As String In My.Computer.FileSystem.GetFiles(
            Application.StartupPath, FileIO.SearchOption.SearchAllSubDirectories, "*" & _K_Version)
            My.Computer.FileSystem.DeleteFile(foundFile, _
                                    Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                                    Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
        Next
        ' ======================= 
        Try
            ' The empty Catch also covers a jalrinex-import.txt that does not exist.
            My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\jalrinex-import.txt", _
                                    Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                                    Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
        Catch exc As Exception
        End Try
    End Function
    ' ==========================================================================
    Public Function GAEB(ByVal fn As String) As Boolean
        ' Returns True only at the end of a full run, after the data reached the database; a
        ' failed step returns False, and a failed ASN read, connect or position read falls through
        ' to End Function, which also yields False. php holds the result of each step in turn.
        Dim php As Boolean
        Dim jalrinex_impfile_ok As Boolean
        Dim gedruckt As DialogResult
        ' On a repeated run the grid selection from the previous one is cleared; grid_exists stays
        ' True afterwards.
        If grid_exists Then
            Stufen_Pos_Grid.ClearSelection()
        End If
        grid_exists = True
        ' With a connect string from parameter 5 the ASN file is not read and the connection data
        ' count as ready.
        If Not ODBC Then
            jalrinex_ok = jalrinex_asn_read()
        Else             ' ODBC
            jalrinex_ok = True
        End If
        If jalrinex_ok Then
            ' php starts False and is passed to ibs_db_connect; the import goes on only when it is
            ' True afterwards.
            ibs_db_connect(php)      'ibs-db
            If php Then
                ' An empty or non-existent path is replaced through g2000pfad; if that returns
                ' False the import stops.
                If jalrinex_Pfad = "" Then
                    php = g2000pfad()
                    If Not php Then     ' kein g2000pfad
                        Return False
                    End If
                End If
                If Not File.Exists(jalrinex_Pfad) Then
                    php = g2000pfad()
                    If Not php Then     ' kein g2000pfad
                        Return False
                    End If
                End If
                jalrinex_Pfad_fehlt = False
                jalrinex_impfile_ok = True
                ' The schema check runs before loading and passes when no schema file is beside
                ' the program.
                jalrinex_impfile_ok = Gaeb_pruefen(jalrinex_Pfad)
                If Not jalrinex_impfile_ok Then
                    Return False
                End If
                Try
                    ' A load error shows the exception text with the file path and ends the import
                    ' with False.
                    xdoc.Load(jalrinex_Pfad)           ' Xml-File laden (assign)
                Catch exc As Exception
                    Dim lfe As DialogResult = MessageBox.Show("Die GAEB-2000" & System.IO.Path.GetExtension(jalrinex_Pfad) & " - Datei: " & vbCrLf & jalrinex_Pfad _
                    & vbCrLf & " ist Fehlerhaft:" & vbCrLf & exc.Message & vbCrLf & _
                    "--> Abbruch nach OK", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
                ' deb_tr_open and deb_tr_close bracket the reading of the document; the close is
                ' only reached on the successful path.
                deb_tr_open()
                tb_pfad.Text = jalrinex_Pfad                        ' Pfad der JALRINEX-Datei aus Exe-Parameter
                ' Pos_Poa_lesen must succeed before GAEB_read_all walks the document from its root
                ' element at level 0.
                php = Pos_Poa_lesen()                   ' ibs_stamm rekursiv aufbauen aus g2000nodes
                If php Then
                    Dim ns_mgr As XmlNamespaceManager = New XmlNamespaceManager(New NameTable)
                    If GAEB_read_all(xdoc.DocumentElement, 0, tiefe, phase) Then       ' lesen GAEB_XML_File, GAEB-Fehler Funktion GAEB prüfen(XML-Fehler)
                        letzte_pos()                            ' DB-insert img_vorhanden
                        deb_tr_close()
                        tb_oz.Visible = False                   ' verstecken, besser onlyreadable!
                        lb_oz.Visible = False
                        tb_oz.BackColor = tb_proj_bez.BackColor
                        TB_Zeile.Visible = False
                        LB_Zeile.Visible = False
                        TB_Zeile.BackColor = tb_proj_bez.BackColor
                        tb_vorlauf.Visible = True
                        tb_posart.Visible = True
                        tb_stufen.Visible = True
                        Me.WindowState = FormWindowState.Maximized   
                        do_events(1)
                        grid_spalten_minimum()
                        ' When tb_dp shows "84", a set da84_cancel ends the import before the
                        ' confirmation dialog.
                        If tb_dp.Text = "84" Then
                            If da84_cancel Then
                                Return False
                            End If
                        End If
                        ' fertig returns the user's decision; Cancel shows M_POS_NO_PROJEKT,
                        ' leaves the end button visible and stores nothing.
                        gedruckt = fertig()         '1998 		
                        If gedruckt = Windows.Forms.DialogResult.Cancel Then
                            MessageBox.Show(M_POS_NO_PROJEKT, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            bt_ende.Visible = True
                            Return False
                        End If
                        ' "84" input goes through da84_in_DB and everything else through
                        ' Daten_in_DB_XML_ZIP; a failure returns False, success hides the end
                        ' button and shows jalrinex_info.
                        If Not tb_dp.Text = "84" Then
                            php = Daten_in_DB_XML_ZIP()     ' XML-File und ASN in zip-File, Zipfile nach DB  1997
                            If Not php Then
                                Return False
                            End If
                            bt_ende.Visible = False
                        Else        'da84
                            php = da84_in_DB()              ' XML-Files (1) Archivzip
                            If Not php Then
                                Return False
                            End If
                            bt_ende.Visible = False
                        End If
                        jalrinex_info.Show()
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
        End If
    End Function
    Public Function Gaeb_pruefen(ByRef jalrinex_Pfad As String) As Boolean
        ' GAEB_DA_XML.xsd is looked for in the folder of the program named in argument 0; without
        ' that file the check is skipped and True is returned, otherwise gaeb_pruefung decides.
        Dim prueftext As String
        ' Pruefen XML-File jalrinex_Pfad gegen Schema GAEB_DA_XML_xxx.xsd
        prueftext = arguments(0)
        ' E.g. "...\jalrinex.exe" gives "...\GAEB_DA_XML.xsd".
        If prueftext.EndsWith("exe") Then                ' progam wird als jalrinex.exe ausgeführt
            prueftext = System.IO.Path.GetDirectoryName(prueftext)
            prueftext = prueftext & "\GAEB_DA_XML.xsd"
        End If
        If Not File.Exists(prueftext) Then
            Return True
        Else
            Return gaeb_pruefung(jalrinex_Pfad, prueftext)
        End If
    End Function
End Class
