Imports System.Data.Odbc
Imports System.Reflection
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

''' <summary>
''' BAR chunk B02: GAEB and Excel import, project archive and restore, master-data exchange,
''' each screen opened from its entry in KABPR111's Daten menu for the test project B02T (made
''' current with F4), as the program opens it.
''' </summary>
Public Class B02Tests

    Private Const Alle As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private Shared ReadOnly Daten As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "data"))

    Private Shared Sub Sql(text As String, ParamArray werte As Object())
        Using con As New OdbcConnection(B03Tests.CnnKAIBS), cmd As New OdbcCommand(text, con)
            For Each w In werte
                cmd.Parameters.AddWithValue("p", w)
            Next
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Sub Klick(ctl As Object)
        ctl.GetType().GetMethod("PerformClick").Invoke(ctl, Nothing)
    End Sub

    Private Shared Sub Rufe(obj As Object, methode As String, ParamArray args As Object())
        obj.GetType().GetMethod(methode, Alle).Invoke(obj, args)
    End Sub

    ''' <summary>Das Testprojekt B02T (oder nummer) mit einer Normal- und einer Textpositionsart, ohne Positionen.</summary>
    Private Shared Sub Projekt(Optional nummer As String = "B02T")
        For Each t In {"KABPOS", "KABPOA"}
            Sql("DELETE FROM " & t & " WHERE FIRMA = 1 AND PROJEKT = ?", nummer)
        Next
        Sql("DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = ?", nummer)
        Sql("INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, OZ_S1_STELLEN, OZ_PO_STELLEN) VALUES (1, ?, 'Testprojekt B02', 2, 4)", nummer)
        Sql("INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NEP) VALUES (1, ?, 1, 'N', 'Normalposition', 'F')", nummer)
        Sql("INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NEP, NURTEXT) VALUES (1, ?, 2, 'T', 'Textposition', 'F', 'T')", nummer)
        Sql("INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NEP, NURTEXT) VALUES (1, ?, 3, 'HT', 'Hinweistext', 'F', 'T')", nummer)
    End Sub

    ''' <summary>
    ''' Startet KABPR111 wie das Programm, macht B02T aktuell, öffnet die Maske über ihren
    ''' Menüpunkt und führt dann die Schritte aus, jeden erst, wenn keine Meldung offen ist.
    ''' Jede gezeigte Meldung (ASKMESS) bekommt die Taste, die antwort zu ihrem Text nennt;
    ''' MessageBoxen werden mit OK geschlossen. Alle Texte landen in Meldungen. Klicks und
    ''' Schritte werden gepostet, nicht im Tick ausgeführt: Mono lässt den Timer aus, solange sein
    ''' Tick läuft, ein darin geöffneter Dialog bliebe unbeantwortet.
    ''' </summary>
    Friend Class Sitzung
        Public ReadOnly Meldungen As New List(Of String)
        Public Haupt As Form
        Public Fenster As Form
        ''' <summary>Der Name der angemeldeten Firma, wenn nicht der der Beispielfirma.</summary>
        Public Firmenname As String
        ''' <summary>Vor KABPR111 über die Anmeldung (iBSLOGIN) anmelden, wie iBSStartSettings.Main.</summary>
        Public Anmeldung As Boolean
        ''' <summary>Das Projekt, das KABPR111 mit F4 aktuell macht.</summary>
        Public Nummer As String = "B02T"
        Private ReadOnly antwort As Func(Of String, String)
        Private ReadOnly schritte As New Queue(Of Action(Of Form))

        Public Sub New(antwort As Func(Of String, String))
            Me.antwort = antwort
        End Sub

        Public Function Dann(a As Action(Of Form)) As Sitzung
            schritte.Enqueue(a)
            Return Me
        End Function

        Private Function Offen(typ As String) As Form
            Return Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = typ AndAlso f.Visible)
        End Function

        Public Sub Starte(maske As String)
            B03Tests.Anmelden()
            Dim wecker As New Timer With {.Interval = 200}
            Dim anstoss As New Control
            anstoss.CreateControl()
            Dim app As New BAR.AppVariable
            app.DBIBS_DSN = "DBIBS" : app.DBIBS_USER = "DBIBS" : app.DBIBS_PWD = "ibs"
            app.KAIBS_DSN = "KAIBS" : app.KAIBS_USER = "KAIBS" : app.KAIBS_PWD = "ibs"
            ' Die Anmeldung: Benutzer IBS mit Passwort (F8), dann die Firma (F8).
            Dim login As BAR.iBSLOGIN = If(Anmeldung, New BAR.iBSLOGIN, Nothing)
            Dim anmelden As New Queue(Of Action)
            If Anmeldung Then
                anmelden.Enqueue(Sub()
                                     B03Tests.Teil(login, "txtPasswort").Text = "ibs"
                                     Klick(B03Tests.Teil(login, "F8"))
                                 End Sub)
                anmelden.Enqueue(Sub() Klick(B03Tests.Teil(login, "F8")))
            End If
            ' Die Globaleinstellungen (KAVOR GLOBAL), wie sie der Programmstart über iBSMENU lädt.
            Dim bereit As New Queue(Of Action)({
                AddressOf BAR.BAR_Subs.LADE_GLOBAL,
                Sub() B03Tests.Teil(Haupt, "H_NUMMER").Value = Nummer,
                Sub() Klick(B03Tests.Teil(Haupt, "F4")),
                Sub() If Firmenname IsNot Nothing Then BAR.AppVariable.BEZ_FIRMA = Firmenname,
                Sub() Klick(B03Tests.Teil(Haupt, "tsm_" & maske))})
            Dim läuft As Boolean = False, ende As Integer = 0
            Dim poste = Sub(a As Action)
                            läuft = True
                            anstoss.BeginInvoke(Sub()
                                                    Try
                                                        a()
                                                    Finally
                                                        läuft = False
                                                    End Try
                                                End Sub)
                        End Sub
            Dim takte As Integer = 0
            AddHandler wecker.Tick,
                Sub()
                    ' Eine Sitzung, die nach zwei Minuten noch läuft, wird beendet.
                    takte += 1
                    If takte > 600 Then Application.ExitThread()
                    Dim ask = Offen("ASKMESS"), box = Offen("MessageBoxForm")
                    If box IsNot Nothing Then
                        Meldungen.Add(CStr(box.GetType().GetField("msgbox_text", Alle).GetValue(box)))
                        box.DialogResult = DialogResult.OK
                    ElseIf ask IsNot Nothing Then
                        Dim text = CStr(B03Tests.Glob("ASKText"))
                        Meldungen.Add(text)
                        Dim taste = B03Tests.Teil(ask, antwort(text))
                        anstoss.BeginInvoke(Sub() Klick(taste))
                    ElseIf läuft Then
                    ElseIf anmelden.Count > 0 Then
                        poste(anmelden.Dequeue())
                    ElseIf Haupt Is Nothing Then
                        ' Eine Anmeldung, die nach zehn Sekunden noch offen ist, wird abgebrochen.
                        ende += 1
                        If ende > 50 Then login.DialogResult = DialogResult.Cancel
                    ElseIf bereit.Count > 0 Then
                        ' Ohne Warten: der letzte öffnet die Maske als Dialog.
                        anstoss.BeginInvoke(bereit.Dequeue())
                    ElseIf schritte.Count > 0 Then
                        ' Eine eben erschienene Maske bekommt einen Takt Zeit (Shown, Fokus), bevor ein Schritt sie bedient.
                        Dim maskeOffen = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Name = maske AndAlso f.Visible)
                        If maskeOffen IsNot Nothing AndAlso maskeOffen IsNot Fenster Then
                            Fenster = maskeOffen
                        Else
                            Fenster = maskeOffen
                            Dim s = schritte.Dequeue()
                            poste(Sub() s(Fenster))
                        End If
                    Else
                        ' Die gezeigten Masken, dann KABPR111 schließen, gepostet: dabei kann gefragt
                        ' werden (oben beantwortet). Unter Mono bleibt eine verworfene Maske gelistet.
                        Dim offen = Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot Haupt AndAlso x.Visible).ToList
                        For Each f In If(offen.Count = 0, New List(Of Form) From {Haupt}, offen)
                            anstoss.BeginInvoke(Sub() If Not f.IsDisposed Then f.Close())
                        Next
                        ' Was nach fünf Sekunden nicht zu ist, beendet die Schleife.
                        ende += 1
                        If ende > 25 Then Application.ExitThread()
                    End If
                End Sub
            wecker.Start()
            If login IsNot Nothing Then
                Dim ok = login.ShowDialog()
                login.Dispose()
                ende = 0
                If ok <> DialogResult.OK Then wecker.Dispose() : anstoss.Dispose()
                Assert.Equal(DialogResult.OK, ok)
            End If
            Haupt = New BAR.KABPR111
            AddHandler Haupt.FormClosed, Sub() wecker.Stop()
            Application.Run(Haupt)
            wecker.Dispose()
            anstoss.Dispose()
            ' Was ein mit ExitThread beendeter Lauf offen lässt, wird hier freigegeben.
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                f.Dispose()
            Next
        End Sub
    End Class

    ''' <summary>The text of the one file an archive zip holds.</summary>
    Private Shared Function ArchivText(zip As String) As String
        Using archiv = Ionic.Zip.ZipFile.Read(zip), inhalt As New IO.MemoryStream
            archiv.Entries.Single.Extract(inhalt)
            Return Text.Encoding.Default.GetString(inhalt.ToArray)
        End Using
    End Function

    Private Shared Function Positionen() As DataTable
        Return B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT OZ, KZ_STUFE, TEXT, LV_MENGE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B02T' ORDER BY OZ")
    End Function

    ' KABDT111 (720 Import GAEB): a GAEB XML file (DA 83) is read by the screen's own XML reader
    ' into its grid (stages and positions, all marked); F8 writes them into the project's
    ' positions with OZ, kind, short text and quantity, and the closing report counts them.
    <Fact>
    Public Sub KABDT111_GaebXml_F8_SchreibtStufenUndPositionen()
        Projekt()
        ' Positionsartenersetzungsliste (KABPE111): Bedarfspositionen ohne/mit GP -> Art 1.
        Sql("DELETE FROM KAVOR WHERE PROGRAMM = 'KABDT111' AND BENUTZER IN ('IBS', 'PAEL')")
        Sql("INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('KABDT111', 'PAEL', ?)", "PA11=1" & Chr(27) & "PA12=1")
        Dim zeilen As Integer = -1
        Dim s As New Sitzung(Function(t) If(t.Contains("Positionen anzeigen"), "F2", "F1"))
        s.Dann(Sub(f) Rufe(f, "L_GAEB_EIN", IO.Path.Combine(Daten, "zalravo_lv.x83")))
        s.Dann(Sub(f)
                   zeilen = CType(B03Tests.Teil(f, "GAEB_EIN"), DataTable).Rows.Count
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        s.Starte("KABDT111")
        Assert.Equal(7, zeilen)
        Dim pos = Positionen()
        Assert.Equal({"T", "F", "F", "T", "F"}, pos.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("KZ_STUFE"))).ToArray)
        Assert.Equal("   :   :   :   :  2:      10:   ", CStr(pos.Rows(4)("OZ")))
        Assert.Equal("Planum herstellen", CStr(pos.Rows(2)("TEXT")).Trim)
        Assert.Equal({120D, 85.5D, 14.25D}, pos.Select("KZ_STUFE = 'F'").Select(Function(r) CDec(r("LV_MENGE"))).ToArray)
        Assert.Contains(s.Meldungen, Function(m) m.Contains("Es wurden '5' Stufen | Positionen eingelesen.") And m.Contains("Anzahl Positionen (ohne Textpositionen) = 3"))
        Assert.Equal("Neubau Lagerhalle 7", CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT KUBEZ1 FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B02T'").Rows(0)(0)).Trim)
    End Sub

    ' KABDT111 with a GAEB 2000 file and "Vorbemerkungen" checked: the preliminary remarks block
    ' that opens the file is stored as its own text position (index 001) whose long text the stage
    ' after it does not take over, and a long text over
    ' 7425 characters keeps its rest, to the last character, in OKABPOS.
    <Fact>
    Public Sub KABDT111_Gaeb2000_F8_SchreibtVorbemerkungUndGanzenLangtext()
        Projekt()
        Sql("DELETE FROM OKABPOS WHERE FIRMA = 1 AND PROJEKT = 'B02T'")
        Sql("DELETE FROM KAVOR WHERE PROGRAMM = 'KABDT111' AND BENUTZER IN ('IBS', 'PAEL')")
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), "b02_vb.p83")
        IO.File.WriteAllLines(datei, {"#begin[GAEB]", "#begin[Beschreibung]", "[Kurztext]Baustelleneinrichtung[end]", "[Langtext]Zufahrt frei halten[end]", "#end[Beschreibung]", "#begin[LVInfo]",
            "#begin[LVGlied]", "[Typ]LVStufe[end]", "[Laenge]2[end]", "#end[LVGlied]",
            "#begin[LVGlied]", "[Typ]Position[end]", "[Laenge]4[end]", "#end[LVGlied]", "#end[LVInfo]",
            "#begin[LVBereich]", "[OZ]01[end]", "[Beztx]Erdarbeiten[end]",
            "#begin[Position]", "[OZ]010010[end]", "[Menge]12.500[end]", "[ME]m3[end]", "[Kurztext]Boden ausheben[end]", "[Langtext]" & New String("x"c, 7999) & "Z[end]", "#end[Position]",
            "#end[LVBereich]", "#end[GAEB]"}, Text.Encoding.GetEncoding(1250))
        Dim s As New Sitzung(Function(t) If(t.Contains("Positionen anzeigen"), "F2", "F1"))
        s.Dann(Sub(f)
                   B03Tests.Teil(f, "CB_VB").Checked = True
                   Rufe(f, "L_GAEB_EIN", datei)
               End Sub)
        s.Dann(Sub(f) Klick(B03Tests.Teil(f, "F8")))
        s.Starte("KABDT111")
        Dim pos = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT TEXT FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B02T' AND OZ = ?", "   :   :   :   :   :        :001")
        Assert.Equal("Baustelleneinrichtung", CStr(pos.Rows(0)("TEXT")).Trim)
        Dim stufe = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT LANG FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B02T' AND OZ = ?", "   :   :   :   :  1:        :   ")
        Assert.Equal("", stufe.Rows(0)("LANG").ToString.Trim)
        Dim rest = CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT DATA FROM OKABPOS WHERE FIRMA = 1 AND PROJEKT = 'B02T'").Rows(0)("DATA"))
        Assert.Equal(New String("x"c, 575) & "Z", rest)
    End Sub

    ' KABA8730 (730 Datenexport GAEB) from KABPR111's menu: F8 writes the current project, read
    ' in from a GAEB file by KABDT111, as a GAEB XML file (DA 83), and KABDT111 reads that file
    ' into another project with the same stages, positions, quantities, units and texts.
    <Fact>
    Public Sub KABA8730_Export_KABDT111_LiestIhnInEinAnderesProjektEin()
        Projekt()
        Projekt("B02X")
        Sql("DELETE FROM KAVOR WHERE PROGRAMM = 'KABDT111' AND BENUTZER IN ('IBS', 'PAEL')")
        Sql("INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('KABDT111', 'PAEL', ?)", "PA11=1" & Chr(27) & "PA12=1")
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), "b02_export.X83")
        Dim einlesen = Sub(nummer As String, gaeb As String)
                           Dim e As New Sitzung(Function(t) If(t.Contains("Positionen anzeigen"), "F2", "F1")) With {.Nummer = nummer}
                           e.Dann(Sub(f) Rufe(f, "L_GAEB_EIN", gaeb))
                           e.Dann(Sub(f) Klick(B03Tests.Teil(f, "F8")))
                           e.Starte("KABDT111")
                       End Sub
        einlesen("B02T", IO.Path.Combine(Daten, "zalravo_lv.x83"))
        Dim s As New Sitzung(Function(t) "F1")
        s.Dann(Sub(f)
                   B03Tests.Teil(f, "DATEI").Text = datei
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        s.Starte("KABA8730")
        einlesen("B02X", datei)
        Dim lv = Function(nummer As String) B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT OZ, KZ_STUFE, TEXT, LANG, LV_MENGE, DIM FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = ? ORDER BY OZ", nummer).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) v.ToString.Trim))).ToArray
        Assert.Contains(s.Meldungen, Function(m) m.StartsWith("3 Positionen nach"))
        Assert.Equal(5, lv("B02T").Length)
        Assert.Equal(lv("B02T"), lv("B02X"))
    End Sub

    ' KABA8730 as KABPR111's menu opens it shows F8 and F7 whole, above the status strip at its foot.
    <Fact>
    Public Sub KABA8730_F8UndF7_ZeigenSichGanzUeberDerStatusleiste()
        Projekt()
        Dim ganz As Boolean
        Dim s As New Sitzung(Function(t) "F1")
        s.Dann(Sub(f)
                   Dim leiste = CType(B03Tests.Teil(f, "iBS_StatusStrip"), Control)
                   ganz = leiste.Visible AndAlso {"F8", "F7"}.Select(Function(n) CType(B03Tests.Teil(f, n), Control).Bounds).All(Function(b) f.ClientRectangle.Contains(b) AndAlso b.Bottom <= leiste.Top)
               End Sub)
        s.Starte("KABA8730")
        Assert.True(ganz)
    End Sub

    ' KABDT111 with "XML alt": the XML file goes to the GAEB XML import program. The screen starts
    ' JALRINEX-Import.exe from the program directory of the global settings (KAVOR GLOBAL DLL=,
    ' read at start by LADE_GLOBAL) with file, company, project, user, the KAIBS login and the
    ' option flags (long text on, as the screen's default settings have it), and closes; the
    ' program writes the bill of quantities into the project.
    <Fact>
    Public Sub KABDT111_XmlAlt_UebergibtDieDateiAnJalrinex()
        Projekt()
        Sql("DELETE FROM KAVOR WHERE PROGRAMM = 'KABDT111' AND BENUTZER IN ('IBS', 'PAEL')")
        Sql("INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('KABDT111', 'PAEL', ?)", "PA11=1")
        Dim s As New Sitzung(Function(t) "F1")
        s.Dann(Sub(f)
                   CType(B03Tests.Teil(f, "tsm_XML_NEU"), ToolStripMenuItem).Checked = False
                   CType(B03Tests.Teil(f, "tsm_XML_ALT"), ToolStripMenuItem).Checked = True
                   Rufe(f, "L_GAEB_EIN", IO.Path.Combine(Daten, "zalravo_lv.x83"))
               End Sub)
        s.Starte("KABDT111")
        Dim aufruf As String() = Nothing
        For i = 1 To 40
            For Each p In IO.Directory.GetDirectories("/proc").Select(Function(d) IO.Path.GetFileName(d)).Where(Function(d) d.All(AddressOf Char.IsDigit))
                Try
                    Dim teile = IO.File.ReadAllText("/proc/" & p & "/cmdline").Split(ChrW(0))
                    If teile.Any(Function(t) t.EndsWith("JALRINEX-Import.exe")) AndAlso teile.Contains("B02T") Then
                        aufruf = teile.SkipWhile(Function(t) Not t.EndsWith("JALRINEX-Import.exe")).Skip(1).Where(Function(t) t <> "").ToArray
                        Process.GetProcessById(CInt(p)).Kill()
                    End If
                Catch ex As Exception
                End Try
            Next
            If aufruf IsNot Nothing Then Exit For
            Threading.Thread.Sleep(250)
        Next
        Assert.Equal({IO.Path.Combine(Daten, "zalravo_lv.x83"), "1", "B02T", "IBS", ":KAIBS|KAIBS|ibs", "JNJNNN"}, aufruf)
    End Sub

    ' KABPE111 (Positionsartenersetzungsliste, in KABDT111 under Funktionen): on first use
    ' KABDT111 makes the empty list, KABPE111 shows it, F8 saves the kind given for demand
    ' positions without total (11), and back in KABDT111 the XML import gives that kind to such
    ' a position.
    <Fact>
    Public Sub KABPE111_Ersetzungsliste_GiltBeimXmlImport()
        Projekt()
        Sql("INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NEP) VALUES (1, 'B02T', 4, 'BE', 'Bedarfsposition', 'F')")
        Sql("DELETE FROM KAVOR WHERE PROGRAMM = 'KABDT111' AND BENUTZER IN ('IBS', 'PAEL')")
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), "b02_bedarf.x83")
        IO.File.WriteAllText(datei, IO.File.ReadAllText(IO.Path.Combine(Daten, "zalravo_lv.x83")).Replace("<Qty>85.500</Qty>", "<Provis>WithoutTotal</Provis><Qty>85.500</Qty>"))
        Dim s As New Sitzung(Function(t) If(t.Contains("Positionen anzeigen"), "F2", "F1"))
        s.Dann(Sub(f) f.BeginInvoke(Sub() Klick(B03Tests.Teil(f, "tsm_PAEL"))))
        s.Dann(Sub(f)
                   Dim pe = Application.OpenForms.Cast(Of Form).Single(Function(x) x.Name = "KABPE111")
                   B03Tests.Teil(pe, "PA11").Value = 4
                   Klick(B03Tests.Teil(pe, "F8"))
               End Sub)
        ' KABPE111's dialog loop ends, and KABDT111 reads the list anew, within these messages.
        s.Dann(Sub(f) Return).Dann(Sub(f) Return)
        s.Dann(Sub(f) Rufe(f, "L_GAEB_EIN", datei))
        s.Dann(Sub(f) Klick(B03Tests.Teil(f, "F8")))
        s.Starte("KABDT111")
        Assert.Contains(s.Meldungen, Function(m) m.Contains("Die Positionsartenersetzungsliste fehlt"))
        Dim pos = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT TEXT, POSART FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B02T' AND KZ_STUFE = 'F' ORDER BY OZ")
        Assert.Equal({"Oberboden abtragen", "Planum herstellen", "Streifenfundament C25/30"}, pos.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("TEXT")).Trim).ToArray)
        Assert.Equal(4, CInt(pos.Rows(1)("POSART")))
        Assert.NotEqual(4, CInt(pos.Rows(0)("POSART")))
    End Sub

    ' KABDT111 opened from the menu for a project that already holds positions asks before it
    ' overwrites them; Abbruch closes the screen in its start and leaves the positions as they
    ' are, and KABPR111 goes on: its menu opens the screen again.
    <Fact>
    Public Sub KABDT111_VorhandenePositionen_Abbruch_KABPR111BleibtBedienbar()
        Projekt()
        For Each oz In {"      10", "      20", "      30"}
            Sql("INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT) VALUES (1, 'B02T', ?, 'F', 'Position')", "   :   :   :   :  1:" & oz & ":   ")
        Next
        Dim s As New Sitzung(Function(t) If(t.Contains("enthält bereits '3' Positionen"), "F2", "F1"))
        ' Zwei Nachrichten, bis KABPR111s ShowDialog zurück ist; dann öffnet das Menü die Maske erneut.
        s.Dann(Sub(f) Return).Dann(Sub(f) Return)
        s.Dann(Sub(f) s.Haupt.BeginInvoke(Sub() Klick(B03Tests.Teil(s.Haupt, "tsm_KABDT111"))))
        s.Starte("KABDT111")
        Assert.Equal(2, s.Meldungen.Where(Function(m) m.Contains("enthält bereits '3' Positionen")).Count)
        Assert.Equal(3, Positionen().Rows.Count)
    End Sub

    ''' <summary>Ein GAEB-90-Satz: Satzart, dann die Felder ab ihrer Spalte (0-basiert), auf 80 Zeichen aufgefüllt.</summary>
    Private Shared Function Satz(art As String, ParamArray felder As Object()) As String
        Dim z As New Text.StringBuilder(art.PadRight(80))
        For i = 0 To felder.Length - 1 Step 2
            z.Remove(CInt(felder(i)), CStr(felder(i + 1)).Length).Insert(CInt(felder(i)), CStr(felder(i + 1)))
        Next
        Return z.ToString
    End Function

    ' KABDT111 with a GAEB 90 file (fixed 80-column records): the layout of the item number comes
    ' from the opening record (here one two-digit level and a four-digit position), quantities
    ' carry three implied decimals, the position kind is looked up by its GAEB pattern among the
    ' project's kinds, and a position marked R (entfällt) is not taken over.
    <Fact>
    Public Sub KABDT111_Gaeb90_F8_SchreibtStufeUndPositionen()
        Projekt()
        Sql("INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NEP, GAEB) VALUES (1, 'B02T', 4, 'BE', 'Bedarfsposition', 'F', 'BE')")
        Sql("DELETE FROM KAVOR WHERE PROGRAMM = 'KABDT111' AND BENUTZER IN ('IBS', 'PAEL')")
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), "b02_lv.d83")
        IO.File.WriteAllLines(datei, {
            Satz("00", 10, "83", 62, "11PPPP"),
            Satz("11", 2, "01"), Satz("12", 2, "Erdarbeiten"),
            Satz("21", 2, "010010", 11, "BE", 23, "00000012500", 34, "m3"), Satz("25", 2, "Boden ausheben"),
            Satz("21", 2, "010020", 23, "00000001000", 34, "St", 61, "R"), Satz("25", 2, "Entfaellt"),
            Satz("21", 2, "010030", 23, "00000040000", 34, "m2"), Satz("25", 2, "Planum herstellen"),
            Satz("99")}, Text.Encoding.GetEncoding(858))
        Dim s As New Sitzung(Function(t) If(t.Contains("Positionen anzeigen"), "F2", "F1"))
        s.Dann(Sub(f) Rufe(f, "L_GAEB_EIN", datei))
        s.Dann(Sub(f) Klick(B03Tests.Teil(f, "F8")))
        s.Starte("KABDT111")
        Dim pos = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT OZ, KZ_STUFE, TEXT, LV_MENGE, DIM, POSART FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B02T' ORDER BY OZ")
        Assert.Equal({"   :   :   :   :  1:        :   ", "   :   :   :   :  1:      10:   ", "   :   :   :   :  1:      30:   "}, pos.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("OZ"))).ToArray)
        Assert.Equal({"Erdarbeiten", "Boden ausheben", "Planum herstellen"}, pos.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("TEXT")).Trim).ToArray)
        Assert.Equal({"T", "F", "F"}, pos.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("KZ_STUFE"))).ToArray)
        Assert.Equal({12.5D, 40D}, {CDec(pos.Rows(1)("LV_MENGE")), CDec(pos.Rows(2)("LV_MENGE"))})
        Assert.Equal({"m3", "m2"}, {CStr(pos.Rows(1)("DIM")).Trim, CStr(pos.Rows(2)("DIM")).Trim})
        Assert.Equal(4, CInt(pos.Rows(1)("POSART")))
    End Sub

    ' KABDT111 with a GAEB 90 price file (DA 84, the bid): F8 writes each unit price into the
    ' existing position as its target price; a zero price and a position the project lacks are
    ' not taken over.
    <Fact>
    Public Sub KABDT111_Gaeb84_F8_UebernimmtDieEinheitspreise()
        Projekt()
        For Each oz In {"      10", "      20"}
            Sql("INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, EP_ZIEL) VALUES (1, 'B02T', ?, 'F', 'Position', 7)", "   :   :   :   :  1:" & oz & ":   ")
        Next
        Sql("DELETE FROM KAVOR WHERE PROGRAMM = 'KABDT111' AND BENUTZER IN ('IBS', 'PAEL')")
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), "b02_lv.d84")
        IO.File.WriteAllLines(datei, {Satz("00", 10, "84", 62, "11PPPP"),
            Satz("23", 2, "010010", 12, "0000004550"), Satz("23", 2, "010020", 12, "0000000000"), Satz("23", 2, "010030", 12, "0000001200"),
            Satz("99")}, Text.Encoding.GetEncoding(858))
        Dim s As New Sitzung(Function(t) If(t.Contains("Positionen anzeigen"), "F2", "F1"))
        s.Dann(Sub(f) Rufe(f, "L_GAEB_EIN", datei))
        s.Dann(Sub(f)
                   For Each cb In {"CB_84_EPF", "CB_84_TL", "CB_84_GOZ"}
                       B03Tests.Teil(f, cb).Checked = False
                   Next
                   B03Tests.Teil(f, "CB_84_EPZ").Checked = True
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        s.Starte("KABDT111")
        Dim pos = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT EP_ZIEL FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B02T' ORDER BY OZ")
        Assert.Equal({45.5D, 7D}, pos.Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))).ToArray)
        Assert.Contains(s.Meldungen, Function(m) m.Contains("Es wurden '1' EP's eingelesen.") And m.Contains("Es wurden '1' EP's überlesen (EP = 0)."))
    End Sub

    ' KABDT111 with a GAEB 2000 file (tagged lines): the item number layout comes from the LV
    ' structure, quantities are read with a decimal point, and demand (Bedarf E) and dropped
    ' (Entf j) positions get the kinds of the replacement list (KABPE111: PA01, PA07).
    <Fact>
    Public Sub KABDT111_Gaeb2000_F8_SchreibtStufeUndPositionen()
        Projekt()
        Sql("DELETE FROM KAVOR WHERE PROGRAMM = 'KABDT111' AND BENUTZER IN ('IBS', 'PAEL')")
        Sql("INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('KABDT111', 'PAEL', ?)", "PA01=3" & Chr(27) & "PA07=2")
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), "b02_lv.p83")
        IO.File.WriteAllLines(datei, {"#begin[GAEB]", "#begin[LVInfo]",
            "#begin[LVGlied]", "[Typ]LVStufe[end]", "[Laenge]2[end]", "#end[LVGlied]",
            "#begin[LVGlied]", "[Typ]Position[end]", "[Laenge]4[end]", "#end[LVGlied]",
            "#begin[LVGlied]", "[Typ]Index[end]", "[Laenge]1[end]", "#end[LVGlied]", "#end[LVInfo]",
            "#begin[LVBereich]", "[OZ]01[end]", "[Beztx]Erdarbeiten[end]",
            "#begin[Position]", "[OZ]010010[end]", "[Menge]12.500[end]", "[ME]m3[end]", "[Bedarf]E[end]", "[Kurztext]Boden ausheben[end]", "#end[Position]",
            "#begin[Position]", "[OZ]010020[end]", "[Menge]40[end]", "[ME]m2[end]", "[Entf]j[end]", "[Kurztext]Planum herstellen[end]", "#end[Position]",
            "#end[LVBereich]", "#end[GAEB]"}, Text.Encoding.GetEncoding(1250))
        Dim s As New Sitzung(Function(t) If(t.Contains("Positionen anzeigen"), "F2", "F1"))
        s.Dann(Sub(f) Rufe(f, "L_GAEB_EIN", datei))
        s.Dann(Sub(f) Klick(B03Tests.Teil(f, "F8")))
        s.Starte("KABDT111")
        Dim pos = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT OZ, KZ_STUFE, TEXT, LV_MENGE, DIM, POSART FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B02T' ORDER BY OZ")
        Assert.Equal({"   :   :   :   :  1:        :   ", "   :   :   :   :  1:      10:   ", "   :   :   :   :  1:      20:   "}, pos.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("OZ"))).ToArray)
        Assert.Equal({"Erdarbeiten", "Boden ausheben", "Planum herstellen"}, pos.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("TEXT")).Trim).ToArray)
        Assert.Equal({12.5D, 40D}, {CDec(pos.Rows(1)("LV_MENGE")), CDec(pos.Rows(2)("LV_MENGE"))})
        Assert.Equal({3, 2}, {CInt(pos.Rows(1)("POSART")), CInt(pos.Rows(2)("POSART"))})
    End Sub

    ' KABDT111's "Stufe 2-->1" with no row marked offers to mark them all; the confirmation then
    ' names the rows just marked.
    <Fact>
    Public Sub KABDT111_Stufe21_NachJetztAlleMarkieren_NenntDieMarkiertenPositionen()
        Projekt()
        Sql("DELETE FROM KAVOR WHERE PROGRAMM = 'KABDT111' AND BENUTZER IN ('IBS', 'PAEL')")
        Sql("INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('KABDT111', 'PAEL', ?)", "PA11=1" & Chr(27) & "PA12=1")
        Dim s As New Sitzung(Function(t) If(t.Contains("Keine markierten"), "F2", "F1"))
        s.Dann(Sub(f) Rufe(f, "L_GAEB_EIN", IO.Path.Combine(Daten, "zalravo_lv.x83")))
        s.Dann(Sub(f) Klick(B03Tests.Teil(f, "B_MARK")))
        s.Dann(Sub(f) Klick(B03Tests.Teil(f, "tsb_21")))
        s.Starte("KABDT111")
        Assert.Contains(s.Meldungen, Function(m) m.Contains("Sollen bei den '7' markierten Positionen"))
    End Sub

    ''' <summary>Clicks the mark cell of the grid's line whose column spalte holds text, as the mouse does (the grid takes the focus).</summary>
    Private Shared Sub KlickeMarke(f As Form, grid As String, spalte As String, text As String, marke As String)
        Dim view As DataGridView = CType(B03Tests.Teil(f, grid), Control).Controls.OfType(Of DataGridView).Single
        view.Focus()
        B07Tests.Klicke(B03Tests.Teil(f, grid), Enumerable.Range(0, view.RowCount).First(Function(i) CStr(view(spalte, i).Value).Contains(text)), marke)
    End Sub

    ' KABAR700 (700 Projektarchivierung) with "delete after archiving": F8 writes the project
    ' marked with a click, with its positions, into a zip in the archive folder of the global
    ' settings and deletes it; KABRA710 (710 Projektrearchivierung) lists the zips of that folder,
    ' and F8 reads the one marked with a click back into the database, whole also where a long
    ' text holds "IBS_".
    <Fact>
    Public Sub KABAR700_Archiviert_KABRA710_StelltWiederHer()
        Projekt()
        Sql("INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LANG, LV_MENGE) VALUES (1, 'B02T', '   :   :   :   :  1:      10:   ', 'F', 'Beton', 'nach IBS_Norm', 12.5)")
        Dim ordner = "/tmp/ibs-archiv"
        If IO.Directory.Exists(ordner) Then
            For Each z In IO.Directory.GetFiles(ordner, "B02T_*.zip")
                IO.File.Delete(z)
            Next
        End If
        ' Back in KABPR111, the deleted current project is not created anew (Abbruch).
        Dim s As New Sitzung(Function(t) If(t.Contains("neu anlegen?"), "F2", "F1"))
        s.Dann(Sub(f) KlickeMarke(f, "PRANZ", "NUMMER", "B02T", "MARK"))
        s.Dann(Sub(f)
                   CType(B03Tests.Teil(f, "CB_LOE"), CheckBox).Checked = True
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        s.Starte("KABAR700")
        Dim zip = IO.Directory.GetFiles(ordner, "B02T_*.zip").Single
        Assert.Contains("IBS_POS:FIRMA=1", ArchivText(zip))
        Assert.Equal(0, Positionen().Rows.Count)
        Assert.Equal(0, B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT * FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B02T'").Rows.Count)

        Dim r2 As New Sitzung(Function(t) If(t.Contains("nicht vorhanden!"), "F2", "F1"))
        r2.Dann(Sub(f) KlickeMarke(f, "ARANZ", "BEZ", "B02T_", "MAR"))
        r2.Dann(Sub(f)
                    ' The mouse on F8 takes the focus from the grid first.
                    f.ActiveControl = CType(B03Tests.Teil(f, "F8"), Control)
                    Klick(B03Tests.Teil(f, "F8"))
                End Sub)
        r2.Starte("KABRA710")
        Assert.Contains(r2.Meldungen, Function(m) m.Contains("Es wurden '1' Projekt(e) rearchiviert."))
        Assert.Equal("Testprojekt B02", CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT KUBEZ1 FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B02T'").Rows(0)(0)).Trim)
        Dim pos = Positionen()
        Assert.Equal("Beton", CStr(pos.Rows.Cast(Of DataRow).Single()("TEXT")).Trim)
        Assert.Equal(12.5D, CDec(pos.Rows(0)("LV_MENGE")))
    End Sub

    ' KABRA710 with a new project number: the archive of one project is read back as a copy under
    ' that number, with its rows in every table the archive holds, and the archived project stays
    ' as it is.
    <Fact>
    Public Sub KABRA710_NeueProjektnummer_StelltAlsKopieWiederHer()
        Projekt()
        Const oz As String = "'   :   :   :   :  1:      10:   '"
        Dim tabellen = {({"KABPOS", "OZ, KZ_STUFE, TEXT, LV_MENGE", oz & ", 'F', 'Beton', 12.5"}), ({"KABKOA", "GRUPPE, NUMMER, BEZ", "'A', '01', 'Lohn'"}),
            ({"KABKTR", "NUMMER, BEZ", "'1', 'Hauptauftrag'"}), ({"KABULV", "VERFAHREN, NUMMER, BEZ", "'U', 1, 'Umlage'"}),
            ({"KABPRA", "KTR, AZNR, BNR, LSTAND", "'1', 1, 'R1', 100"}), ({"KABPRA", "KTR, AZNR, BNR, LSTAND", "'1', 2, 'R2', 250"}),
            ({"KABPRB", "JAHR, NUMMER", "2026, '1'"}), ({"KABPRI", "NUMMER, BIETER", "1, 'Bieter A'"}), ({"KABPRN", "NUMMER, STICH", "'1', 'Nachtrag'"}),
            ({"KABPRT", "A_NAME1", "'Bauherr'"}), ({"KABPRZ", "DATEN", "'GEW_NR=1'"}), ({"OKABPOS", "OZ, SEGM, DATA", oz & ", '1', 'alt'"}),
            ({"KABPON", "OZ, NOTIZ", oz & ", 'Notiz'"}), ({"KABPOT", "OZ, IDENT, TEXT", oz & ", 1, 'Zusatz'"}), ({"KABPOV", "OZ, NUMMER, WERT", oz & ", '1', 2.5"}),
            ({"KABTL", "OZ, NR, BEZ", oz & ", 1, 'Teilleistung'"}), ({"KABEKT", "OZ, TL, NR, BEZ", oz & ", 1, 1, 'Einzelkosten'"}),
            ({"KABMEK", "BLATT, TEXT_01", "'01', 'Blatt 1'"}), ({"KABMET", "BLATT, ORT", "'01', 'Halle'"}),
            ({"KABMED", "BLATT, ADRESSE, OZ, ERG", "'01', '1', " & oz & ", 12.5"}), ({"KABMED", "BLATT, ADRESSE, OZ, ERG", "'01', '2', " & oz & ", 3"}),
            ({"KABME4", "BLATT, ADRESSE, OZ, ERG", "'01', '1', " & oz & ", 4"}), ({"KABKTM", "BLATT, OZ, KTR, NEU", "'01', " & oz & ", '1', 12.5"}),
            ({"KABAUS", "NUMMER, BEZ", "'1', 'Vergabe'"}), ({"KABGOZ", "OZ, GEWERK, SUB, EP", oz & ", 'G1', '1', 10"}), ({"KABBIE", "NUMMER, BIETER, B1", "'1', 1, 5"})}
        For Each t In tabellen.Select(Function(x) x(0)).Distinct
            Sql("DELETE FROM " & t & " WHERE FIRMA = 1 AND PROJEKT IN ('B02T', 'B02N')")
        Next
        For Each t In tabellen
            Sql("INSERT INTO " & t(0) & " (FIRMA, PROJEKT, " & t(1) & ") VALUES (1, 'B02T', " & t(2) & ")")
        Next
        Sql("DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B02N'")
        For Each z In If(IO.Directory.Exists("/tmp/ibs-archiv"), IO.Directory.GetFiles("/tmp/ibs-archiv", "B02?_*.zip"), {})
            IO.File.Delete(z)
        Next
        Dim a As New Sitzung(Function(t) "F1")
        a.Dann(Sub(f) KlickeMarke(f, "PRANZ", "NUMMER", "B02T", "MARK"))
        a.Dann(Sub(f) Klick(B03Tests.Teil(f, "F8")))
        a.Starte("KABAR700")
        Dim r2 As New Sitzung(Function(t) "F1")
        r2.Dann(Sub(f) KlickeMarke(f, "ARANZ", "BEZ", "B02T_", "MAR"))
        r2.Dann(Sub(f)
                    B03Tests.Teil(f, "PROJEKT").Value = "B02N"
                    f.ActiveControl = CType(B03Tests.Teil(f, "F8"), Control)
                    Klick(B03Tests.Teil(f, "F8"))
                End Sub)
        r2.Starte("KABRA710")
        Assert.Equal("Testprojekt B02", CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT KUBEZ1 FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B02N'").Rows(0)(0)).Trim)
        Dim zeilen = Function(t As String(), nr As String) t(0) & ": " & String.Join(" | ", B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT " & t(1) & " FROM " & t(0) & " WHERE FIRMA = 1 AND PROJEKT = ? ORDER BY " & t(1), nr).Rows.Cast(Of DataRow).Select(Function(r) String.Join(";", r.ItemArray.Select(Function(w) w.ToString.Trim))))
        ' KABPRZ comes back with the archived record as its DATEN.
        Dim alle = Function(nr As String) String.Join(vbLf, tabellen.GroupBy(Function(x) x(0)).Where(Function(g) g.Key <> "KABPRZ").Select(Function(g) zeilen(g.First, nr)))
        Assert.Equal(alle("B02T"), alle("B02N"))
        Assert.Single(Positionen().Rows.Cast(Of DataRow))
    End Sub

    ' KABRA710 with "Projektdaten" unticked and a new project number that exists with one of the
    ' archived positions: the positions are read into it, the one it already holds is refused
    ' and those after it are still written.
    <Fact>
    Public Sub KABRA710_NurPositionen_InVorhandenesProjekt_SchreibtDieFehlenden()
        Projekt()
        Projekt("B02N")
        Sql("INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT) VALUES (1, 'B02T', '   :   :   :   :  1:      10:   ', 'F', 'Beton')")
        Sql("INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT) VALUES (1, 'B02T', '   :   :   :   :  1:      20:   ', 'F', 'Stahl')")
        Sql("INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT) VALUES (1, 'B02N', '   :   :   :   :  1:      10:   ', 'F', 'alt')")
        For Each z In If(IO.Directory.Exists("/tmp/ibs-archiv"), IO.Directory.GetFiles("/tmp/ibs-archiv", "B02?_*.zip"), {})
            IO.File.Delete(z)
        Next
        Dim a As New Sitzung(Function(t) "F1")
        a.Dann(Sub(f) KlickeMarke(f, "PRANZ", "NUMMER", "B02T", "MARK"))
        a.Dann(Sub(f) Klick(B03Tests.Teil(f, "F8")))
        a.Starte("KABAR700")
        Dim r2 As New Sitzung(Function(t) "F1")
        r2.Dann(Sub(f) KlickeMarke(f, "ARANZ", "BEZ", "B02T_", "MAR"))
        r2.Dann(Sub(f)
                    B03Tests.Teil(f, "PROJEKT").Value = "B02N"
                    CType(B03Tests.Teil(f, "CB_PRO"), CheckBox).Checked = False
                    f.ActiveControl = CType(B03Tests.Teil(f, "F8"), Control)
                    Klick(B03Tests.Teil(f, "F8"))
                End Sub)
        r2.Starte("KABRA710")
        Assert.Equal({"alt", "Stahl"}, B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT TEXT FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B02N' ORDER BY OZ").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim).ToArray)
    End Sub

    ' KABAR700 with "Löschstatus" (tsb_LOE): the projects whose status is the company's deletable
    ' one (KASPST LOESCHEN = T) are marked and "delete after archiving" is ticked; F8 archives
    ' them and deletes those without a delete lock (LOESCHSPERRE).
    <Fact>
    Public Sub KABAR700_Loeschstatus_ArchiviertUndLoeschtOhneSperre()
        Projekt()
        Sql("DELETE FROM KASPST WHERE FIRMA = 1 AND STATUS = 'B2'")
        Sql("INSERT INTO KASPST (FIRMA, STATUS, BEZEICHNUNG, LOESCHEN) VALUES (1, 'B2', 'B02 abgeschlossen', 'T')")
        Sql("DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B02S'")
        Sql("INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, LOESCHSPERRE) VALUES (1, 'B02S', 'Gesperrt', 'T')")
        Sql("UPDATE KABPRO SET STATUS = 'B2' WHERE FIRMA = 1 AND NUMMER IN ('B02T', 'B02S')")
        For Each z In If(IO.Directory.Exists("/tmp/ibs-archiv"), IO.Directory.GetFiles("/tmp/ibs-archiv", "B02?_*.zip"), {})
            IO.File.Delete(z)
        Next
        Dim markiert As String() = Nothing, loeschen As Boolean
        Dim s As New Sitzung(Function(t) If(t.Contains("nicht vorhanden!"), "F2", "F1"))
        s.Dann(Sub(f) Klick(B03Tests.Teil(f, "tsb_LOE")))
        s.Dann(Sub(f)
                   markiert = CType(B03Tests.Teil(f, "PRANZ"), UltraGrid).Rows.Cast(Of UltraGridRow).Where(Function(r) CBool(r.Cells("MARK").Value)).Select(Function(r) CStr(r.Cells("NUMMER").Value).Trim).ToArray
                   loeschen = CType(B03Tests.Teil(f, "CB_LOE"), CheckBox).Checked
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        s.Starte("KABAR700")
        Assert.Equal({"B02S", "B02T"}, markiert)
        Assert.True(loeschen)
        Assert.Equal(2, IO.Directory.GetFiles("/tmp/ibs-archiv", "B02?_*.zip").Length)
        Assert.Equal({"B02S"}, B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT NUMMER FROM KABPRO WHERE FIRMA = 1 AND NUMMER IN ('B02T', 'B02S')").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim).ToArray)
        Assert.Contains(s.Meldungen, Function(m) m.Contains("Es wurden '1' Projekt(e) gelöscht.") And m.Contains("'1' Projekt(e) haben eine Löschsperre."))
    End Sub

    ' KABAR700 for a project with a building file (Bauakte, KABPRZ): F8 archives it and copies the
    ' zip into the project's building-file folder, over the zip an earlier archiving left there.
    <Fact>
    Public Sub KABAR700_Bauakte_ErsetztDasFruehereArchiv()
        Projekt()
        Sql("DELETE FROM KABPRZ WHERE FIRMA = 1 AND PROJEKT = 'B02T'")
        Sql("INSERT INTO KABPRZ (FIRMA, PROJEKT, DATEN) VALUES (1, 'B02T', 'BAUAKTE=B02T' || CHR(27))")
        Sql("UPDATE KASFIT SET BAUAKTE = '/tmp/ibs-bauakte' WHERE FIRMA = 1")
        For Each z In If(IO.Directory.Exists("/tmp/ibs-archiv"), IO.Directory.GetFiles("/tmp/ibs-archiv", "B02?_*.zip"), {})
            IO.File.Delete(z)
        Next
        IO.Directory.CreateDirectory("/tmp/ibs-bauakte/B02T")
        IO.File.WriteAllText("/tmp/ibs-bauakte/B02T/B02T_Testprojekt_B02_(IBS).zip", "alt")
        Try
            Dim s As New Sitzung(Function(t) "F1")
            s.Dann(Sub(f) KlickeMarke(f, "PRANZ", "NUMMER", "B02T", "MARK"))
            s.Dann(Sub(f) Klick(B03Tests.Teil(f, "F8")))
            s.Starte("KABAR700")
        Finally
            Sql("UPDATE KASFIT SET BAUAKTE = NULL WHERE FIRMA = 1")
            Sql("DELETE FROM KABPRZ WHERE FIRMA = 1 AND PROJEKT = 'B02T'")
        End Try
        Assert.Equal(IO.File.ReadAllBytes("/tmp/ibs-archiv/B02T_Testprojekt_B02_(IBS).zip"), IO.File.ReadAllBytes("/tmp/ibs-bauakte/B02T/B02T_Testprojekt_B02_(IBS).zip"))
    End Sub

    ' KABNL113 (Neustrukturierung LV) from KABPR111's menu: F11 numbers the stages by their step,
    ' F8, confirmed, first archives the project through ARCHIV (mode X) into <archive>\B02T_001.zip,
    ' then writes the stages and, below each, its positions by the position step under their new
    ' numbers, each stage's and position's texts (KABPOT) and notes (KABPON) with it; a position
    ' outside every stage keeps its number and its note.
    <Fact>
    Public Sub KABNL113_F8_ArchiviertUndNummeriertStufenUndPositionenNeu()
        Projekt()
        Sql("DELETE FROM KABPOT WHERE PROJEKT = 'B02T'")
        Sql("DELETE FROM KABPON WHERE PROJEKT = 'B02T'")
        For Each z In {"'   :   :   :   :  1:        :   ', 'T', 'Erdbau'", "'   :   :   :   :  1:      10:   ', 'F', 'Aushub'", "'   :   :   :   :  1:      30:   ', 'F', 'Verfüllen'", "'   :   :   :   :  2:        :   ', 'T', 'Mauerwerk'", "'   :   :   :   :  3:      10:   ', 'F', 'Abbruch'"}
            Sql("INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT) VALUES (1, 'B02T', " & z & ")")
        Next
        Sql("INSERT INTO KABPOT (FIRMA, PROJEKT, OZ, IDENT, TEXT) VALUES (1, 'B02T', '   :   :   :   :  1:      30:   ', 1, 'lagenweise verdichten')")
        Sql("INSERT INTO KABPON (FIRMA, PROJEKT, OZ, NOTIZ) VALUES (1, 'B02T', '   :   :   :   :  1:        :   ', 'Notiz Erdbau')")
        Sql("INSERT INTO KABPON (FIRMA, PROJEKT, OZ, NOTIZ) VALUES (1, 'B02T', '   :   :   :   :  3:      10:   ', 'Notiz Abbruch')")
        IO.Directory.CreateDirectory("/tmp/ibs-archiv")
        For Each z In IO.Directory.GetFiles("/tmp/ibs-archiv", "B02T_*.zip")
            IO.File.Delete(z)
        Next
        Dim s As New Sitzung(Function(t) "F1")
        Dim schritt As Action(Of Form) = Nothing
        schritt = Sub(f)
                      If Not CType(B03Tests.Teil(f, "OZANZ"), Control).Visible Then s.Dann(schritt) : Return
                      B03Tests.Teil(f, "SW_1").Value = 10
                      B03Tests.Teil(f, "SW_P").Value = 5
                      Klick(B03Tests.Teil(f, "F11"))
                      Klick(B03Tests.Teil(f, "F8"))
                  End Sub
        s.Dann(schritt)
        s.Starte("KABNL113")
        Assert.Contains(s.Meldungen, Function(m) m.Contains("Es wurden '4' Positionen geschrieben!"))
        Assert.Equal({"   :   :   :   :  3:      10:   Abbruch", "   :   :   :   : 10:        :   Erdbau", "   :   :   :   : 10:       5:   Aushub", "   :   :   :   : 10:      10:   Verfüllen", "   :   :   :   : 20:        :   Mauerwerk"},
                     Positionen().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("OZ")) & CStr(r("TEXT")).Trim).ToArray)
        Assert.Equal({"   :   :   :   :  3:      10:   Notiz Abbruch", "   :   :   :   : 10:        :   Notiz Erdbau"},
                     B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT OZ, NOTIZ FROM KABPON WHERE FIRMA = 1 AND PROJEKT = 'B02T' ORDER BY OZ").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)) & CStr(r(1))).ToArray)
        Dim texte = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT OZ FROM KABPOT WHERE FIRMA = 1 AND PROJEKT = 'B02T'")
        Sql("DELETE FROM KABPOT WHERE PROJEKT = 'B02T'")
        Assert.Equal("   :   :   :   : 10:      10:   ", CStr(texte.Rows.Cast(Of DataRow).Single()(0)))
        ' The backup holds the project as it was before.
        Assert.Contains(ArchivText("/tmp/ibs-archiv/B02T_001.zip").Split(ChrW(10)), Function(z) z.StartsWith("IBS_POT:") AndAlso z.Contains("OZ=   :   :   :   :  1:      30:   "))
    End Sub

    ' KABIE790 (790 Stammdaten Export+Import): F8 with an export file writes the ticked master
    ' data of the company (here the materials) as exchange lines; F8 with that file as import and
    ' a company mapping 1 -> 98 writes them into the other company, with their long names.
    <Fact>
    Public Sub KABIE790_ExportImport_UebertraegtDasMaterialInEineAndereFirma()
        Projekt()
        Sql("DELETE FROM KASMAT WHERE FIRMA IN (1, 98) AND KATALOG = 'B02T'")
        Sql("INSERT INTO KASMAT (FIRMA, KATALOG, NUMMER, KBEZ, BEZ, KPREIS) VALUES (1, 'B02T', '4711', 'Beton C25/30', 'Transportbeton C25/30 XC1', 89.5)")
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), "b02_stammdaten.txt")
        IO.File.Delete(datei)
        Dim s As New Sitzung(Function(t) "F1") With {.Anmeldung = True}
        s.Dann(Sub(f)
                   B03Tests.Teil(f, "EXPORT").Value = datei
                   B03Tests.Teil(f, "IMPORT").Value = ""
                   For Each cb In {"CB_KASMAT", "CB_FNR"}
                       CType(B03Tests.Teil(f, cb), CheckBox).Checked = True
                   Next
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        s.Starte("KABIE790")
        Assert.Contains("IBS_KASMAT:FIRMA=1" & Chr(27) & "KATALOG=B02T" & Chr(27) & "NUMMER=4711", IO.File.ReadAllText(datei, Text.Encoding.Default))
        Dim i As New Sitzung(Function(t) "F1") With {.Anmeldung = True}
        i.Dann(Sub(f)
                   B03Tests.Teil(f, "EXPORT").Value = ""
                   B03Tests.Teil(f, "IMPORT").Value = datei
                   B03Tests.Teil(f, "FIRMA_Q").Value = "1"
                   B03Tests.Teil(f, "FIRMA_Z").Value = "98"
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        i.Starte("KABIE790")
        Dim neu = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT KBEZ, BEZ, KPREIS FROM KASMAT WHERE FIRMA = 98 AND KATALOG = 'B02T' AND NUMMER = '4711'")
        Assert.Equal("Beton C25/30", CStr(neu.Rows.Cast(Of DataRow).Single()("KBEZ")))
        Assert.Equal("Transportbeton C25/30 XC1", neu.Rows(0)("BEZ") & "")
        Assert.Equal(89.5D, CDec(neu.Rows(0)("KPREIS")))
        Assert.Contains(i.Meldungen, Function(m) m.Contains("Ende Stammdatenimport"))
        Assert.DoesNotContain(i.Meldungen, Function(m) m.Contains("Fehler"))
    End Sub

    ' KABIE790 with the other master data of the company: wages, devices, cost types (with their
    ' extensions), position kinds, statuses, master-data types, catalogues, document ranges, sub-
    ' items and trades each go through their own export and import into the other company; the
    ' units of measure come back under their own company, formulas and addresses (kept for all
    ' companies) and the bookings of the cost centre given come back as they were.
    <Fact>
    Public Sub KABIE790_WeitereStammdaten_KommenInDerAnderenFirmaAn()
        Projekt()
        For Each f In {1, 98}
            For Each t In {"KASLON WHERE FIRMA = ? AND KATALOG = 'B02T'", "KASGER WHERE FIRMA = ? AND KATALOG = 'B02T'", "KASKOA WHERE FIRMA = ? AND NUMMER = 'B02'",
                           "KASKOE WHERE FIRMA = ? AND NUMMER = 'B02'", "KASPOA WHERE FIRMA = ? AND NUMMER = 92", "KASPST WHERE FIRMA = ? AND STATUS = 'B3'",
                           "KASSDA WHERE FIRMA = ? AND NUMMER = 'B2S'", "KASKAT WHERE FIRMA = ? AND NUMMER = 'B2K'", "KASBKR WHERE FIRMA = ? AND JAHR = 2092",
                           "KASTL WHERE FIRMA = ? AND KATALOG = 'B02T'", "KASGEW WHERE FIRMA = ? AND NUMMER = 'B2G'"}
                Sql("DELETE FROM " & t, f)
            Next
        Next
        Sql("INSERT INTO KASLON (FIRMA, KATALOG, NUMMER, BEZ, STD) VALUES (1, 'B02T', 'L1', 'Polier', 1.5)")
        Sql("INSERT INTO KASGER (FIRMA, KATALOG, NUMMER, BEZ) VALUES (1, 'B02T', 'G1', 'Bagger')")
        Sql("INSERT INTO KASKOA (FIRMA, NUMMER, BEZ) VALUES (1, 'B02', 'Lohn B02')")
        Sql("INSERT INTO KASKOE (FIRMA, NUMMER, KOMMENTAR) VALUES (1, 'B02', 'Zusatz B02')")
        Sql("INSERT INTO KASPOA (FIRMA, NUMMER, BEZEICHNUNG) VALUES (1, 92, 'Wahlposition B02')")
        Sql("INSERT INTO KASPST (FIRMA, STATUS, BEZEICHNUNG) VALUES (1, 'B3', 'Angebot B02')")
        Sql("INSERT INTO KASSDA (FIRMA, NUMMER, BEZ) VALUES (1, 'B2S', 'Stammdatenart B02')")
        Sql("INSERT INTO KASKAT (FIRMA, NUMMER, TYP, BEZ) VALUES (1, 'B2K', 'T', 'Katalog B02')")
        Sql("INSERT INTO KASBKR (FIRMA, JAHR, BKR, BEZ) VALUES (1, 2092, 7, 'Belegkreis B02')")
        Sql("INSERT INTO KASTL (FIRMA, KATALOG, NUMMER, BEZ, STD) VALUES (1, 'B02T', 'T1', 'Teilleistung B02', 2.5)")
        Sql("INSERT INTO KASGEW (FIRMA, TYP, NUMMER, BEZ1) VALUES (1, 'G', 'B2G', 'Gewerk B02')")
        Sql("DELETE FROM KASFOR WHERE NUMMER = 'B2F'")
        Sql("INSERT INTO KASFOR (NUMMER, BEZ) VALUES ('B2F', 'Formel B02')")
        Sql("DELETE FROM DBIBS.GLADRES WHERE IDENT = 99902")
        Sql("INSERT INTO DBIBS.GLADRES (IDENT, NAME1) VALUES (99902, 'Adresse B02')")
        Sql("DELETE FROM DBIBS.FIBUCH WHERE KOSTENSTELLE = 9902")
        Sql("INSERT INTO DBIBS.FIBUCH (FIRMA, JOURNAL_NR, BELKR, USER_NR, LFD_NR_USER, LFD_NR_USER_PR, KOSTENSTELLE, BETRAG_EU, TEXT) VALUES (1, 9902, 1, 1, 1, '1', 9902, 123.45, 'Buchung B02')")
        Sql("DELETE FROM DBIBS.GLME WHERE FIRMA IN (1, 98) AND ME = 'B2M'")
        Sql("INSERT INTO DBIBS.GLME (FIRMA, ME, TEXT) VALUES (1, 'B2M', 'Einheit B02')")
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), "b02_stammdaten2.txt")
        IO.File.Delete(datei)
        Dim s As New Sitzung(Function(t) "F1") With {.Anmeldung = True}
        s.Dann(Sub(f)
                   B03Tests.Teil(f, "EXPORT").Value = datei
                   B03Tests.Teil(f, "IMPORT").Value = ""
                   For Each cb In {"CB_KASLON", "CB_KASGER", "CB_KASKOA", "CB_KASPOA", "CB_KASPST", "CB_GLME", "CB_FNR", "CB_KASSDA", "CB_KASKAT", "CB_KASBKR", "CB_KASTL", "CB_KASGEW", "CB_KASFOR", "CB_GLADRES", "CB_FIBUCH"}
                       CType(B03Tests.Teil(f, cb), CheckBox).Checked = True
                   Next
                   B03Tests.Teil(f, "KST_FIBUCH").Value = "9902"
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        s.Starte("KABIE790")
        Sql("DELETE FROM DBIBS.GLME WHERE FIRMA = 1 AND ME = 'B2M'")
        Sql("DELETE FROM KASFOR WHERE NUMMER = 'B2F'")
        Sql("DELETE FROM DBIBS.GLADRES WHERE IDENT = 99902")
        Sql("DELETE FROM DBIBS.FIBUCH WHERE KOSTENSTELLE = 9902")
        Dim i As New Sitzung(Function(t) "F1") With {.Anmeldung = True}
        i.Dann(Sub(f)
                   B03Tests.Teil(f, "EXPORT").Value = ""
                   B03Tests.Teil(f, "IMPORT").Value = datei
                   B03Tests.Teil(f, "FIRMA_Q").Value = "1"
                   B03Tests.Teil(f, "FIRMA_Z").Value = "98"
                   CType(B03Tests.Teil(f, "CB_DEL"), CheckBox).Checked = True
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        i.Starte("KABIE790")
        Dim wert = Function(sql As String) CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, sql).Rows.Cast(Of DataRow).Single()(0)).Trim
        Assert.Equal("Polier", wert("SELECT BEZ FROM KASLON WHERE FIRMA = 98 AND KATALOG = 'B02T' AND NUMMER = 'L1'"))
        Assert.Equal("Bagger", wert("SELECT BEZ FROM KASGER WHERE FIRMA = 98 AND KATALOG = 'B02T' AND NUMMER = 'G1'"))
        Assert.Equal("Lohn B02", wert("SELECT BEZ FROM KASKOA WHERE FIRMA = 98 AND NUMMER = 'B02'"))
        Assert.Equal("Zusatz B02", wert("SELECT KOMMENTAR FROM KASKOE WHERE FIRMA = 98 AND NUMMER = 'B02'"))
        Assert.Equal("Wahlposition B02", wert("SELECT BEZEICHNUNG FROM KASPOA WHERE FIRMA = 98 AND NUMMER = 92"))
        Assert.Equal("Angebot B02", wert("SELECT BEZEICHNUNG FROM KASPST WHERE FIRMA = 98 AND STATUS = 'B3'"))
        ' Die Mengeneinheiten behalten ihre Firma.
        Assert.Equal("Einheit B02", wert("SELECT TEXT FROM DBIBS.GLME WHERE FIRMA = 1 AND ME = 'B2M'"))
        Assert.Equal("Stammdatenart B02", wert("SELECT BEZ FROM KASSDA WHERE FIRMA = 98 AND NUMMER = 'B2S'"))
        Assert.Equal("Katalog B02", wert("SELECT BEZ FROM KASKAT WHERE FIRMA = 98 AND NUMMER = 'B2K'"))
        Assert.Equal("Belegkreis B02", wert("SELECT BEZ FROM KASBKR WHERE FIRMA = 98 AND JAHR = 2092"))
        Assert.Equal("Teilleistung B02", wert("SELECT BEZ FROM KASTL WHERE FIRMA = 98 AND KATALOG = 'B02T'"))
        Assert.Equal(2.5D, CDec(wert("SELECT STD FROM KASTL WHERE FIRMA = 98 AND KATALOG = 'B02T'")))
        Assert.Equal("Gewerk B02", wert("SELECT BEZ1 FROM KASGEW WHERE FIRMA = 98 AND NUMMER = 'B2G'"))
        Assert.Equal("Formel B02", wert("SELECT BEZ FROM KASFOR WHERE NUMMER = 'B2F'"))
        Assert.Equal("Adresse B02", wert("SELECT NAME1 FROM DBIBS.GLADRES WHERE IDENT = 99902"))
        Assert.Equal("Buchung B02|123,45", wert("SELECT TEXT FROM DBIBS.FIBUCH WHERE KOSTENSTELLE = 9902") & "|" & CDec(wert("SELECT BETRAG_EU FROM DBIBS.FIBUCH WHERE KOSTENSTELLE = 9902")))
        Assert.DoesNotContain(i.Meldungen, Function(m) m.Contains("Fehler"))
    End Sub

    ' KABIE790 with "Benutzervorgaben" for one user, each run after the program's sign-on
    ' (iBSLOGIN, whose adapter for the user's rights KAUSERE the import writes through): F8 with an
    ' export file writes the user's sign-on row (ADUSER), company rights (ADFAUSER), settings
    ' (KAUSER), rights (KAUSERE), extra settings (KAUSERZ) and screen settings (KAVOR) as exchange
    ' lines; F8 with that file as import writes them back into a database that lacks them. A
    ' settings line of the signed-on user before them is skipped and not sent again later.
    <Fact>
    Public Sub KABIE790_Benutzervorgaben_ExportImport_StelltDenBenutzerWiederHer()
        Projekt()
        Dim leeren = Sub()
                         For Each t In {"DBIBS.ADUSER", "DBIBS.ADFAUSER", "KAUSER", "KAUSERE", "KAUSERZ", "KAVOR"}
                             Sql("DELETE FROM " & t & " WHERE BENUTZER = 'B02U'")
                         Next
                     End Sub
        leeren()
        Sql("INSERT INTO DBIBS.ADUSER (BENUTZER, PASSWORT, NAME, KZ_ADMIN) VALUES ('B02U', 'X1Y', 'Benutzer B02', 'F')")
        Sql("INSERT INTO DBIBS.ADFAUSER (VERFAHREN, BENUTZER, FIRMA, USERLEVEL, MENNAME_DOTNET) VALUES ('KA', 'B02U', 1, 5, 'B02MEN')")
        Sql("INSERT INTO KAUSER (BENUTZER, KATALOG) VALUES ('B02U', 'B02K')")
        Sql("INSERT INTO KAUSERE (BENUTZER, PROJEKT_VON, PROJEKT_BIS) VALUES ('B02U', 'A', 'M')")
        Sql("INSERT INTO KAUSERZ (BENUTZER, DATEN) VALUES ('B02U', 'CB_HOE=T')")
        Sql("INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('KABPR111', 'B02U', 'X_POS=5')")
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), "b02_benutzer.txt")
        IO.File.Delete(datei)
        Try
            Dim s As New Sitzung(Function(t) "F1") With {.Anmeldung = True}
            s.Dann(Sub(f)
                       B03Tests.Teil(f, "EXPORT").Value = datei
                       B03Tests.Teil(f, "IMPORT").Value = ""
                       CType(B03Tests.Teil(f, "CB_KAUSER"), CheckBox).Checked = True
                       B03Tests.Teil(f, "NAME_KAUSER").Value = "B02U"
                       Klick(B03Tests.Teil(f, "F8"))
                   End Sub)
            s.Starte("KABIE790")
            leeren()
            Dim zeilen = IO.File.ReadAllLines(datei, Text.Encoding.Default).ToList
            Dim k = zeilen.FindIndex(Function(z) z.StartsWith("KAUSER") AndAlso Not Char.IsLetter(z(6)))
            zeilen.Insert(k, zeilen(k).Replace("B02U", "IBS"))
            IO.File.WriteAllLines(datei, zeilen, Text.Encoding.Default)
            Dim i As New Sitzung(Function(t) "F1") With {.Anmeldung = True}
            i.Dann(Sub(f)
                       B03Tests.Teil(f, "EXPORT").Value = ""
                       B03Tests.Teil(f, "IMPORT").Value = datei
                       Klick(B03Tests.Teil(f, "F8"))
                   End Sub)
            i.Starte("KABIE790")
        Finally
            ' Der Export liest über die programmweiten Adapter der Anmeldung (BAR_Global).
            For Each n In {"dtKAUSER", "dtKAUSERE"}
                B03Tests.Glob(n) = New DataTable
            Next
        End Try
        Dim zeile = Function(sql As String) String.Join("|", B03Tests.Abfrage(B03Tests.CnnKAIBS, sql).Rows.Cast(Of DataRow).Single().ItemArray.Select(Function(v) CStr(v).Trim))
        Assert.Equal("Benutzer B02|X1Y", zeile("SELECT NAME, PASSWORT FROM DBIBS.ADUSER WHERE BENUTZER = 'B02U'"))
        Assert.Equal("1|5|B02MEN", zeile("SELECT FIRMA, USERLEVEL, MENNAME_DOTNET FROM DBIBS.ADFAUSER WHERE BENUTZER = 'B02U'"))
        Assert.Equal("CB_HOE=T", zeile("SELECT DATEN FROM KAUSERZ WHERE BENUTZER = 'B02U'"))
        Assert.Equal("KABPR111|X_POS=5", zeile("SELECT PROGRAMM, DRVOR FROM KAVOR WHERE BENUTZER = 'B02U'"))
        Assert.Equal("B02K", zeile("SELECT KATALOG FROM KAUSER WHERE BENUTZER = 'B02U'"))
        Assert.Equal("A|M", zeile("SELECT PROJEKT_VON, PROJEKT_BIS FROM KAUSERE WHERE BENUTZER = 'B02U'"))
    End Sub

    ' KABIE790 import into a company that already holds the first of two standard item services,
    ' without "delete first": the first is refused and logged, the second is still written.
    <Fact>
    Public Sub KABIE790_Import_SchreibtNachEinemAbgewiesenenSatzDieFolgendenWeiter()
        Projekt()
        Sql("DELETE FROM KASTL WHERE FIRMA IN (1, 98) AND KATALOG = 'B02W'")
        Sql("INSERT INTO KASTL (FIRMA, KATALOG, NUMMER, BEZ) VALUES (1, 'B02W', 'T1', 'Erste B02')")
        Sql("INSERT INTO KASTL (FIRMA, KATALOG, NUMMER, BEZ) VALUES (1, 'B02W', 'T2', 'Zweite B02')")
        Sql("INSERT INTO KASTL (FIRMA, KATALOG, NUMMER, BEZ) VALUES (98, 'B02W', 'T1', 'Schon da')")
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), "b02_stammdaten3.txt")
        IO.File.Delete(datei)
        Dim s As New Sitzung(Function(t) "F1") With {.Anmeldung = True}
        s.Dann(Sub(f)
                   B03Tests.Teil(f, "EXPORT").Value = datei
                   B03Tests.Teil(f, "IMPORT").Value = ""
                   For Each cb In {"CB_KASMAT", "CB_KASLON", "CB_KASGER", "CB_KASKOA", "CB_KASPOA", "CB_KASPST", "CB_GLME", "CB_KASSDA", "CB_KASKAT", "CB_KASBKR", "CB_KASGEW", "CB_KASFOR", "CB_GLADRES", "CB_FIBUCH", "CB_KAUSER"}
                       CType(B03Tests.Teil(f, cb), CheckBox).Checked = False
                   Next
                   CType(B03Tests.Teil(f, "CB_KASTL"), CheckBox).Checked = True
                   CType(B03Tests.Teil(f, "CB_FNR"), CheckBox).Checked = True
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        s.Starte("KABIE790")
        Dim i As New Sitzung(Function(t) "F1") With {.Anmeldung = True}
        i.Dann(Sub(f)
                   B03Tests.Teil(f, "EXPORT").Value = ""
                   B03Tests.Teil(f, "IMPORT").Value = datei
                   B03Tests.Teil(f, "FIRMA_Q").Value = "1"
                   B03Tests.Teil(f, "FIRMA_Z").Value = "98"
                   CType(B03Tests.Teil(f, "CB_DEL"), CheckBox).Checked = False
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        i.Starte("KABIE790")
        Dim neu = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT NUMMER, BEZ FROM KASTL WHERE FIRMA = 98 AND KATALOG = 'B02W' ORDER BY NUMMER")
        Sql("DELETE FROM KASTL WHERE FIRMA IN (1, 98) AND KATALOG = 'B02W'")
        Assert.Equal({"T1 Schon da", "T2 Zweite B02"}, neu.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim & " " & CStr(r(1)).Trim).ToArray)
    End Sub

    ' KABIE790 import of a file with a blank line between two materials: both are written.
    <Fact>
    Public Sub KABIE790_Import_UeberspringtLeereZeilen()
        Projekt()
        Sql("DELETE FROM KASMAT WHERE FIRMA = 98 AND KATALOG = 'B02L'")
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), "b02_stammdaten4.txt")
        Dim satz = Function(n As String) "IBS_KASMAT:FIRMA=1" & Chr(27) & "KATALOG=B02L" & Chr(27) & "NUMMER=" & n & Chr(27) & "KBEZ=Material " & n
        IO.File.WriteAllLines(datei, {satz("1"), "", satz("2")}, Text.Encoding.Default)
        Dim i As New Sitzung(Function(t) "F1") With {.Anmeldung = True}
        i.Dann(Sub(f)
                   B03Tests.Teil(f, "EXPORT").Value = ""
                   B03Tests.Teil(f, "IMPORT").Value = datei
                   B03Tests.Teil(f, "FIRMA_Q").Value = "1"
                   B03Tests.Teil(f, "FIRMA_Z").Value = "98"
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        i.Starte("KABIE790")
        Dim neu = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT NUMMER FROM KASMAT WHERE FIRMA = 98 AND KATALOG = 'B02L' ORDER BY NUMMER")
        Sql("DELETE FROM KASMAT WHERE FIRMA = 98 AND KATALOG = 'B02L'")
        Assert.Equal({"1", "2"}, neu.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim).ToArray)
    End Sub

    ' KABIE790 export of a booking whose text holds a lone line feed: the booking stays on one
    ' line of the file, the break written as "|".
    <Fact>
    Public Sub KABIE790_Export_SchreibtEinenZeilenvorschubImTextAlsStrich()
        Projekt()
        Sql("DELETE FROM DBIBS.FIBUCH WHERE KOSTENSTELLE = 9903")
        Sql("INSERT INTO DBIBS.FIBUCH (FIRMA, JOURNAL_NR, BELKR, USER_NR, LFD_NR_USER, LFD_NR_USER_PR, KOSTENSTELLE, BETRAG_EU, TEXT) VALUES (1, 9903, 1, 1, 1, '1', 9903, 1, ?)", "Buchung" & vbLf & "B02")
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), "b02_stammdaten5.txt")
        IO.File.Delete(datei)
        Dim s As New Sitzung(Function(t) "F1") With {.Anmeldung = True}
        s.Dann(Sub(f)
                   B03Tests.Teil(f, "EXPORT").Value = datei
                   B03Tests.Teil(f, "IMPORT").Value = ""
                   CType(B03Tests.Teil(f, "CB_FIBUCH"), CheckBox).Checked = True
                   B03Tests.Teil(f, "KST_FIBUCH").Value = "9903"
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        s.Starte("KABIE790")
        Sql("DELETE FROM DBIBS.FIBUCH WHERE KOSTENSTELLE = 9903")
        Assert.Contains(IO.File.ReadAllLines(datei, Text.Encoding.Default), Function(z) z.StartsWith("FIBUCH") AndAlso z.Contains("TEXT=Buchung|B02"))
    End Sub

    ' KABIE790 "Alle Aktivieren" ticks every table, the addresses too: the export holds them.
    <Fact>
    Public Sub KABIE790_AlleAktivieren_ExportiertAuchDieAdressen()
        Projekt()
        Sql("DELETE FROM DBIBS.GLADRES WHERE IDENT = 99903")
        Sql("INSERT INTO DBIBS.GLADRES (IDENT, NAME1) VALUES (99903, 'Adresse B02')")
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), "b02_stammdaten6.txt")
        IO.File.Delete(datei)
        Dim s As New Sitzung(Function(t) "F1") With {.Anmeldung = True}
        s.Dann(Sub(f)
                   B03Tests.Teil(f, "EXPORT").Value = datei
                   B03Tests.Teil(f, "IMPORT").Value = ""
                   Dim alle = B03Tests.Teil(f, "B_MARK")
                   Klick(alle)
                   If alle.Text <> "Alle Deaktivieren" Then Klick(alle)
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        s.Starte("KABIE790")
        Sql("DELETE FROM DBIBS.GLADRES WHERE IDENT = 99903")
        Assert.Contains(IO.File.ReadAllLines(datei, Text.Encoding.Default), Function(z) z.StartsWith("IBS_GLADRES:IDENT=99903"))
    End Sub

    ''' <summary>Eine Excel-Datei (xlsx) mit einem Blatt, jede Zeile aus Textzellen A, B, C ...</summary>
    Friend Shared Sub Mappe(datei As String, zeilen As String()())
        Dim blatt As New Text.StringBuilder("<?xml version=""1.0"" encoding=""UTF-8""?><worksheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main""><sheetData>")
        For z = 0 To zeilen.Length - 1
            blatt.Append("<row r=""" & (z + 1) & """>")
            For sp = 0 To zeilen(z).Length - 1
                blatt.Append("<c r=""" & ChrW(65 + sp) & (z + 1) & """ t=""inlineStr""><is><t>" & Security.SecurityElement.Escape(zeilen(z)(sp)) & "</t></is></c>")
            Next
            blatt.Append("</row>")
        Next
        blatt.Append("</sheetData></worksheet>")
        Const R As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
        IO.File.Delete(datei)
        Using zip As New Ionic.Zip.ZipFile
            zip.AddEntry("[Content_Types].xml", "<?xml version=""1.0"" encoding=""UTF-8""?><Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/><Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/></Types>")
            zip.AddEntry("_rels/.rels", "<?xml version=""1.0"" encoding=""UTF-8""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""" & R & "/officeDocument"" Target=""xl/workbook.xml""/></Relationships>")
            zip.AddEntry("xl/workbook.xml", "<?xml version=""1.0"" encoding=""UTF-8""?><workbook xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:r=""" & R & """><sheets><sheet name=""LV"" sheetId=""1"" r:id=""rId1""/></sheets></workbook>")
            zip.AddEntry("xl/_rels/workbook.xml.rels", "<?xml version=""1.0"" encoding=""UTF-8""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""" & R & "/worksheet"" Target=""worksheets/sheet1.xml""/></Relationships>")
            zip.AddEntry("xl/worksheets/sheet1.xml", blatt.ToString)
            zip.Save(datei)
        End Using
    End Sub

    ' KABEU111 (722 Datenimport Excel): the tool bar's direct import (NEU_DIREKT) reads the rows of an Excel file into
    ' the grid by the columns given for OZ, quantity, unit and short text; a click on a row makes
    ' the numbering pattern, F2 takes it over, and F8 writes the positions into the project.
    <Fact>
    Public Sub KABEU111_ExcelImport_SchreibtDiePositionen()
        Projekt()
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), "b02_lv.xlsx")
        Mappe(datei, {New String() {"01.0010", "12,5", "m3", "Beton C25/30"}, New String() {"01.0020", "40", "m2", "Schalung"}})
        Dim zeilen As Integer = -1
        Dim s As New Sitzung(Function(t) If(t.Contains("Positionen anzeigen"), "F3", "F1"))
        Dim imBalken As Boolean
        s.Dann(Sub(f)
                   imBalken = CType(B03Tests.Teil(f, "toolstripPGM"), ToolStrip).Items.Contains(B03Tests.Teil(f, "NEU_DIREKT"))
                   Klick(B03Tests.Teil(f, "NEU_DIREKT"))
               End Sub)
        s.Dann(Sub(f)
                   B03Tests.Teil(f, "NEU_EIN").Value = datei
                   B03Tests.Teil(f, "NEU_ZVON").Value = "1"
                   B03Tests.Teil(f, "NEU_ZBIS").Value = "2"
                   For Each sp In {"NEU_SP1_0=A", "NEU_SP2=B", "NEU_SP3=C", "NEU_SP4=D"}
                       B03Tests.Teil(f, sp.Split("="c)(0)).Value = sp.Split("="c)(1)
                   Next
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        s.Dann(Sub(f)
                   Dim grid = CType(B03Tests.Teil(f, "EXANZ"), UltraGrid)
                   zeilen = grid.Rows.Count
                   grid.ActiveRow = grid.Rows(0)
                   GetType(Control).GetMethod("OnMouseClick", Alle).Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                   Klick(B03Tests.Teil(f, "F2"))
               End Sub)
        s.Dann(Sub(f) Klick(B03Tests.Teil(f, "F8")))
        s.Starte("KABEU111")
        Assert.True(imBalken)
        Assert.Equal(2, zeilen)
        Assert.Contains(s.Meldungen, Function(m) m.Contains("Es wurden '2' Positionen eingelesen."))
        Dim pos = Positionen()
        Assert.Equal({"   :   :   :   :  1:      10:   ", "   :   :   :   :  1:      20:   "}, pos.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("OZ"))).ToArray)
        Assert.Equal({"Beton C25/30", "Schalung"}, pos.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("TEXT")).Trim).ToArray)
        Assert.Equal({12.5D, 40D}, pos.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("LV_MENGE"))).ToArray)
    End Sub

    ' KABEU111 with "EP" ticked in the direct import reads unit prices by OZ into the project's
    ' positions: a sheet row whose OZ has no position is skipped, and the rows after it are
    ' still written and counted.
    <Fact>
    Public Sub KABEU111_EpImport_UeberspringtUnbekannteOZ()
        Projekt()
        Sql("INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, TEXT) VALUES (1, 'B02T', '   :   :   :   :  1:      10:   ', 'Beton')")
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), "b02_ep.xlsx")
        Mappe(datei, {New String() {"01.0099", "5,00"}, New String() {"01.0010", "12,50"}})
        Dim s As New Sitzung(Function(t) "F1")
        s.Dann(Sub(f) Klick(B03Tests.Teil(f, "NEU_DIREKT")))
        s.Dann(Sub(f)
                   B03Tests.Teil(f, "NEU_EIN").Value = datei
                   B03Tests.Teil(f, "NEU_ZVON").Value = "1"
                   B03Tests.Teil(f, "NEU_ZBIS").Value = "2"
                   B03Tests.Teil(f, "NEU_SP1_0").Value = "A"
                   B03Tests.Teil(f, "NEU_SP6").Value = "B"
                   B03Tests.Teil(f, "CB_EP").Checked = True
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        s.Starte("KABEU111")
        Assert.Contains(s.Meldungen, Function(m) m.Contains("Es wurden '1' EP's eingelesen."))
        Assert.Equal(12.5D, CDec(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT EP_ZIEL FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B02T'").Rows(0)(0)))
    End Sub

    ' KAL600 to KAL604 (600-604, the DB forms of the Daten menu) check at start whether the company
    ' signed on is entitled to them (the code's licence check by company name). Signed on as a
    ' company that is not, each screen opened from its menu entry says so and closes itself, and
    ' KABPR111 records it as the last variant. With "Programmauswahl" ticked, the entries of 603
    ' and 604 first offer to delete the user's settings of that screen, and Ja deletes them.
    <Fact>
    Public Sub KAL600bis604_OhneBerechtigung_MeldenUndSchliessen()
        Projekt()
        For Each m In {"KAL602", "KAL603", "KAL604"}
            Sql("DELETE FROM KAVOR WHERE PROGRAMM = ? AND BENUTZER = 'IBS'", m)
            Sql("INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES (?, 'IBS', 'B02=1')", m)
        Next
        Dim offen As New List(Of String)
        Dim variante As String = ""
        Dim seit = CInt(B03Tests.Abfrage(B03Tests.CnnDBIBS, "SELECT NVL(MAX(LFDNR), 0) FROM ADLOGBUCH").Rows(0)(0))
        Dim s As New Sitzung(Function(t) If(t.Contains("wird jetzt aktiv"), "F2", "F1")) With {.Firmenname = "B02 Testbau GmbH"}
        Dim merke = Sub() offen.AddRange(Application.OpenForms.Cast(Of Form).Select(Function(x) x.Name).Where(Function(n) n.StartsWith("KAL")))
        For Each m In {"KAL601", "KAL602", "KAL603", "KAL604"}
            s.Dann(Sub(f)
                       merke()
                       CType(B03Tests.Teil(s.Haupt, "tsm_Programmauswahl"), ToolStripMenuItem).Checked = m >= "KAL603"
                       Klick(B03Tests.Teil(s.Haupt, "tsm_" & m))
                   End Sub)
        Next
        s.Dann(Sub(f)
                   merke()
                   variante = CType(B03Tests.Teil(s.Haupt, "tsb_KABKA215"), ToolStripItem).ToolTipText
               End Sub)
        s.Starte("KAL600")
        ' Die Masken schreiben beim Schließen ihren Vorgabesatz neu; nur der von 602 behält den alten Inhalt.
        Dim vorgaben = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT PROGRAMM FROM KAVOR WHERE BENUTZER = 'IBS' AND PROGRAMM LIKE 'KAL60%' AND DRVOR LIKE '%B02=1%'")
        Sql("DELETE FROM KAVOR WHERE PROGRAMM LIKE 'KAL60%' AND BENUTZER = 'IBS'")
        Assert.Empty(offen)
        Assert.Equal(5, s.Meldungen.Where(Function(m) m.Contains("keine Berechtigung oder die Berechtigung ist abgelaufen")).Count)
        ' 603 and 604 read the calculation kind of the equipment master-data types before they refuse.
        Assert.Empty(B03Tests.Abfrage(B03Tests.CnnDBIBS, "SELECT LTEXT FROM ADLOGBUCH WHERE SPEZIAL_FUNKTION = 'FEHLER' AND LFDNR > ?", seit).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        Assert.Equal(2, s.Meldungen.Where(Function(m) m.Contains("wird jetzt aktiv")).Count)
        Assert.Equal({"KAL602"}, vorgaben.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim).ToArray)
        Assert.EndsWith("= 604", variante)
    End Sub

    ' KAL600 loads the project's stored figures and calculates them before its company check. Figures
    ' with hours but no crew (no head count, so no persons to spread the overhead over) leave the
    ' overhead rate empty instead of dividing by zero, and the screen goes on to its refusal.
    <Fact>
    Public Sub KAL600_StundenOhneKolonne_RechnetOhneFehler()
        Projekt()
        Sql("DELETE FROM KABPRZ WHERE FIRMA = 1 AND PROJEKT = 'B02T'")
        Sql("INSERT INTO KABPRZ (FIRMA, PROJEKT, DATEN) VALUES (1, 'B02T', 'DB_B5_STD=160')")
        Dim seit = CInt(B03Tests.Abfrage(B03Tests.CnnDBIBS, "SELECT NVL(MAX(LFDNR), 0) FROM ADLOGBUCH").Rows(0)(0))
        Dim s As New Sitzung(Function(t) "F1")
        s.Starte("KAL600")
        Sql("DELETE FROM KABPRZ WHERE FIRMA = 1 AND PROJEKT = 'B02T'")
        Assert.Empty(B03Tests.Abfrage(B03Tests.CnnDBIBS, "SELECT LTEXT FROM ADLOGBUCH WHERE SPEZIAL_FUNKTION = 'FEHLER' AND LFDNR > ?", seit).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        Assert.Equal(1, s.Meldungen.Where(Function(m) m.Contains("keine Berechtigung oder die Berechtigung ist abgelaufen")).Count)
    End Sub

End Class
