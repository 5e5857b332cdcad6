Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' BAR chunk B04: the project-data screens KAB*111, opened from KABPR111's Daten menu for the
''' project made current with F4, as the program opens them (B03Tests.Lauf).
''' </summary>
Public Class B04Tests

    Private Shared Sub Klick(ctl As Object)
        ctl.GetType().GetMethod("PerformClick").Invoke(ctl, Nothing)
    End Sub

    Private Shared Sub Befehle(ParamArray sql() As String)
        Using cnn As New Odbc.OdbcConnection(B03Tests.CnnKAIBS)
            cnn.Open()
            For Each befehl As String In sql
                Using cmd As New Odbc.OdbcCommand(befehl, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>KABPR111: B03T wird aktuelles Projekt, dann öffnet der Menüpunkt die Maske.</summary>
    Private Shared Function ImProjekt(maske As String) As B03Tests.Lauf
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B03T")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "F4")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_" & maske)))
        Return l
    End Function

    ''' <summary>KABPR111: nr in Kennung wird als neues Projekt angelegt (Vorlage '0') und mit F4 aktuell, dann öffnet der Menüpunkt die Maske.</summary>
    Private Shared Function NeuesProjekt(nr As String, maske As String) As B03Tests.Lauf
        For Each tabelle In {"KABPRO WHERE NUMMER", "KABKOA WHERE PROJEKT", "KABPOA WHERE PROJEKT", "KABKTR WHERE PROJEKT"}
            Befehle("DELETE FROM " & tabelle & " = '" & nr & "' AND FIRMA = 1")
        Next
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Kennung(l, nr))
        B03Tests.Aktuell(l, nr)
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_" & maske)))
        Return l
    End Function

    Private Shared Sub Taste(f As Form, feld As String, k As Keys)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(B03Tests.Teil(f, feld), {New KeyEventArgs(k)})
    End Sub

    ' KABAD111 (Auftragsdaten): the screen shows the project's order data and F8 writes them back
    ' to KABPRO.
    <Fact>
    Public Sub KABAD111_F8_SpeichertDieAuftragsdatenDesProjekts()
        Dim vertrag As String = "V" & (Now.Ticks Mod 100000000).ToString
        Dim l = ImProjekt("KABAD111")
        Dim titel As String = ""
        l.Dann(Sub()
                   Dim f = l.Offen("KABAD111")
                   titel = f.Text
                   B03Tests.Teil(f, "VERTRAG_NR").Value = vertrag
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen("KABAD111") IsNot Nothing Then l.Offen("KABAD111").Close())
        l.Starte("KABPR111")
        Assert.Contains("B03T", titel)
        Assert.Equal(vertrag, CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT VERTRAG_NR FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?", 1, "B03T").Rows(0)(0)).Trim)
    End Sub

    ' KABAD111: the ticked box "brutto/netto" (CB_BRUNAL) is stored with F8 in the project's extra
    ' settings (KABPRZ DATEN).
    <Fact>
    Public Sub KABAD111_F8_SpeichertDenHakenBruttoNetto()
        Dim l = ImProjekt("KABAD111")
        l.Dann(Sub()
                   Dim f = l.Offen("KABAD111")
                   B03Tests.Teil(f, "CB_BRUNAL").Checked = True
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen("KABAD111") IsNot Nothing Then l.Offen("KABAD111").Close())
        l.Starte("KABPR111")
        Assert.Contains("CB_BRUNAL=T", CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT DATEN FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?", 1, "B03T").Rows(0)(0)))
    End Sub

    ' KABAD111: an order date in a week with four days in the new year (Monday 29.12.2025) is in
    ' week 1, as typed and when the screen shows the stored date again.
    <Fact>
    Public Sub KABAD111_AuftragVomEndeDezember_ZeigtKW1()
        Dim kw As New List(Of String)
        Dim l = ImProjekt("KABAD111")
        l.Dann(Sub()
                   Dim f = l.Offen("KABAD111")
                   B03Tests.Teil(f, "AUFTRAGVOM").Value = New Date(2025, 12, 29)
                   kw.Add(B03Tests.Teil(f, "LB_AUFTRAGVOM_KW").Text)
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen("KABAD111") IsNot Nothing Then l.Offen("KABAD111").Close())
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABAD111")))
        l.Dann(Sub()
                   kw.Add(B03Tests.Teil(l.Offen("KABAD111"), "LB_AUFTRAGVOM_KW").Text)
                   l.Offen("KABAD111").Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal({"KW 1", " (KW 1)"}, kw)
    End Sub

    ' KABKA111 (cost types) on a project without any: answered "Jetzt Anlegen", it copies the
    ' company's cost types (KASKOA) into the project as group A.
    <Fact>
    Public Sub KABKA111_JetztAnlegen_UebernimmtDieKostenartenDerFirma()
        Using cnn As New Odbc.OdbcConnection(B03Tests.CnnKAIBS)
            cnn.Open()
            For Each befehl As String In {"DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B04K'", "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B04K'",
                             "DELETE FROM KASKOA WHERE FIRMA = 1 AND NUMMER = '0B04'",
                             "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, USTNR) VALUES (1, 'B04K', 'Kostenarten B04', 1)",
                             "INSERT INTO KASKOA (FIRMA, NUMMER, BEZ, KBEZ, KAART, BGK_AUS, ART, ME) VALUES (1, '0B04', 'Lohn B04', 'LB4', 'L', 'F', 'L', 'h')"}
                Using cmd As New Odbc.OdbcCommand(befehl, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        ' As in a fresh session: under Mono an earlier screen's builder stays on the shared adapter.
        B03Tests.Glob("daKABKOA") = New Odbc.OdbcDataAdapter
        ' As on the sample: no current project (an earlier test leaves one).
        B03Tests.Abfrage(B03Tests.CnnKAIBS, "UPDATE KAUSER SET PROJEKT = '0' WHERE BENUTZER = ?", "IBS")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B04K")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABKA111")))
        l.Dann(Sub() If l.Offen("KABKA111") IsNot Nothing Then l.Offen("KABKA111").Close())
        l.Starte("KABPR111")
        Assert.Contains(l.Meldungen, Function(m) m.Contains("keine Kostenarten"))
        Dim dt = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT GRUPPE, BEZ, KAART FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?", 1, "B04K", "0B04")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("A", CStr(dt.Rows(0)("GRUPPE")).Trim)
        Assert.Equal("Lohn B04", CStr(dt.Rows(0)("BEZ")).Trim)
    End Sub

    ' KABKO111 (copy project), opened from the menu for B0708 (made current with F4): F8 with an
    ' existing target (B03T) asks first and, answered "Abbrechen", copies nothing; with a new
    ' target it copies the project data and its positions.
    <Fact>
    Public Sub KABKO111_F8_KopiertProjektUndPositionen()
        Befehle("DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B04C'", "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B04C'")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B0708")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "F4")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABKO111")))
        l.Dann(Sub()
                   Dim f = l.Offen("KABKO111")
                   B03Tests.Teil(f, "H_ZIEL").Value = "B03T"
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub()
                   Dim f = l.Offen("KABKO111")
                   B03Tests.Teil(f, "H_ZIEL").Value = "B04C"
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen("KABKO111") IsNot Nothing Then l.Offen("KABKO111").Close())
        l.Starte("KABPR111")
        Dim dt = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT KUBEZ1 FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?", 1, "B04C")
        Dim pos = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT OZ, TEXT, LV_MENGE FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ", 1, "B04C").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Split(":"c)(5).Trim & " " & CStr(r(1)).Trim & " " & CDec(r(2)).ToString("0.##"))
        Assert.Contains(l.Meldungen, Function(m) m.Contains("'B03T' existiert bereits"))
        Assert.Equal("Musterbau Schule", CStr(dt.Rows(0)("KUBEZ1")).Trim)
        Assert.Equal({" Rohbau 0", "10 Beton C25/30 12,5", "20 Schalung 3"}, pos)
        Assert.Empty(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?", 1, "B03T").Rows)
        Assert.Empty(l.Fehler)
    End Sub

    ' KABKO111 into an existing target (answered "Kopieren"): a quantity sheet the target holds is
    ' skipped without a message and the sheet after it is copied; the tender, copied again for
    ' each position, is there once and gives no message either.
    <Fact>
    Public Sub KABKO111_F8_KopiertInsVorhandeneProjektNurFehlendeZeilen()
        Befehle("DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B04V'", "DELETE FROM KABMEK WHERE FIRMA = 1 AND PROJEKT IN ('B0708', 'B04V')", "DELETE FROM KABAUS WHERE FIRMA = 1 AND PROJEKT IN ('B0708', 'B04V')",
                "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1) VALUES (1, 'B04V', 'Ziel B04')", "INSERT INTO KABAUS (FIRMA, PROJEKT, NUMMER) VALUES (1, 'B0708', '1')",
                "INSERT INTO KABMEK (FIRMA, PROJEKT, BLATT) VALUES (1, 'B0708', '1'), (1, 'B0708', '2'), (1, 'B04V', '1')")
        Dim l As New B03Tests.Lauf
        Dim antwort As New Timer With {.Interval = 100}
        AddHandler antwort.Tick, Sub() l.Antwort = If(CStr(B03Tests.Glob("ASKText")).Contains("existiert bereits"), "F2", "F1")
        antwort.Start()
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B0708")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "F4")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABKO111")))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KABKO111"), "H_ZIEL").Value = "B04V"
                   Klick(B03Tests.Teil(l.Offen("KABKO111"), "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen("KABKO111") IsNot Nothing Then l.Offen("KABKO111").Close())
        l.Starte("KABPR111")
        antwort.Dispose()
        Dim blaetter = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT BLATT FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? ORDER BY BLATT", 1, "B04V").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim)
        Befehle("DELETE FROM KABMEK WHERE FIRMA = 1 AND PROJEKT = 'B0708'", "DELETE FROM KABAUS WHERE FIRMA = 1 AND PROJEKT = 'B0708'")
        Assert.Contains(l.Meldungen, Function(m) m.Contains("'3' Positionen kopiert"))
        Assert.DoesNotContain(l.Meldungen, Function(m) m.Contains("Fehler beim Speichern"))
        Assert.Equal({"1", "2"}, blaetter)
        Assert.Equal(1, B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT * FROM KABAUS WHERE FIRMA = ? AND PROJEKT = ?", 1, "B04V").Rows.Count)
    End Sub

    ' Funktionen > Projekt löschen in KABPR111, on a copy of B03T made with KABKO111: refused while
    ' the delete lock is ticked; without it, answered "JA" twice and "Nein" to archiving first, it
    ' deletes the project with its positions and names it in its last message.
    <Fact>
    Public Sub ProjektLoeschen_LoeschtDieKopieMitIhrenDaten()
        Befehle("DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B04L'", "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B04L'", "DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B04L'")
        Dim l = ImProjekt("KABKO111")
        Dim vorher As Integer = 0
        ' The questions of the delete are answered "JA" and "Nein" (F2), its messages OK (F1).
        Dim antwort As New Timer With {.Interval = 100}
        AddHandler antwort.Tick, Sub() l.Antwort = If({"Sind Sie sicher", "Wirklich", "archivieren"}.Any(Function(t) CStr(B03Tests.Glob("ASKText")).Contains(t)), "F2", "F1")
        antwort.Start()
        l.Dann(Sub()
                   Dim f = l.Offen("KABKO111")
                   B03Tests.Teil(f, "H_ZIEL").Value = "B04L"
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub()
                   If l.Offen("KABKO111") IsNot Nothing Then l.Offen("KABKO111").Close()
                   vorher = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ?", 1, "B04L").Rows.Count
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B04L"
                   Klick(B03Tests.Teil(l.Haupt, "F4"))
               End Sub)
        l.Dann(Sub()
                   CType(B03Tests.Teil(l.Haupt, "CB_LOESCHSPERRE"), CheckBox).Checked = True
                   CType(B03Tests.Teil(l.Haupt, "tsm_LOESCHEN"), ToolStripMenuItem).PerformClick()
               End Sub)
        l.Dann(Sub()
                   CType(B03Tests.Teil(l.Haupt, "CB_LOESCHSPERRE"), CheckBox).Checked = False
                   CType(B03Tests.Teil(l.Haupt, "tsm_LOESCHEN"), ToolStripMenuItem).PerformClick()
               End Sub)
        l.Starte("KABPR111")
        antwort.Dispose()
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Löschsperre"))
        Assert.Contains(l.Meldungen, Function(m) m.Contains("'B04L' wurde von"))
        Assert.True(vorher > 0)
        Assert.Empty(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?", 1, "B04L").Rows)
        Assert.Empty(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ?", 1, "B04L").Rows)
        Assert.Empty(l.Fehler)
    End Sub

    ' KABSB111 (project discounts): F8 refuses a percentage without its text and writes nothing;
    ' with the text it writes both to the project (KABPRO NL_BEZ/NL_PRO).
    <Fact>
    Public Sub KABSB111_F8_SpeichertNachlassNurMitText()
        Dim l = ImProjekt("KABSB111")
        Using cnn As New Odbc.OdbcConnection(B03Tests.CnnKAIBS), cmd As New Odbc.OdbcCommand("UPDATE KABPRO SET NL_BEZ02 = NULL, NL_PRO02 = NULL WHERE FIRMA = 1 AND NUMMER = 'B03T'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
        End Using
        Dim f As Form = Nothing
        l.Dann(Sub()
                   f = l.Offen("KABSB111")
                   B03Tests.Teil(f, "NL_BEZ02").Value = ""
                   B03Tests.Teil(f, "NL_PRO02").Value = 2.5D
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        Dim zwischen As Object = Nothing
        l.Dann(Sub() zwischen = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT NL_PRO02 FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?", 1, "B03T").Rows(0)(0))
        l.Dann(Sub()
                   B03Tests.Teil(f, "NL_BEZ02").Value = "Nachlass B04"
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() f.Close())
        l.Starte("KABPR111")
        Assert.Contains(l.Meldungen, Function(m) m.Contains("keinen dazu passenden Text"))
        Assert.True(IsDBNull(zwischen) OrElse CDec(zwischen) = 0)
        Dim dt = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT NL_BEZ02, NL_PRO02 FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?", 1, "B03T")
        Assert.Equal("Nachlass B04", CStr(dt.Rows(0)("NL_BEZ02")).Trim)
        Assert.Equal(2.5D, CDec(dt.Rows(0)("NL_PRO02")))
    End Sub

    ' KABOZ111 (OZ mask): F8 saves the digits per level and builds the project's OZ mask from them;
    ' a level of 0 digits clears the levels below it.
    <Fact>
    Public Sub KABOZ111_F8_BautDieOZMaskeAusDenStellen()
        Dim l = ImProjekt("KABOZ111")
        l.Dann(Sub()
                   Dim f = l.Offen("KABOZ111")
                   For Each st In {"S1=2", "S2=3", "S3=0", "S4=2", "S5=1", "PO=4", "IX=1"}
                       B03Tests.Teil(f, "OZ_" & st.Split("="c)(0) & "_STELLEN").Value = st.Split("="c)(1)
                   Next
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen("KABOZ111") IsNot Nothing Then l.Offen("KABOZ111").Close())
        l.Starte("KABPR111")
        Dim r = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT OZ_MASKE, OZ_S3_STELLEN, OZ_S4_STELLEN, OZ_S5_STELLEN FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?", 1, "B03T").Rows(0)
        Assert.Equal("11222PPPPI", CStr(r("OZ_MASKE")).Trim)
        Assert.Equal({0, 0, 0}, {CInt(r("OZ_S3_STELLEN")), CInt(r("OZ_S4_STELLEN")), CInt(r("OZ_S5_STELLEN"))})
    End Sub

    ' KABKD111 (calculation data): the screen offers the company's VAT keys (GLSL_UST) and F8 writes
    ' the chosen key, the calculator and the reference to the project.
    <Fact>
    Public Sub KABKD111_F8_SpeichertDieKalkulationsdaten()
        Dim l = ImProjekt("KABKD111")
        l.Dann(Sub()
                   Dim f = l.Offen("KABKD111")
                   B03Tests.Teil(f, "KALKULATOR").Value = "KB04"
                   B03Tests.Teil(f, "REFERENZ").Value = "Ref B04"
                   B03Tests.Teil(f, "USTNR").Value = 2
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen("KABKD111") IsNot Nothing Then l.Offen("KABKD111").Close())
        l.Starte("KABPR111")
        Dim r = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT KALKULATOR, REFERENZ, USTNR FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?", 1, "B03T").Rows(0)
        Assert.Equal({"KB04", "Ref B04", "2"}, {CStr(r(0)).Trim, CStr(r(1)).Trim, CStr(r(2))})
        Assert.Empty(l.Meldungen.Where(Function(m) m.Contains("Umsatzsteuer")))
    End Sub

    ' KABPA111 (project position types), on a project made new in KABPR111 (its types copied from
    ' the company's, without the texts left empty there): Enter on a number the project does not
    ' hold, answered "Ja", makes the type from the one shown, without its short name; F8 writes
    ' what is typed to KABPOA, its flags as T/F.
    <Fact>
    Public Sub KABPA111_NeueArt_F8_SpeichertDiePositionsart()
        Dim l = NeuesProjekt("B04P", "KABPA111")
        l.Dann(Sub()
                   Dim f = l.Offen("KABPA111")
                   B03Tests.Teil(f, "H_NUMMER").Value = "9"
                   Taste(f, "H_NUMMER", Keys.Enter)
               End Sub)
        l.Dann(Sub()
                   Dim f = l.Offen("KABPA111")
                   GetType(Control).GetMethod("OnEnter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(B03Tests.Teil(f, "BEZEICHNUNG"), {EventArgs.Empty})
                   B03Tests.Teil(f, "BEZEICHNUNG").Value = "Zulage B04"
                   B03Tests.Teil(f, "KURZ").Value = "Z"
                   CType(B03Tests.Teil(f, "CB_NEP"), CheckBox).Checked = True
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen("KABPA111") IsNot Nothing Then l.Offen("KABPA111").Close())
        l.Starte("KABPR111")
        Assert.Contains(l.Meldungen, Function(m) m.Contains("'9' ist nicht vorhanden"))
        Dim r = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT BEZEICHNUNG, KURZ, NEP FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?", 1, "B04P", 9).Rows(0)
        Assert.Equal({"Zulage B04", "Z", "T"}, {CStr(r(0)).Trim, CStr(r(1)).Trim, CStr(r(2)).Trim})
    End Sub

    ''' <summary>
    ''' In the screen opened on the project made new (NeuesProjekt): Enter in the number field feld
    ''' without a number, then with nummer (a question answered with its first choice), the values
    ''' "FELD=Wert" typed and F8.
    ''' </summary>
    Private Shared Function NeuerEintrag(projekt As String, maske As String, feld As String, nummer As String, ParamArray werte() As String) As B03Tests.Lauf
        Dim l = NeuesProjekt(projekt, maske)
        For Each nr In {"", nummer}
            Dim n As String = nr
            l.Dann(Sub()
                       B03Tests.Teil(l.Offen(maske), feld).Value = n
                       Taste(l.Offen(maske), feld, Keys.Enter)
                   End Sub)
        Next
        l.Dann(Sub()
                   For Each w In werte
                       B03Tests.Teil(l.Offen(maske), w.Split("="c)(0)).Value = w.Split("="c)(1)
                   Next
                   Klick(B03Tests.Teil(l.Offen(maske), "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen(maske) IsNot Nothing Then l.Offen(maske).Close())
        l.Starte("KABPR111")
        Return l
    End Function

    ' KABKA111 (cost types), on a project made new in KABPR111: Enter without a number is refused;
    ' Enter on a number the project does not hold, answered "Ja", makes the cost type from the one
    ' shown, and F8 writes the names typed to KABKOA.
    <Fact>
    Public Sub KABKA111_NeueKostenart_F8_SpeichertSie()
        Dim l = NeuerEintrag("B04A", "KABKA111", "NUMMER", "4", "BEZ=Nachunternehmer B04", "KBEZ=NU")
        Assert.Contains(l.Meldungen, Function(m) m.Contains("keine Kostenartennummer"))
        Assert.Contains(l.Meldungen, Function(m) m.Contains("'4' ist nicht vorhanden"))
        Dim r = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT BEZ, KBEZ, GRUPPE FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?", 1, "B04A", "4").Rows(0)
        Assert.Equal({"Nachunternehmer B04", "NU", "A"}, {CStr(r(0)).Trim, CStr(r(1)).Trim, CStr(r(2)).Trim})
    End Sub

    ' KABKA111: F12 on surcharge group Z, which no position uses, answered "Komplette
    ' Zuschlagsgruppe löschen", deletes the group's cost types and their ledger rows (KABKOE).
    <Fact>
    Public Sub KABKA111_F12_LoeschtDieZuschlagsgruppeMitIhrenSachkonten()
        Befehle("DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B03T' AND GRUPPE = 'Z'", "DELETE FROM KABKOE WHERE FIRMA = 1 AND PROJEKT = 'B03T' AND GRUPPE = 'Z'",
                "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, KFAK, ZFAK, AGK, WUG, BGK, BFAK) VALUES (1, 'B03T', 'Z', '1', 'Lohn Z', 'LZ', 'L', 'S', 'F', 1, 1, 1, 1, 1, 1)",
                "INSERT INTO KABKOE (FIRMA, PROJEKT, GRUPPE, NUMMER, BEBU_ZUF) VALUES (1, 'B03T', 'Z', '1', 4711)")
        Dim s As New B02Tests.Sitzung(Function(t) If(t.Contains("Komplette Zuschlagsgruppe"), "F3", "F1")) With {.Nummer = "B03T"}
        s.Dann(Sub(f) B03Tests.Teil(f, "ZUGRU").Value = "Z")
        s.Dann(Sub(f) Klick(B03Tests.Teil(f, "F12")))
        s.Starte("KABKA111")
        Assert.Contains(s.Meldungen, Function(m) m.Contains("'Z' wurde gelöscht"))
        Assert.Equal(0, B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT * FROM KABKOE WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ?", 1, "B03T", "Z").Rows.Count)
    End Sub

    ' KABKT111 (cost carriers), on a project made new in KABPR111, which has none: Enter without
    ' a number is refused; Enter on a new number makes the cost carrier, and F8 writes its name,
    ' client and routing ID to KABKTR.
    <Fact>
    Public Sub KABKT111_NeuerKostentraeger_F8_SpeichertIhn()
        Dim l = NeuerEintrag("B04T", "KABKT111", "H_NUMMER", "1", "H_BEZ1=Bauabschnitt 1", "AG_NAME1=Stadt B04", "Leitweg_ID=991-04")
        Assert.Contains(l.Meldungen, Function(m) m.Contains("keine Kostenträger vorhanden"))
        Assert.Contains(l.Meldungen, Function(m) m.Contains("keine Kostenträgernummer"))
        Dim r = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT BEZ, AG_NAME1, DATEN FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?", 1, "B04T", "1").Rows(0)
        Assert.Equal({"Bauabschnitt 1", "Stadt B04", "991-04"}, {CStr(r(0)).Trim, CStr(r(1)).Trim, GL.UFModule.GetItemID(CStr(r(2)), "Leitlinien_ID")})
    End Sub

    ' KABXR111 (XRechnung/ZUGFeRD data): F8 keeps the buyer's routing ID and order number in the
    ' project's settings row (KABPRZ DATEN) that the invoice export reads.
    <Fact>
    Public Sub KABXR111_F8_SpeichertLeitwegIDUndBestellnummer()
        Dim leitweg As String = "991-B04-" & (Now.Ticks Mod 10000).ToString
        Dim l = ImProjekt("KABXR111")
        l.Dann(Sub()
                   Dim f = l.Offen("KABXR111")
                   B03Tests.Teil(f, "Leitweg_ID").Value = leitweg
                   B03Tests.Teil(f, "Bestellnummer").Value = "BST-B04"
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen("KABXR111") IsNot Nothing Then l.Offen("KABXR111").Close())
        l.Starte("KABPR111")
        Dim daten As String = CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT DATEN FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?", 1, "B03T").Rows(0)(0))
        Assert.Equal(leitweg, GL.UFModule.GetItemID(daten, "Leitlinien_ID"))
        Assert.Equal("BST-B04", GL.UFModule.GetItemID(daten, "Bestellnummer"))
    End Sub

    ' KABAZ111 (invoices of the project): Enter on a number the project does not hold offers
    ' "Anlegen", which writes the invoice to KABPRA; F8 then saves its number and sums, an ABNR of
    ' 999 making it the final invoice (ART S).
    <Fact>
    Public Sub KABAZ111_AnlegenUndF8_SchreibenDieRechnung()
        ' The user's settings switch the work-done figure off (LEISTUNG, else KABNR310 opens first).
        Befehle("DELETE FROM KABPRA WHERE FIRMA = 1 AND PROJEKT = 'B03T' AND AZNR = 7", "DELETE FROM KAVOR WHERE PROGRAMM = 'KABAZ111' AND BENUTZER = 'IBS'",
                "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('KABAZ111', 'IBS', 'LEISTUNG=F')")
        Dim l = ImProjekt("KABAZ111")
        Dim f As Form = Nothing
        l.Dann(Sub()
                   f = l.Offen("KABAZ111")
                   B03Tests.Teil(f, "NUMMER").Value = "7"
                   GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(B03Tests.Teil(f, "NUMMER"), {New KeyEventArgs(Keys.Enter)})
               End Sub)
        ' Enter again on the number shows the invoice just made.
        l.Dann(Sub() GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(B03Tests.Teil(f, "NUMMER"), {New KeyEventArgs(Keys.Enter)}))
        l.Dann(Sub()
                   B03Tests.Teil(f, "BNR").Value = "RE-B04-7"
                   B03Tests.Teil(f, "ZSUM_E").Value = 1234.5D
                   B03Tests.Teil(f, "SB_ARNR").Value = 999
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        Dim liste As New List(Of String)
        l.Dann(Sub()
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(f, "AZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                       liste.Add(CStr(r.Cells("AZNR").Value) & "/" & CStr(r.Cells("BNR").Value).Trim)
                   Next
                   f.Close()
               End Sub)
        l.Starte("KABPR111")
        Befehle("DELETE FROM KAVOR WHERE PROGRAMM = 'KABAZ111' AND BENUTZER = 'IBS'")
        Assert.Contains("7/RE-B04-7", liste)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("'7' ist nicht vorhanden"))
        Dim dt = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT BNR, ZSUM_E, ART, BENUTZER FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND AZNR = ?", 1, "B03T", 7)
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal({"RE-B04-7", "S", "IBS"}, {CStr(dt.Rows(0)("BNR")).Trim, CStr(dt.Rows(0)("ART")).Trim, CStr(dt.Rows(0)("BENUTZER")).Trim})
        Assert.Equal(1234.5D, CDec(dt.Rows(0)("ZSUM_E")))
        Assert.Empty(l.Fehler)
    End Sub

    ' KABAZ111 opened on a number typed in Kennung that no project has: the screen reports the
    ' project as not found and closes, with no error in its start.
    <Fact>
    Public Sub KABAZ111_UnbekanntesProjekt_MeldetEsUndSchliesst()
        Dim l As New B03Tests.Lauf
        Dim fehler As String = ""
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B04X")
        l.Dann(Sub()
                   Try
                       Klick(B03Tests.Teil(l.Haupt, "tsm_KABAZ111"))
                   Catch ex As Reflection.TargetInvocationException
                       fehler = ex.InnerException.ToString
                   End Try
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal("", fehler)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Projekt 'B04X' nicht gefunden"))
        Assert.Empty(l.Fehler)
    End Sub

    ' KABAZ111: the button beside Leistungsstand prices the measured quantities (KABMED) of the
    ' invoice's sheet range with the positions' unit prices and stores the sum; a range holding a
    ' position without a price row leaves the stored level as it was.
    <Fact>
    Public Sub KABAZ111_LeistungsstandErmitteln_SpeichertDieSummeDesBlattbereichs()
        Befehle("DELETE FROM KABPRA WHERE FIRMA = 1 AND PROJEKT = 'B03T' AND AZNR IN (8, 9)", "DELETE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = 'B03T'",
                "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B03T' AND OZ LIKE 'B04.%'", "DELETE FROM KAVOR WHERE PROGRAMM = 'KABAZ111' AND BENUTZER = 'IBS'",
                "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('KABAZ111', 'IBS', 'LEISTUNG=F')",
                "INSERT INTO KABPRA (FIRMA, PROJEKT, KTR, AZNR, BNR, BLVON, BLBIS, LSTAND) VALUES (1, 'B03T', '0', 8, 'RE-B04-8', '1', '1', 0)",
                "INSERT INTO KABPRA (FIRMA, PROJEKT, KTR, AZNR, BNR, BLVON, BLBIS, LSTAND) VALUES (1, 'B03T', '0', 9, 'RE-B04-9', '1', '2', 500)",
                "INSERT INTO KABMED (FIRMA, PROJEKT, ADRESSE, OZ, BLATT, ERG, MKZ) VALUES (1, 'B03T', '0001A1', 'B04.10', '1', 10, 3)",
                "INSERT INTO KABMED (FIRMA, PROJEKT, ADRESSE, OZ, BLATT, ERG, MKZ) VALUES (1, 'B03T', '0002A1', 'B04.10', '1', 2.5, 3)",
                "INSERT INTO KABMED (FIRMA, PROJEKT, ADRESSE, OZ, BLATT, ERG, MKZ) VALUES (1, 'B03T', '0001A1', 'B04.20', '2', 5, 3)",
                "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, EP_FAK) VALUES (1, 'B03T', 'B04.10', 8.4)")
        Dim l = ImProjekt("KABAZ111")
        Dim f As Form = Nothing
        For Each nr In {"8", "9"}
            l.Dann(Sub()
                       f = l.Offen("KABAZ111")
                       B03Tests.Teil(f, "NUMMER").Value = nr
                       Taste(f, "NUMMER", Keys.Enter)
                   End Sub)
            l.Dann(Sub() Klick(B03Tests.Teil(f, "B_LSTAND")))
        Next
        l.Dann(Sub() f.Close())
        l.Starte("KABPR111")
        Befehle("DELETE FROM KAVOR WHERE PROGRAMM = 'KABAZ111' AND BENUTZER = 'IBS'", "DELETE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = 'B03T'")
        Dim dt = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT LSTAND FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND AZNR IN (8, 9) ORDER BY AZNR", 1, "B03T")
        Assert.Equal({105D, 500D}, dt.Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))).ToArray)
    End Sub

    ' KABZG111 (surcharges): F8 writes the factors of each cost type of the group back to KABKOA,
    ' the total factor BFAK as their product rounded to six places, and the grid shows them again
    ' as read from there.
    <Fact>
    Public Sub KABZG111_F8_SpeichertDieZuschlagsfaktoren()
        Dim l = ImProjekt("KABZG111")
        Dim zeile = Function() CType(B03Tests.Teil(l.Offen("KABZG111"), "ZFANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(z) CStr(z.Cells("NUMMER").Value).Trim = "1")
        Dim angezeigt As String = ""
        l.Dann(Sub()
                   zeile().Cells("BGA").Value = "1,100000"
                   zeile().Cells("AGA").Value = "1,080000"
                   zeile().Cells("WUA").Value = "1,050000"
                   Klick(B03Tests.Teil(l.Offen("KABZG111"), "F8"))
               End Sub)
        l.Dann(Sub()
                   angezeigt = String.Join(" ", {"BGA", "AGA", "WUA", "BFA"}.Select(Function(sp) CStr(zeile().Cells(sp).Value)))
                   l.Offen("KABZG111").Close()
               End Sub)
        l.Starte("KABPR111")
        Dim r = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT BGK, AGK, WUG, BFAK FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?", 1, "B03T", "A", "1").Rows(0)
        Assert.Equal({1.1D, 1.08D, 1.05D, 1.2474D}, {CDec(r(0)), CDec(r(1)), CDec(r(2)), CDec(r(3))})
        Assert.Equal("1,100000 1,080000 1,050000 1,247400", angezeigt)
        Assert.Empty(l.Fehler)
    End Sub

    ' PASUCH (address search): for a user whose variants forbid the address module (002),
    ' KABKT111's client button opens PASUCH; F8 on an address hands its IDENT back and KABKT111
    ' fills the client from GLADRES.
    <Fact>
    Public Sub PASUCH_F8_GibtDieAnschriftAnKABKT111()
        Using cnn As New Odbc.OdbcConnection(B03Tests.CnnDBIBS)
            cnn.Open()
            For Each befehl As String In {"DELETE FROM GLADRES WHERE IDENT = 990304",
                                          "INSERT INTO GLADRES (IDENT, FIRMA, NAME1, NAME2, STR, PLZ_STR, ORT) VALUES (990304, 1, 'Bauamt B04', 'Hochbau', 'Marktplatz 1', '10115', 'Berlin')"}
                Using cmd As New Odbc.OdbcCommand(befehl, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Dim zeilen As Integer = 0
        Dim kunde As String = ""
        Dim l = ImProjekt("KABKT111")
        l.Dann(Sub()
                   B03Tests.Glob("VerboteneVarianten") = "002"
                   Klick(B03Tests.Teil(l.Offen("KABKT111"), "B_BAUHERR1"))
               End Sub)
        l.Dann(Sub()
                   Dim f = l.Offen("PASUCH")
                   Dim grid = CType(B03Tests.Teil(f, "ADANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                   zeilen = grid.Rows.Count
                   grid.ActiveRow = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(z) CInt(z.Cells("IDENT").Value) = 990304)
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub()
                   Dim f = l.Offen("KABKT111")
                   kunde = CStr(B03Tests.Teil(f, "AG_NAME1").Value) & "/" & CStr(B03Tests.Teil(f, "AG_ORT").Value)
                   f.Close()
               End Sub)
        Try
            l.Starte("KABPR111")
        Finally
            B03Tests.Glob("VerboteneVarianten") = ""
        End Try
        Assert.True(zeilen >= 1)
        Assert.Equal("Bauamt B04/Berlin", kunde)
    End Sub

    ' KABPE111 (position types of the data import), opened from KABDT111's menu: F8 keeps the
    ' mapping of the import's position types in the list it keeps for all users (KAVOR KABDT111,
    ' PAEL), which it makes on first use.
    <Fact>
    Public Sub KABPE111_F8_SpeichertDieZuordnungDerPositionsarten()
        Befehle("DELETE FROM KAVOR WHERE PROGRAMM = 'KABDT111' AND BENUTZER = 'PAEL'")
        Dim l = ImProjekt("KABDT111")
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABDT111"), "tsm_PAEL"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim f = l.Offen("KABPE111")
                   B03Tests.Teil(f, "PA01").Value = "2"
                   B03Tests.Teil(f, "PA13_XML").Value = "Alternativ"
                   B03Tests.Teil(f, "PA13_BAR").Value = "2"
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        Dim nochOffen As Boolean = True
        l.Dann(Sub()
                   nochOffen = l.Offen("KABPE111") IsNot Nothing
                   l.Offen("KABDT111").Close()
               End Sub)
        l.Starte("KABPR111")
        Dim drvor As String = CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = ? AND BENUTZER = ?", "KABDT111", "PAEL").Rows(0)(0))
        Befehle("DELETE FROM KAVOR WHERE PROGRAMM = 'KABDT111' AND BENUTZER IN ('IBS', 'PAEL')")
        Assert.False(nochOffen)
        Assert.Equal({"2", "Alternativ", "2"}, {GL.UFModule.GetItemID(drvor, "PA01"), GL.UFModule.GetItemID(drvor, "PA13_XML"), GL.UFModule.GetItemID(drvor, "PA13_BAR")})
    End Sub

    ' KABAN111 (offer texts): F8 keeps the text block under the number typed in, as "BAR-" plus
    ' that number, in GLRTFTEXT.
    <Fact>
    Public Sub KABAN111_F8_SpeichertDenTextbaustein()
        Using cnn As New Odbc.OdbcConnection(B03Tests.CnnDBIBS), cmd As New Odbc.OdbcCommand("DELETE FROM GLRTFTEXT WHERE PROGRAMM = 'BAR-B04A'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
        End Using
        Dim l = ImProjekt("KABAN111")
        l.Dann(Sub()
                   Dim f = l.Offen("KABAN111")
                   CType(B03Tests.Teil(f, "tstb_NUMMER"), ToolStripTextBox).Text = "B04A"
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen("KABAN111") IsNot Nothing Then l.Offen("KABAN111").Close())
        l.Starte("KABPR111")
        Assert.Contains(l.Meldungen, Function(m) m.Contains("'B04A' gespeichert werden"))
        Dim dt = B03Tests.Abfrage(B03Tests.CnnDBIBS, "SELECT USER_ANL FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?", "BAR-B04A", 0)
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("IBS", CStr(dt.Rows(0)(0)).Trim)
    End Sub

    ' KABAN111 with RTF editing on: F11 pressed with the right mouse button opens the print
    ' designer, which makes no PDF, so no viewer is started; pressed with the left one, it prints
    ' the text to PDF and hands that to the user's viewer, once.
    <Fact>
    Public Sub KABAN111_F11_ZeigtNurDasGedruckteDokument()
        Dim ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "b04an111")
        IO.Directory.CreateDirectory(ordner)
        Dim aufruf As String = IO.Path.Combine(ordner, "aufruf.txt")
        IO.File.Delete(aufruf)
        Dim anzeiger As String = IO.Path.Combine(ordner, "pdfviewer.exe")
        IO.File.WriteAllText(anzeiger, "#!/bin/sh" & vbLf & "echo ""$@"" >> '" & aufruf & "'" & vbLf)
        Process.Start("chmod", "+x " & anzeiger).WaitForExit()
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Glob("RTF_AKTIV") = True
                   B03Tests.Glob("PDFVIEWER_USER") = anzeiger
               End Sub)
        B03Tests.Aktuell(l, "B03T")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABAN111")))
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABAN111"), "RTF_TEXT"), RichTextBox).Text = "Angebot B03T")
        For Each knopf In {MouseButtons.Right, MouseButtons.Left}
            l.Dann(Sub() GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(B03Tests.Teil(l.Offen("KABAN111"), "F11"), {New MouseEventArgs(knopf, 1, 5, 5, 0)}))
        Next
        l.Dann(Sub() l.Offen("KABAN111").Close())
        l.Starte("KABPR111")
        Dim ende As Date = Now.AddSeconds(10)
        While Not IO.File.Exists(aufruf) AndAlso Now < ende
            Threading.Thread.Sleep(100)
        End While
        Threading.Thread.Sleep(1000)
        Dim aufrufe = IO.File.ReadAllLines(aufruf)
        Assert.Single(aufrufe)
        Assert.EndsWith("AN111_IBS.PDF", aufrufe(0))
    End Sub

    ' KABEA111 (unit-price columns): F8 writes the cost types of the six columns and the version
    ' to the project (KABPRO EPAUF_*) and closes the screen.
    <Fact>
    Public Sub KABEA111_F8_SpeichertDieSpaltentexte()
        Dim l = ImProjekt("KABEA111")
        l.Dann(Sub()
                   Dim f = l.Offen("KABEA111")
                   B03Tests.Teil(f, "EPAUF_KA1").Value = "2"
                   B03Tests.Teil(f, "EPAUF_VER").Value = "V04"
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        Dim nochOffen As Boolean = True
        l.Dann(Sub()
                   nochOffen = l.Offen("KABEA111") IsNot Nothing
                   If nochOffen Then l.Offen("KABEA111").Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Empty(l.Fehler)
        Dim r = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT EPAUF_KA1, EPAUF_VER FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?", 1, "B03T").Rows(0)
        Assert.Equal({"2", "V04"}, {CStr(r(0)).Trim, CStr(r(1)).Trim})
        Assert.False(nochOffen)
    End Sub

    ' KABPR111 keeps each project a menu screen was opened for (dtAUTAR); for a user who archives
    ' automatically (AutoBenutzer), closing KABPR111 opens KABAR700 with those projects marked.
    <Fact>
    Public Sub KABPR111_Ende_BietetDieBearbeitetenProjekteZumArchivierenAn()
        Dim markiert As New List(Of String)
        ' The projects of the earlier runs of this session are not this run's.
        CType(B03Tests.Glob("dtAUTAR"), DataTable).Rows.Clear()
        Dim l = ImProjekt("KABOZ111")
        l.Dann(Sub() l.Offen("KABOZ111").Close())
        l.Dann(Sub()
                   B03Tests.Glob("AutoBenutzer") = True
                   l.Haupt.Close()
               End Sub)
        l.Dann(Sub()
                   Dim f = l.Offen("KABAR700")
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(f, "PRANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                       If CBool(r.Cells("MARK").Value) Then markiert.Add(CStr(r.Cells("NUMMER").Value).Trim)
                   Next
                   f.Close()
               End Sub)
        Try
            l.Starte("KABPR111")
        Finally
            B03Tests.Glob("AutoBenutzer") = False
            B03Tests.Glob("AutoArchiv") = False
            CType(B03Tests.Glob("dtAUTAR"), DataTable).Rows.Clear()
        End Try
        Assert.Equal({"B03T"}, markiert)
        Assert.Empty(l.Fehler)
    End Sub

    ' KABAT111 (offer start/end text): the screen makes the project's text row (KABPRN 250A/250E)
    ' on first use; F8 writes the edited text into it and reports it saved.
    <Fact>
    Public Sub KABAT111_F8_SpeichertDenAnfangstext()
        Befehle("DELETE FROM KABPRN WHERE FIRMA = 1 AND PROJEKT = 'B03T' AND NUMMER IN ('250A', '250E')")
        Dim l = ImProjekt("KABAT111")
        l.Dann(Sub()
                   Dim f = l.Offen("KABAT111")
                   B03Tests.Teil(f, "TEXT_ALT").Value = "Anfangstext B04"
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen("KABAT111") IsNot Nothing Then l.Offen("KABAT111").Close())
        l.Starte("KABPR111")
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Der Text wurde gespeichert"))
        Dim dt = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT NUMMER, TEXT FROM KABPRN WHERE FIRMA = ? AND PROJEKT = ?", 1, "B03T")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal({"250A", "Anfangstext B04"}, {CStr(dt.Rows(0)(0)).Trim, CStr(dt.Rows(0)(1)).Trim})
    End Sub

    ' KABKD111 and KABAT111 with a stored splitter position (KAVOR) that the window cannot take
    ' (Mono fits too large ones itself, not a negative one): the splitter takes its standard place
    ' and the load goes on to the user record and the key colours.
    <Fact>
    Public Sub KABKD111_KABAT111_UngueltigerSplitter_FaerbtDieTasten()
        Dim drvor As String = ""
        For Each w In {"tsm_TT=T", "SPLITTER_VER=-100", "X_POS=0", "Y_POS=0", "ME_X=900", "ME_Y=500", "MERKER_MAX=F"}
            GL.UFModule.PutItemID(drvor, w.Split("="c)(0), w.Split("="c)(1))
        Next
        Befehle("DELETE FROM KAVOR WHERE PROGRAMM IN ('KABKD111', 'KABAT111') AND BENUTZER = 'IBS'")
        Dim farbe As Object = B03Tests.Glob("F8_FARBE_H")
        Dim gesehen As New List(Of String)
        Try
            For Each m In {"KABKD111", "KABAT111"}
                B03Tests.Abfrage(B03Tests.CnnKAIBS, "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES (?, 'IBS', ?)", m, drvor)
                Dim l As New B03Tests.Lauf
                l.Dann(Sub() B03Tests.Glob("F8_FARBE_H") = System.Drawing.Color.Gold)
                l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B03T")
                l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "F4")))
                l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_" & m)))
                l.Dann(Sub()
                           gesehen.Add(m & " " & CType(B03Tests.Teil(l.Offen(m), "F8"), Control).BackColor.Name)
                           l.Offen(m).Close()
                       End Sub)
                l.Starte("KABPR111")
            Next
        Finally
            B03Tests.Glob("F8_FARBE_H") = farbe
        End Try
        Assert.Equal({"KABKD111 Gold", "KABAT111 Gold"}, gesehen)
    End Sub

    ' KABAT111 in RTF mode, on a project with an opening text only: switched to the closing text
    ' (CB_E250), the editor starts empty, and F8 writes only what is typed there into 250E.
    <Fact>
    Public Sub KABAT111_Endetext_BeginntOhneDenAnfangstext()
        Befehle("DELETE FROM KABPRN WHERE FIRMA = 1 AND PROJEKT = 'B03T' AND NUMMER IN ('250A', '250E')",
                "INSERT INTO KABPRN (FIRMA, PROJEKT, NUMMER, STICH, FORMULAR, TEXT) VALUES (1, 'B03T', '250A', 'Anfangstext der Angebotsschreibung', 'A', 'Anfangstext B04')",
                "DELETE FROM KAVOR WHERE PROGRAMM = 'KABAT111'")
        Dim rtf As Object = B03Tests.Glob("RTF_AKTIV")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Glob("RTF_AKTIV") = True)
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B03T")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "F4")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABAT111")))
        l.Dann(Sub()
                   Dim f = l.Offen("KABAT111")
                   B03Tests.Teil(f, "CB_E250").Checked = True
                   B03Tests.Teil(f, "RTF_TEXT").AppendText("Endetext B04")
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen("KABAT111") IsNot Nothing Then l.Offen("KABAT111").Close())
        Try
            l.Starte("KABPR111")
        Finally
            B03Tests.Glob("RTF_AKTIV") = rtf
            Befehle("DELETE FROM KAVOR WHERE PROGRAMM = 'KABAT111'")
        End Try
        Assert.Equal("Endetext B04", CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT TEXT FROM KABPRN WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?", 1, "B03T", "250E").Rows(0)(0)).Trim)
    End Sub

    ' KABSP111 (bidders' price list), on side offers as it starts: F8 rewrites the project's side
    ' offers (KABPRI, from 501) from the grid rows that name a bidder, the net sum as the offer
    ' less its discount.
    <Fact>
    Public Sub KABSP111_F8_SpeichertDieBieter()
        Befehle("DELETE FROM KABPRI WHERE FIRMA = 1 AND PROJEKT = 'B03T'")
        Dim l = ImProjekt("KABSP111")
        l.Dann(Sub()
                   Dim f = l.Offen("KABSP111")
                   Dim zeile = CType(B03Tests.Teil(f, "SPEIN"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows(0)
                   zeile.Cells("BIE").Value = "Bieter B04"
                   zeile.Cells("SUM").Value = "100000"
                   zeile.Cells("ABP").Value = "3"
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen("KABSP111") IsNot Nothing Then l.Offen("KABSP111").Close())
        l.Starte("KABPR111")
        Dim dt = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT NUMMER, BIETER, ABSOLUT FROM KABPRI WHERE FIRMA = ? AND PROJEKT = ?", 1, "B03T")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal({"501", "Bieter B04"}, {CStr(dt.Rows(0)(0)), CStr(dt.Rows(0)(1)).Trim})
        Assert.Equal(97000D, CDec(dt.Rows(0)(2)))
        Assert.Empty(l.Fehler)
    End Sub

    ' KABSA113, KABVA220 and KAL113 (positions), opened from KABPR111's menu on a project made new
    ' there, which has no positions yet: each says so and closes, and KABPR111 stays open, enabled
    ' (each disposed itself when it closed in its Load, which ended Mono's modal loop and with it
    ' KABPR111's).
    <Fact>
    Public Sub Positionsmasken_OhnePositionen_MeldenEsUndSchliessen()
        Dim offen As New List(Of String)
        Dim l = NeuesProjekt("B04O", "KABSA113")
        For Each m In {"KABVA220", "KAL113", ""}
            Dim maske As String = m
            l.Dann(Sub()
                       offen.Add(String.Join(",", Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible).Select(Function(f) f.Name & " " & f.Enabled)))
                       If maske <> "" Then Klick(B03Tests.Teil(l.Haupt, "tsm_" & maske))
                   End Sub)
        Next
        l.Starte("KABPR111")
        Assert.Equal({"KABPR111 True", "KABPR111 True", "KABPR111 True"}, offen)
        Assert.Equal(3, l.Meldungen.Where(Function(m) m.ToLower.Contains("keine positionen vorhanden")).Count)
    End Sub

    ' KABKT111: F12 on the cost carrier chosen in the list, answered "Löschen" (F2), deletes it
    ' from KABKTR.
    <Fact>
    Public Sub KABKT111_F12_LoeschtDenKostentraeger()
        Befehle("DELETE FROM KABKTR WHERE FIRMA = 1 AND PROJEKT = 'B03T' AND NUMMER = '9'", "INSERT INTO KABKTR (FIRMA, PROJEKT, NUMMER, BEZ) VALUES (1, 'B03T', '9', 'Abschnitt 9')")
        Dim s As New B02Tests.Sitzung(Function(t) If(t.Contains("gelöscht werden?"), "F2", "F1")) With {.Nummer = "B03T"}
        s.Dann(Sub(f)
                   Dim grid = CType(B03Tests.Teil(f, "KTANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                   grid.ActiveRow = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(z) CStr(z.Cells("NUMMER").Value).Trim = "9")
               End Sub)
        s.Dann(Sub(f) Klick(B03Tests.Teil(f, "F12")))
        s.Starte("KABKT111")
        Assert.Contains(s.Meldungen, Function(m) m.Contains("gelöscht werden?"))
        Assert.Equal(0, B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT * FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?", 1, "B03T", "9").Rows.Count)
    End Sub

    ' KABSB111: the VAT line 6 that F8 stored is checked again when the screen reopens.
    <Fact>
    Public Sub KABSB111_F8_MwSt06IstBeimNeuenOeffnenGewaehlt()
        Dim l = ImProjekt("KABSB111")
        Dim mw06 As Boolean = False
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KABSB111"), "MW06").Checked = True
                   Klick(B03Tests.Teil(l.Offen("KABSB111"), "F8"))
               End Sub)
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABSB111")))
        l.Dann(Sub()
                   mw06 = B03Tests.Teil(l.Offen("KABSB111"), "MW06").Checked
                   l.Offen("KABSB111").Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.True(mw06)
        Assert.Empty(l.Fehler)
    End Sub

    ' KABXR111: the number typed into the field beside the caption "KD-Nr." is what F8 keeps as
    ' the customer number (DB_KNR) of the invoice data, not as the register number.
    <Fact>
    Public Sub KABXR111_F8_SpeichertDieKundennummerNebenKDNr()
        Dim l = ImProjekt("KABXR111")
        l.Dann(Sub()
                   Dim f = l.Offen("KABXR111")
                   Dim marke = B03Tests.AlleTeile(f).First(Function(c) c.Text = "KD-Nr.")
                   CObj(B03Tests.AlleTeile(marke.Parent).Where(Function(c) c.Top = marke.Top AndAlso c.Left >= marke.Right).OrderBy(Function(c) c.Left).First()).Value = "KD-B04"
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen("KABXR111") IsNot Nothing Then l.Offen("KABXR111").Close())
        l.Starte("KABPR111")
        Dim daten As String = CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT DATEN FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?", 1, "B03T").Rows(0)(0))
        Assert.Equal("KD-B04", GL.UFModule.GetItemID(daten, "DB_KNR"))
    End Sub

    ' KABKA111 on cost type 1 (hours) of B03T: "3. Profi-Jahr-Prüfung" checked and saved shows the
    ' project's surcharge percentages; 8,50 % typed and saved (F8) is stored as PRO_SK 850 in the
    ' project's settings row, and the other entries keep their values.
    <Fact>
    Public Sub KABKA111_SKProzent_F8_AendertNurPRO_SK()
        Dim l = ImProjekt("KABKA111")
        l.Dann(Sub()
                   Dim f = l.Offen("KABKA111")
                   B03Tests.Teil(f, "NUMMER").Value = "1"
                   Taste(f, "NUMMER", Keys.Enter)
               End Sub)
        l.Dann(Sub()
                   Dim f = l.Offen("KABKA111")
                   CType(B03Tests.Teil(f, "CB_P03"), CheckBox).Checked = True
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub()
                   Dim f = l.Offen("KABKA111")
                   B03Tests.Teil(f, "NUMMER").Value = "1"
                   Taste(f, "NUMMER", Keys.Enter)
               End Sub)
        l.Dann(Sub()
                   Dim f = l.Offen("KABKA111")
                   B03Tests.Teil(f, "SK_PRO").Value = 8.5D
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen("KABKA111") IsNot Nothing Then l.Offen("KABKA111").Close())
        l.Starte("KABPR111")
        Dim daten As String = CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT DATEN FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?", 1, "B03T").Rows(0)(0))
        Assert.Equal({850D, 0D}, {GL.GLModule.iBSDec(GL.UFModule.GetItemID(daten, "PRO_SK")), GL.GLModule.iBSDec(GL.UFModule.GetItemID(daten, "PRO_LN"))})
    End Sub

    ' KABPA111 on B03T: a type number the project does not hold, then a click into the name
    ' field, gives the "existiert nicht" message and stays at the list level (the list usable).
    <Fact>
    Public Sub KABPA111_UnbekannteArt_MeldetSieUndBleibtInDerListe()
        Dim l = ImProjekt("KABPA111")
        Dim liste As Boolean = False
        l.Dann(Sub()
                   Dim f = l.Offen("KABPA111")
                   B03Tests.Teil(f, "H_NUMMER").Value = "7"
                   GetType(Control).GetMethod("OnEnter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(B03Tests.Teil(f, "BEZEICHNUNG"), {EventArgs.Empty})
               End Sub)
        l.Dann(Sub()
                   liste = CType(B03Tests.Teil(l.Offen("KABPA111"), "PAANZ"), Control).Enabled
                   l.Offen("KABPA111").Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Contains(l.Meldungen, Function(m) m.Contains("'7'existiert nicht"))
        Assert.True(liste)
    End Sub

End Class
