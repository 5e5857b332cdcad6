Imports System.Data.Odbc
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

' BAR chunk B01: the shared modules that the screens compute with, and the settings screens and
' check programs, run as the menu starts them (B03Tests.Lauf) on the sample database.
Public Class B01Tests

    Private Shared Sub Sql(ByVal cnn As String, ByVal text As String, ParamArray werte() As Object)
        Using c As New OdbcConnection(cnn), cmd As New OdbcCommand(text, c)
            c.Open()
            For Each wert As Object In werte
                cmd.Parameters.AddWithValue("P" & cmd.Parameters.Count, wert)
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Sub Klick(ByVal form As Form, ByVal name As String)
        Dim c As Object = B03Tests.Teil(form, name)
        c.GetType().GetMethod("PerformClick").Invoke(c, Nothing)
    End Sub

    ' User B01T of procedure KA with its user settings (KAUSERZ) and two screen presets (KAVOR).
    Private Shared Sub TestBenutzer()
        Dim esc As String = Chr(27)
        For Each n As String In {"B01T", "B01N"}
            Sql(B03Tests.CnnDBIBS, "DELETE FROM ADUSER WHERE BENUTZER = ?", n)
            Sql(B03Tests.CnnDBIBS, "DELETE FROM ADFAUSER WHERE BENUTZER = ?", n)
            Sql(B03Tests.CnnKAIBS, "DELETE FROM KAUSERZ WHERE BENUTZER = ?", n)
            Sql(B03Tests.CnnKAIBS, "DELETE FROM KAVOR WHERE BENUTZER = ?", n)
        Next
        Sql(B03Tests.CnnDBIBS, "INSERT INTO ADUSER (BENUTZER, NAME, KZ_ADMIN) VALUES ('B01T', 'B01 Test', 'F')")
        Sql(B03Tests.CnnDBIBS, "INSERT INTO ADFAUSER (VERFAHREN, BENUTZER, FIRMA, USERLEVEL) VALUES ('KA', 'B01T', 1, 9)")
        Sql(B03Tests.CnnKAIBS, "INSERT INTO KAUSERZ (BENUTZER, DATEN) VALUES ('B01T', ?)", "ZEBRA_EIN=T" & esc & "TT_DELAY=500" & esc & "FARBE_AKT_VR=0")
        Sql(B03Tests.CnnKAIBS, "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('PROANZ', 'B01T', 'NUR_KA=F')")
        Sql(B03Tests.CnnKAIBS, "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('KAL350', 'B01T', 'X_POS=0')")
        ' KADFA900 keeps the signed-on user's KABPR111 colours in the row that KABPR111 writes at its start.
        Sql(B03Tests.CnnKAIBS, "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) SELECT 'KABPR111', 'IBS', 'X_POS=0' FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM KAVOR WHERE PROGRAMM = 'KABPR111' AND BENUTZER = 'IBS')")
    End Sub

    Private Shared Function Daten(ByVal benutzer As String) As String
        Return CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT DATEN FROM KAUSERZ WHERE BENUTZER = ?", benutzer).Rows(0)(0)) & Chr(27)
    End Function

    ' KADFA900 (user settings, iBSMENU Grunddaten) F8 writes the chosen user's settings into
    ' KAUSERZ, whoever is signed on.
    <Fact>
    Public Sub KADFA900_F8_speichert_die_Einstellungen_des_gewaehlten_Benutzers()
        TestBenutzer()
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "DD_USER").Value = "B01T")
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "CB_ZEBRA_EIN").Checked = False
                   B03Tests.Teil(l.Haupt, "TT_DELAY").Value = 750
                   Klick(l.Haupt, "F8")
               End Sub)
        l.Starte("KADFA900")
        Assert.Contains("ZEBRA_EIN=F" & Chr(27), Daten("B01T"))
        Assert.Contains("TT_DELAY=750" & Chr(27), Daten("B01T"))
        Assert.Contains(l.Meldungen, Function(m) m.Contains("'B01T' wurden gespeichert"))
        Assert.Empty(l.Fehler)
    End Sub

    ' KADFA900 F3 then F8 makes a new user from the chosen one: its sign-on row with the new name,
    ' its companies, its settings and its screen presets.
    <Fact>
    Public Sub KADFA900_neuer_Benutzer_uebernimmt_Firmen_Einstellungen_und_Vorgaben()
        TestBenutzer()
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "DD_USER").Value = "B01T")
        l.Dann(Sub() Klick(l.Haupt, "F3"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "USER_NEU").Value = "B01N"
                   B03Tests.Teil(l.Haupt, "USER_NEU_NAME").Value = "B01 Neu"
                   Klick(l.Haupt, "F8")
               End Sub)
        l.Starte("KADFA900")
        Assert.Equal("B01 Neu", CStr(B03Tests.Abfrage(B03Tests.CnnDBIBS, "SELECT NAME FROM ADUSER WHERE BENUTZER = ?", "B01N").Rows(0)(0)).Trim)
        Assert.Equal(1, B03Tests.Abfrage(B03Tests.CnnDBIBS, "SELECT FIRMA FROM ADFAUSER WHERE BENUTZER = ? AND VERFAHREN = 'KA'", "B01N").Rows.Count)
        Assert.Equal(Daten("B01T"), Daten("B01N"))
        Dim vorgaben As String = "SELECT PROGRAMM, DRVOR FROM KAVOR WHERE BENUTZER = ? ORDER BY PROGRAMM"
        Assert.Equal(B03Tests.Abfrage(B03Tests.CnnKAIBS, vorgaben, "B01T").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & r(1).ToString),
                     B03Tests.Abfrage(B03Tests.CnnKAIBS, vorgaben, "B01N").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & r(1).ToString))
    End Sub

    ' KADFA900's delete button (for administrators) removes the chosen user after the question:
    ' sign-on, companies, settings and screen presets, with a log row naming who deleted it.
    <Fact>
    Public Sub KADFA900_loescht_den_Benutzer_mit_allen_Vorgaben()
        TestBenutzer()
        Dim app As New BAR.AppVariable
        app.ADMINISTRATOR = True
        Dim l As New B03Tests.Lauf
        Using frage As New Timer With {.Interval = 200}
            AddHandler frage.Tick, Sub()
                                       Dim ask As Form = l.Offen("ASKMESS")
                                       If ask IsNot Nothing AndAlso CStr(B03Tests.Glob("ASKText")).Contains("gelöscht werden?") Then
                                           l.Meldungen.Add(CStr(B03Tests.Glob("ASKText")))
                                           Klick(ask, "F2")
                                       End If
                                   End Sub
            frage.Start()
            l.Dann(Sub() B03Tests.Teil(l.Haupt, "DD_USER").Value = "B01T")
            l.Dann(Sub() Klick(l.Haupt, "B_LOESCH"))
            Try
                l.Starte("KADFA900")
            Finally
                app.ADMINISTRATOR = False
            End Try
        End Using
        Assert.Contains(l.Meldungen, Function(m) m.Contains("'B01T' wurde mit allen Vorgabesätzen gelöscht"))
        Assert.Equal(0, B03Tests.Abfrage(B03Tests.CnnDBIBS, "SELECT BENUTZER FROM ADUSER WHERE BENUTZER = 'B01T' UNION ALL SELECT BENUTZER FROM ADFAUSER WHERE BENUTZER = 'B01T'").Rows.Count)
        Assert.Equal(0, B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT BENUTZER FROM KAUSERZ WHERE BENUTZER = 'B01T' UNION ALL SELECT BENUTZER FROM KAVOR WHERE BENUTZER = 'B01T'").Rows.Count)
        Assert.Equal(1, B03Tests.Abfrage(B03Tests.CnnDBIBS, "SELECT DATEN FROM ADPROTO WHERE DATEN LIKE ?", "%'B01T' wurde von 'IBS' gelöscht%").Rows.Count)
    End Sub

    ' EMAIL (mail settings, KADFA900's button for the chosen user) F8 keeps the sender's settings
    ' in the user's EMAIL preset in KAVOR.
    <Fact>
    Public Sub EMAIL_speichert_die_Absenderdaten_des_gewaehlten_Benutzers()
        TestBenutzer()
        Dim l As New B03Tests.Lauf
        Using boxen As New Timer With {.Interval = 200}
            AddHandler boxen.Tick, Sub()
                                       For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                           box.DialogResult = DialogResult.OK
                                       Next
                                   End Sub
            boxen.Start()
            l.Dann(Sub() B03Tests.Teil(l.Haupt, "DD_USER").Value = "B01T")
            l.Dann(Sub() Klick(l.Haupt, "B_EMAIL"))
            l.Dann(Sub()
                       Dim mail As Form = l.Offen("EMAIL")
                       B03Tests.Teil(mail, "ABSENDER_ADRESSE").Value = "b01@firma.example"
                       B03Tests.Teil(mail, "ABSENDER_PORT").Value = "587"
                       Klick(mail, "F8")
                   End Sub)
            l.Starte("KADFA900")
        End Using
        Dim drvor As String = CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = 'EMAIL' AND BENUTZER = ?", "B01T").Rows(0)(0)) & Chr(27)
        Assert.Contains("ABSENDER_ADRESSE=b01@firma.example" & Chr(27), drvor)
        Assert.Contains("ABSENDER_PORT=587" & Chr(27), drvor)
        Assert.Null(l.Offen("EMAIL"))
    End Sub

    ' ANZINFO (the screens' info window) shows the file PROGRAMM_INFO names, read as Windows-1252.
    <Fact>
    Public Sub ANZINFO_zeigt_die_Infodatei_des_Programms()
        Dim datei As String = IO.Path.Combine(IO.Path.GetTempPath(), "B01 Info.txt")
        IO.File.WriteAllText(datei, "Änderungen im Aufmaß", Text.Encoding.GetEncoding(1252))
        B03Tests.Glob("PROGRAMM_INFO") = datei
        Dim gezeigt As String = ""
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() gezeigt = CStr(B03Tests.Teil(l.Haupt, "INFO_ANZ").Value))
        l.Starte("ANZINFO")
        Assert.Equal("Änderungen im Aufmaß", gezeigt)
        Assert.Empty(l.Meldungen)
    End Sub

    ' KADGL920 (global settings) F8 writes the fields into the GLOBAL row of all users in KAVOR,
    ' the settings it was opened with kept (the sample row's CB_ALF_FIRMA=T).
    <Fact>
    Public Sub KADGL920_F8_speichert_die_Globaldaten()
        Dim l As New B03Tests.Lauf
        Dim vorher As DataTable = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = 'GLOBAL' AND BENUTZER = 'ALLE'")
        Try
            l.Dann(Sub()
                       B03Tests.Teil(l.Haupt, "SP_RTF_CPI").Value = 13
                       Klick(l.Haupt, "F8")
                   End Sub)
            l.Starte("KADGL920")
            Dim drvor As String = CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = 'GLOBAL' AND BENUTZER = 'ALLE'").Rows(0)(0))
            Assert.Contains("RTF_CPI=13" & Chr(27), drvor)
            Assert.Contains("CB_ALF_FIRMA=T" & Chr(27), drvor)
            Assert.Contains(l.Meldungen, Function(m) m.Contains("Globaldaten wurden gespeichert"))
            ' The save reloads the globals (LADE_GLOBAL) that the screens read.
            Assert.Equal(13, CInt(B03Tests.Glob("RTF_CPI")))
        Finally
            B03Tests.Glob("RTF_CPI") = 11
            Sql(B03Tests.CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'GLOBAL' AND BENUTZER = 'ALLE'")
            If vorher.Rows.Count > 0 Then Sql(B03Tests.CnnKAIBS, "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('GLOBAL', 'ALLE', ?)", vorher.Rows(0)(0))
        End Try
    End Sub

    ' KAS111_LOEPRO (KABPR111's and KABAR700's project delete) removes the project head and the
    ' project's rows from every project table, and leaves other projects alone.
    <Fact>
    Public Sub Projekt_loeschen_entfernt_alle_Daten_des_Projekts_und_nur_diese()
        For Each p As String In {"B01L", "B01K"}
            Sql(B03Tests.CnnKAIBS, "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = ?", p)
            Sql(B03Tests.CnnKAIBS, "INSERT INTO KABPRO (FIRMA, NUMMER) VALUES (1, ?)", p)
            Sql(B03Tests.CnnKAIBS, "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = ?", p)
            Sql(B03Tests.CnnKAIBS, "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ) VALUES (1, ?, '01.0010')", p)
            Sql(B03Tests.CnnKAIBS, "DELETE FROM KABTL WHERE FIRMA = 1 AND PROJEKT = ?", p)
            Sql(B03Tests.CnnKAIBS, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR) VALUES (1, ?, '01.0010', 1)", p)
            Sql(B03Tests.CnnKAIBS, "DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = ?", p)
            Sql(B03Tests.CnnKAIBS, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, KAART, BGK_AUS) VALUES (1, ?, '1', '100', 'L', 'F')", p)
            Sql(B03Tests.CnnKAIBS, "DELETE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ?", p)
            Sql(B03Tests.CnnKAIBS, "INSERT INTO KABMED (FIRMA, PROJEKT, ADRESSE, OZ, BLATT) VALUES (1, ?, '0001A1', '01.0010', 1)", p)
        Next
        BAR.AppVariable.cnnStrgKAIBS = B03Tests.CnnKAIBS
        GetType(BAR.KABRK300).Assembly.GetType("BAR.KAS111").GetMethod("KAS111_LOEPRO").Invoke(Nothing, New Object() {1, "B01L"})

        Dim zeilen As String = "SELECT 'KABPRO', NUMMER FROM KABPRO WHERE NUMMER IN ('B01L', 'B01K') UNION ALL " &
                               "SELECT 'KABPOS', PROJEKT FROM KABPOS WHERE PROJEKT IN ('B01L', 'B01K') UNION ALL " &
                               "SELECT 'KABTL', PROJEKT FROM KABTL WHERE PROJEKT IN ('B01L', 'B01K') UNION ALL " &
                               "SELECT 'KABKOA', PROJEKT FROM KABKOA WHERE PROJEKT IN ('B01L', 'B01K') UNION ALL " &
                               "SELECT 'KABMED', PROJEKT FROM KABMED WHERE PROJEKT IN ('B01L', 'B01K')"
        Dim rest As List(Of String) = B03Tests.Abfrage(B03Tests.CnnKAIBS, zeilen).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & "/" & r(1).ToString.Trim).ToList
        Assert.Equal({"KABKOA/B01K", "KABMED/B01K", "KABPOS/B01K", "KABPRO/B01K", "KABTL/B01K"}, rest.OrderBy(Function(x) x).ToArray)
    End Sub

    ' KAS113_LOEPOS (the position delete of KABPO113, POSUCH and KABKO111) removes the position
    ' from KABPOS and its quantities and texts, and leaves the other positions alone.
    <Fact>
    Public Sub Position_loeschen_entfernt_nur_diese_Position()
        Sql(B03Tests.CnnKAIBS, "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B01P'")
        Sql(B03Tests.CnnKAIBS, "DELETE FROM KABTL WHERE FIRMA = 1 AND PROJEKT = 'B01P'")
        Sql(B03Tests.CnnKAIBS, "DELETE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = 'B01P'")
        For Each oz As String In {"01.0010", "01.0020"}
            Sql(B03Tests.CnnKAIBS, "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ) VALUES (1, 'B01P', ?)", oz)
            Sql(B03Tests.CnnKAIBS, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR) VALUES (1, 'B01P', ?, 1)", oz)
            Sql(B03Tests.CnnKAIBS, "INSERT INTO KABMED (FIRMA, PROJEKT, ADRESSE, OZ, BLATT) VALUES (1, 'B01P', '0001A1', ?, 1)", oz)
        Next
        B03Tests.Anmelden()
        BAR.KAS113.KAS113_LOEPOS("B01P", "01.0010")
        Dim zeilen As String = "SELECT 'KABPOS', OZ FROM KABPOS WHERE PROJEKT = 'B01P' UNION ALL " &
                               "SELECT 'KABTL', OZ FROM KABTL WHERE PROJEKT = 'B01P' UNION ALL " &
                               "SELECT 'KABMED', OZ FROM KABMED WHERE PROJEKT = 'B01P'"
        Dim rest As List(Of String) = B03Tests.Abfrage(B03Tests.CnnKAIBS, zeilen).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & "/" & r(1).ToString.Trim).ToList
        Assert.Equal({"KABMED/01.0020", "KABPOS/01.0020", "KABTL/01.0020"}, rest.OrderBy(Function(x) x).ToArray)
    End Sub

    ' iZALLELIN (iBSMENU's info, function FZINFO) lists the sign-on, the databases and the
    ' programs the menu has open (AKTIVEPGM, as iBSStartSettings makes it).
    <Fact>
    Public Sub Info_zeigt_Anmeldung_Datenbanken_und_offene_Programme()
        B03Tests.Anmelden()
        Dim app As New BAR.AppVariable
        app.KAIBS_DSN = "KAIBS"
        app.KAIBS_USER = "KAIBS"
        BAR.AppVariable.BENUTZERNAME = "iBS Benutzer"
        Dim aktive As New DataTable("AKTIVEPGM")
        aktive.Columns.Add("NAME", GetType(String))
        aktive.Columns.Add("FORM", GetType(Object))
        aktive.Columns.Add("MENUITEM", GetType(Object))
        app.dsiBS.Tables.Add(aktive)
        Dim zeilen As New List(Of String)
        Using offen As New CYLARIA.ENTW.iBS.iBSForm With {.Name = "KADGL920", .Text = "Globaldaten"}, info As New BAR.iZALLELIN
            aktive.Rows.Add("KADGL920", offen, Nothing)
            info.Show()
            For Each r As UltraGridRow In CType(B03Tests.Teil(info, "ugAnzeige"), UltraGrid).Rows
                zeilen.Add(r.Cells("LABEL").Value.ToString & "=" & r.Cells("INHALT").Value.ToString)
            Next
            info.Close()
        End Using
        Assert.Contains("Benutzer=iBS Benutzer (IBS)", zeilen)
        Assert.Contains("Datenbank (KAIBS)=KAIBS [KAIBS]", zeilen)
        Assert.Equal("KADGL920=Globaldaten", zeilen.Last)
    End Sub

    ' ASKMESS in invoice mode (DollarStatus 300, KABRK300's copy and new invoice) proposes the
    ' next number of the preset document series (KASBKR RNR + 1, in RNR_300; the field starts
    ' empty) and shows the next number of a series chosen in the dialog.
    <Fact>
    Public Sub Rechnungsdialog_schlaegt_die_naechste_Nummer_des_Belegkreises_vor()
        Sql(B03Tests.CnnKAIBS, "DELETE FROM KASBKR WHERE FIRMA = 1 AND JAHR = 2099")
        Sql(B03Tests.CnnKAIBS, "INSERT INTO KASBKR (FIRMA, JAHR, BKR, RNR, BEZ) VALUES (1, 2099, 7, 41, 'B01 sieben')")
        Sql(B03Tests.CnnKAIBS, "INSERT INTO KASBKR (FIRMA, JAHR, BKR, RNR, BEZ) VALUES (1, 2099, 8, 5, 'B01 acht')")
        ' The dialog also offers the company's VAT rates (GLSL_UST, group GLOBAL).
        Sql(B03Tests.CnnDBIBS, "DELETE FROM GLSL_UST WHERE FIRMA = 1 AND GRP = 'GLOBAL' AND SL_UST = 91")
        Sql(B03Tests.CnnDBIBS, "INSERT INTO GLSL_UST (FIRMA, GRP, SL_UST, ART, SATZ, BEZ) VALUES (1, 'GLOBAL', 91, 1, 19, 'B01 19 %')")
        B03Tests.Anmelden()
        Dim vorschlag As New List(Of String)
        B03Tests.Glob("BKR_300") = "2099.7"
        ' A number the caller hands over (VerbindungsOffizier) would take the proposal's place.
        B03Tests.Glob("VerbindungsOffizier") = ""
        B03Tests.Glob("ASKText") = "T0=Neue Rechnung" & Chr(27) & "B0=OK" & Chr(27) & "B1=Abbruch" & Chr(27) & "BI=?"
        B03Tests.Glob("DollarStatus") = 300
        Using t As New Timer With {.Interval = 300}
            AddHandler t.Tick, Sub()
                                   Dim ask As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Name = "ASKMESS")
                                   If ask Is Nothing Then Return
                                   If vorschlag.Count = 0 Then
                                       vorschlag.Add(CStr(B03Tests.Glob("RNR_300")))
                                       B03Tests.Teil(ask, "DD_BKR").Value = "2099.8"
                                   Else
                                       vorschlag.Add(CStr(B03Tests.Teil(ask, "RNR").Value))
                                       t.Stop()
                                       Klick(ask, "F1")
                                   End If
                               End Sub
            t.Start()
            BAR.BAR_Subs.ASK()
        End Using
        Assert.Equal({"42", "6"}, vorschlag.ToArray)
        Assert.Equal("6", CStr(B03Tests.Glob("RNR_300")))
        Assert.Equal(1, CInt(B03Tests.Glob("DollarStatus")))
    End Sub

    ' ASKMESS keeps the question sound and the error sound chosen in a box's menu each under its
    ' own key (TON_F, TON_E), and the next box shows both ticked; Kein Ton chosen after a warning
    ' sound unticks it; here KADGL920's question
    ' (Vorgabe ... erzeugen?), answered Abbruch, with sound on as the sample user's sign-on sets it.
    <Fact>
    Public Sub ASKMESS_speichert_Frage_und_Fehlerton_je_unter_ihrem_Schluessel()
        Dim getickt As New List(Of Boolean)
        Dim l As New B03Tests.Lauf With {.Antwort = "F2"}
        B03Tests.Glob("SoundOnOff") = True
        Try
            ' Posted before the click: the box's own modal loop runs it once the box is open.
            l.Dann(Sub()
                       l.Haupt.BeginInvoke(Sub()
                                               Klick(l.Offen("ASKMESS"), "tsmi_F_03")
                                               Klick(l.Offen("ASKMESS"), "tsmi_E_04")
                                               Klick(l.Offen("ASKMESS"), "tsmi_W_08")
                                               Klick(l.Offen("ASKMESS"), "tsmi_W_00")
                                           End Sub)
                       Klick(l.Haupt, "tssi_I_NEU")
                   End Sub)
            l.Dann(Sub()
                       l.Haupt.BeginInvoke(Sub() getickt.AddRange({B03Tests.Teil(l.Offen("ASKMESS"), "tsmi_F_03").Checked, B03Tests.Teil(l.Offen("ASKMESS"), "tsmi_E_04").Checked}))
                       Klick(l.Haupt, "tssi_I_NEU")
                   End Sub)
            l.Starte("KADGL920")
        Finally
            B03Tests.Glob("SoundOnOff") = False
        End Try
        Dim drvor As String = CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = 'ASKMESS' AND BENUTZER = 'IBS'").Rows(0)(0))
        Assert.Contains("TON_F=plop" & Chr(27), drvor)
        Assert.Contains("TON_E=Blop" & Chr(27), drvor)
        Assert.Contains("TON_W=Kein Ton" & Chr(27), drvor)
        Assert.Equal({True, True}, getickt.ToArray)
    End Sub

    ' KADPP995 (check programs) Adressen lists the addresses no project, contract or price list
    ' names; F12 deletes the marked ones.
    <Fact>
    Public Sub KADPP995_listet_unbenutzte_Adressen_und_loescht_die_markierten()
        Sql(B03Tests.CnnDBIBS, "DELETE FROM GLADRES WHERE IDENT IN (9101, 9102)")
        Sql(B03Tests.CnnDBIBS, "INSERT INTO GLADRES (IDENT, FIRMA, NAME1) VALUES (9101, 1, 'B01 Bauherr')")
        Sql(B03Tests.CnnDBIBS, "INSERT INTO GLADRES (IDENT, FIRMA, NAME1) VALUES (9102, 1, 'B01 frei')")
        Sql(B03Tests.CnnKAIBS, "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B01T'")
        Sql(B03Tests.CnnKAIBS, "INSERT INTO KABPRO (FIRMA, NUMMER, BAUHERR1) VALUES (1, 'B01T', 9101)")
        Dim gelistet As New List(Of String)
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() Klick(l.Haupt, "B_ADRESSEN"))
        l.Dann(Sub()
                   For Each r As UltraGridRow In CType(B03Tests.Teil(l.Haupt, "PPANZ"), UltraGrid).Rows
                       gelistet.Add(CStr(r.Cells("KEY").Value))
                       If CStr(r.Cells("KEY").Value) = "9102" Then r.Cells("MAR").Value = True
                   Next
                   Klick(l.Haupt, "F12")
               End Sub)
        l.Starte("KADPP995")
        Assert.Contains("9102", gelistet)
        Assert.DoesNotContain("9101", gelistet)
        Dim bleiben As DataTable = B03Tests.Abfrage(B03Tests.CnnDBIBS, "SELECT IDENT FROM GLADRES WHERE IDENT IN (9101, 9102)")
        Assert.Equal(1, bleiben.Rows.Count)
        Assert.Equal(9101, CInt(bleiben.Rows(0)(0)))
    End Sub

    ' KAS113_RSHIFT builds the sort key of a position (levels right-aligned in 3, position in 8),
    ' under which the imports delete and write KABPOS rows.
    <Fact>
    Public Sub Position_key_is_right_aligned_and_keeps_zero_apart_from_empty()
        Dim saus As String = "", sstu As String = ""
        BAR.KAS113.KAS113_RSHIFT(saus, sstu, "", "", "", "01", "03", "0012", "A")
        Assert.Equal("   :   :   :  1:  3:      12:A", saus)
        Assert.Equal("   :   :   :  1:  3:        :   ", sstu)

        BAR.KAS113.KAS113_RSHIFT(saus, sstu, "", "", "", "000", "", "0000", "")
        Assert.Equal("   :   :   :  0:   :       0:   ", saus)

        ' Blank padding sorts "9" before "10" as strings.
        Dim k9 As String = "", k10 As String = ""
        BAR.KAS113.KAS113_RSHIFT(k9, sstu, "", "", "", "", "", "9", "")
        BAR.KAS113.KAS113_RSHIFT(k10, sstu, "", "", "", "", "", "10", "")
        Assert.True(String.CompareOrdinal(k9, k10) < 0)
    End Sub

    ' DateToWeek gives year and ISO week ("YYYYWW"), also across the turn of the year.
    <Fact>
    Public Sub Calendar_week_follows_ISO_weeks_at_the_turn_of_the_year()
        Assert.Equal("202110", BAR.BAR_Subs.DateToWeek(New Date(2021, 3, 10)))
        Assert.Equal("202001", BAR.BAR_Subs.DateToWeek(New Date(2019, 12, 30)))
        Assert.Equal("202053", BAR.BAR_Subs.DateToWeek(New Date(2021, 1, 1)))
        Assert.Equal(New Date(2019, 12, 30), BAR.BAR_Subs.CalendarWeek(1, 2020))
    End Sub

    ' iBSInterpolation.BGLRunden rounds device values in the steps of the BGL; BGL 1991 rounds
    ' to hundreds from 1000 on.
    <Fact>
    Public Sub BGL_rounding_steps_and_the_1991_table()
        Dim ip As New BAR.iBSInterpolation
        Assert.Equal(0.55, ip.BGLRunden(0.57), 6)
        Assert.Equal(0.6, ip.BGLRunden(0.58), 6)
        Assert.Equal(12.5, ip.BGLRunden(12.34), 6)
        Assert.Equal(13.0, ip.BGLRunden(12.8), 6)
        Assert.Equal(610.0, ip.BGLRunden(612.34), 6)
        Assert.Equal(-610.0, ip.BGLRunden(-612.34), 6)
        Assert.Equal(6100.0, ip.BGLRunden(6123.0), 6)
        Assert.Equal(6100.0, ip.BGLRunden(6123.0, 2015), 6)
        Assert.Equal(6120.0, ip.BGLRunden(6123.0, 1991), 6)
    End Sub

    ' The calculation fields evaluate through rechnen and rechenFunctionen: angles are read in
    ' degrees or gon as GRADEINGABEN says.
    <Fact>
    Public Sub Calculation_reads_angles_in_degrees_or_gon()
        Dim r As New BAR.rechnen
        Assert.Equal(1.0, r.Eval("sin(30)*2", "0"), 9)
        Assert.Equal(1.0, r.Eval("sin(100)", "1"), 9)
        Assert.Equal(2.0, r.Eval("csc(30)", "0"), 9)
        Assert.Equal(2.0, r.Eval("Round(2,5)", "0"), 9)
    End Sub

    ' KADPP995 Maskenvorgaben lists the chosen user's screen presets; F12 deletes the marked ones
    ' of that user.
    <Fact>
    Public Sub KADPP995_loescht_markierte_Maskenvorgaben_des_gewaehlten_Benutzers()
        TestBenutzer()
        Dim gelistet As New List(Of String)
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "DD_USER").Value = "B01T")
        l.Dann(Sub() Klick(l.Haupt, "B_KAVOR"))
        l.Dann(Sub()
                   For Each r As UltraGridRow In CType(B03Tests.Teil(l.Haupt, "PPANZ"), UltraGrid).Rows
                       gelistet.Add(CStr(r.Cells("KEY").Value))
                       If CStr(r.Cells("KEY").Value) = "KAL350" Then r.Cells("MAR").Value = True
                   Next
                   Klick(l.Haupt, "F12")
               End Sub)
        l.Starte("KADPP995")
        Assert.Equal({"KAL350", "PROANZ"}, gelistet.ToArray)
        Assert.Equal({"PROANZ"}, B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT PROGRAMM FROM KAVOR WHERE BENUTZER = ?", "B01T").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString.Trim).ToArray)
    End Sub

    ' A one-message mail server on this machine: it answers the SMTP dialogue and hands back
    ' what the client sent after DATA; with ablehnen it refuses the recipient.
    Private Shared Function Postfach(ByRef port As Integer, Optional ablehnen As Boolean = False) As Threading.Tasks.Task(Of String)
        Dim server As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        server.Start()
        port = CType(server.LocalEndpoint, Net.IPEndPoint).Port
        Return Threading.Tasks.Task.Run(Function()
                                            Try
                                                Using c = server.AcceptTcpClient(), s = c.GetStream(), r As New IO.StreamReader(s), w As New IO.StreamWriter(s) With {.AutoFlush = True, .NewLine = vbCrLf}
                                                    w.WriteLine("220 b01")
                                                    Dim inhalt As New Text.StringBuilder
                                                    Do
                                                        Dim zeile As String = r.ReadLine()
                                                        If zeile Is Nothing Then Exit Do
                                                        If zeile.ToUpper.StartsWith("DATA") Then
                                                            w.WriteLine("354 weiter")
                                                            zeile = r.ReadLine()
                                                            While zeile IsNot Nothing AndAlso zeile <> "."
                                                                inhalt.AppendLine(zeile)
                                                                zeile = r.ReadLine()
                                                            End While
                                                            w.WriteLine("250 ok")
                                                        ElseIf ablehnen AndAlso zeile.ToUpper.StartsWith("RCPT") Then
                                                            w.WriteLine("550 unbekannt")
                                                        ElseIf zeile.ToUpper.StartsWith("QUIT") Then
                                                            w.WriteLine("221 tschuess")
                                                            Exit Do
                                                        Else
                                                            w.WriteLine("250 ok")
                                                        End If
                                                    Loop
                                                    Return inhalt.ToString
                                                End Using
                                            Finally
                                                server.Stop()
                                            End Try
                                        End Function)
    End Function

    ' AMAIL (mail dispatch, started by name) F8 sends the typed mail with its attachment and the
    ' user's standard text through the SMTP server of the user's mail settings (KAVOR EMAIL), here
    ' one without authentication.
    <Fact>
    Public Sub AMAIL_sendet_die_Mail_ueber_den_Server_der_Benutzereinstellung()
        Dim port As Integer
        Dim post = Postfach(port)
        Dim esc As String = Chr(27)
        Dim anhang As String = IO.Path.Combine(IO.Path.GetTempPath(), "B01 Anhang.txt")
        IO.File.WriteAllText(anhang, "Aufmass")
        Sql(B03Tests.CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'EMAIL' AND BENUTZER = 'IBS'")
        Sql(B03Tests.CnnKAIBS, "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('EMAIL', 'IBS', ?)",
            "ABSENDER_ADRESSE=bau@firma.example" & esc & "ABSENDER_NAME=Bau" & esc & "ABSENDER_SMTP=127.0.0.1" & esc &
            "ABSENDER_PORT=" & port & esc & "ABSENDER_AUTH=F" & esc & "ABSENDER_TEXT=Gruss vom Bau" & esc)
        Try
            Dim l As New B03Tests.Lauf
            l.Dann(Sub()
                       B03Tests.Teil(l.Haupt, "MAIL_AN").Value = "kunde@kunde.example"
                       B03Tests.Teil(l.Haupt, "MAIL_BETREFF").Value = "Rechnung B01"
                       B03Tests.Teil(l.Haupt, "MAIL_ANHANG").Value = anhang
                       Klick(l.Haupt, "F8")
                   End Sub)
            l.Starte("AMAIL")
            Assert.True(post.Wait(20000))
            Dim mail As String = post.Result
            Assert.Contains("kunde@kunde.example", mail)
            Assert.Contains("bau@firma.example", mail)
            Assert.Contains("Subject: Rechnung B01", mail)
            Assert.Contains("Gruss vom Bau", mail)
            Assert.Contains("B01 Anhang.txt", mail)
            Assert.Empty(l.Meldungen)
        Finally
            Sql(B03Tests.CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'EMAIL' AND BENUTZER = 'IBS'")
        End Try
    End Sub

    ' AMAIL's F8 reports a mail that the server refuses.
    <Fact>
    Public Sub AMAIL_meldet_die_abgelehnte_Mail()
        Dim port As Integer
        Dim post = Postfach(port, True)
        Sql(B03Tests.CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'EMAIL' AND BENUTZER = 'IBS'")
        Sql(B03Tests.CnnKAIBS, "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('EMAIL', 'IBS', ?)",
            "ABSENDER_ADRESSE=bau@firma.example" & Chr(27) & "ABSENDER_SMTP=127.0.0.1" & Chr(27) & "ABSENDER_PORT=" & port & Chr(27) & "ABSENDER_AUTH=F" & Chr(27))
        Try
            Dim l As New B03Tests.Lauf
            l.Dann(Sub()
                       B03Tests.Teil(l.Haupt, "MAIL_AN").Value = "weg@kunde.example"
                       B03Tests.Teil(l.Haupt, "MAIL_BETREFF").Value = "Rechnung B01"
                       Klick(l.Haupt, "F8")
                   End Sub)
            l.Starte("AMAIL")
            Assert.Contains(l.Meldungen, Function(m) m.Contains("Fehler beim Senden der eMail!"))
        Finally
            Sql(B03Tests.CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'EMAIL' AND BENUTZER = 'IBS'")
        End Try
    End Sub

    ' AMAIL's F8 without a recipient says so and keeps the mail typed so far open.
    <Fact>
    Public Sub AMAIL_bleibt_ohne_Empfaenger_offen()
        Sql(B03Tests.CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'EMAIL' AND BENUTZER = 'IBS'")
        Sql(B03Tests.CnnKAIBS, "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('EMAIL', 'IBS', ?)", "ABSENDER_SMTP=127.0.0.1" & Chr(27))
        Dim betreff As String = Nothing
        Try
            Dim l As New B03Tests.Lauf
            l.Dann(Sub()
                       B03Tests.Teil(l.Haupt, "MAIL_BETREFF").Value = "Rechnung B01"
                       Klick(l.Haupt, "F8")
                   End Sub)
            l.Dann(Sub() betreff = CStr(B03Tests.Teil(l.Haupt, "MAIL_BETREFF").Value))
            l.Starte("AMAIL")
            Assert.Contains(l.Meldungen, Function(m) m.Contains("keine Empfängeradresse"))
            Assert.Equal("Rechnung B01", betreff)
        Finally
            Sql(B03Tests.CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'EMAIL' AND BENUTZER = 'IBS'")
        End Try
    End Sub

    ' AMAIL's address button takes the recipient from the address chosen in GLADRESSEN (E_MAIL1).
    <Fact>
    Public Sub AMAIL_nimmt_den_Empfaenger_aus_der_gewaehlten_Adresse()
        Sql(B03Tests.CnnDBIBS, "DELETE FROM GLADRES WHERE IDENT = 9103")
        Sql(B03Tests.CnnDBIBS, "INSERT INTO GLADRES (IDENT, FIRMA, NAME1, STATUS, E_MAIL1) VALUES (9103, 1, 'B01 Empfaenger', 'A', 'empfang@kunde.example')")
        Sql(B03Tests.CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'EMAIL' AND BENUTZER = 'IBS'")
        Sql(B03Tests.CnnKAIBS, "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('EMAIL', 'IBS', ?)", "ABSENDER_SMTP=127.0.0.1" & Chr(27))
        Dim empfaenger As String = Nothing
        Try
            Dim l As New B03Tests.Lauf
            l.Dann(Sub() Klick(l.Haupt, "B_ADRESSE"))
            l.Dann(Sub() Klick(l.Offen("GLADRESSEN"), "btnSpeichern"))
            l.Dann(Sub()
                       Dim adressen As Form = l.Offen("GLADRESSEN")
                       Dim grid As UltraGrid = CType(B03Tests.Teil(adressen, "ugAnzeige"), UltraGrid)
                       grid.ActiveRow = grid.Rows.Cast(Of UltraGridRow).First(Function(r) CLng(r.Cells("IDENT").Value) = 9103)
                       Klick(adressen, "btnAdresseZuruek")
                   End Sub)
            l.Dann(Sub() empfaenger = CStr(B03Tests.Teil(l.Haupt, "MAIL_AN").Value))
            l.Starte("AMAIL")
            Assert.Equal("empfang@kunde.example", empfaenger)
        Finally
            Sql(B03Tests.CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'EMAIL' AND BENUTZER = 'IBS'")
        End Try
    End Sub

    ' BIS990 (the information system, KABPR111's menu) shows the help text of a chosen topic from
    ' the info folder of the global settings (INFO); F11 keeps it as the user's RTF file in the
    ' temp folder and hands it to WordPad (the Notepad stand-in, under that name beside BAR.exe).
    <Fact>
    Public Sub BIS990_zeigt_den_Hilfetext_des_gewaehlten_Themas_und_druckt_ihn()
        Dim ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "b01info")
        IO.Directory.CreateDirectory(IO.Path.Combine(ordner, "BIS", "ALG"))
        IO.File.WriteAllText(IO.Path.Combine(ordner, "BIS", "ALG", "Programmfavoriten.rtf"), "{\rtf1\ansi Favoriten anlegen\par}")
        Dim vorher As String = CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = 'GLOBAL' AND BENUTZER = 'ALLE'").Rows(0)(0))
        Sql(B03Tests.CnnKAIBS, "UPDATE KAVOR SET DRVOR = ? WHERE PROGRAMM = 'GLOBAL' AND BENUTZER = 'ALLE'", vorher & "INFO=" & ordner & Chr(27))
        Dim tmp As Object = B03Tests.Glob("TMPDIR")
        IO.File.Delete(IO.Path.Combine(ordner, "BIS_IBS.rtf"))
        Dim gezeigt As String = Nothing, gedruckt As String = Nothing
        Try
            Dim l As New B03Tests.Lauf
            l.Dann(Sub() B03Tests.Glob("TMPDIR") = ordner)
            l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_BIS"), ToolStripMenuItem).PerformClick())
            l.Dann(Sub()
                       Dim bis As Form = l.Offen("BIS990")
                       Dim tv As TreeView = CType(B03Tests.Teil(bis, "TV"), TreeView)
                       For Each n As TreeNode In tv.Nodes
                           For Each k As TreeNode In n.Nodes
                               If k.Text = "Programmfavoriten" Then tv.SelectedNode = k
                           Next
                       Next
                       gezeigt = CType(B03Tests.Teil(bis, "RTB"), RichTextBox).Text
                       Klick(bis, "F11")
                       ' KABPR111 clears the user's temporary files when it closes.
                       gedruckt = IO.File.ReadAllText(IO.Path.Combine(ordner, "BIS_IBS.rtf"))
                       bis.Close()
                   End Sub)
            l.Starte("KABPR111")
            Assert.Equal("Favoriten anlegen", gezeigt.Trim)
            Assert.Contains("Favoriten anlegen", gedruckt)
            Assert.Empty(l.Meldungen)
        Finally
            Sql(B03Tests.CnnKAIBS, "UPDATE KAVOR SET DRVOR = ? WHERE PROGRAMM = 'GLOBAL' AND BENUTZER = 'ALLE'", vorher)
            B03Tests.Glob("TMPDIR") = tmp
        End Try
    End Sub

    ' TP001 (test panel, KABPR111's menu) F8 turns the Base64 text into an image and keeps it as
    ' JPEG in the temp folder.
    <Fact>
    Public Sub TP001_macht_aus_Base64_ein_JPEG()
        Dim ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "b01tp" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(ordner)
        Dim base64 As String
        Using bild As New Drawing.Bitmap(7, 5), m As New IO.MemoryStream
            bild.Save(m, Drawing.Imaging.ImageFormat.Png)
            base64 = Convert.ToBase64String(m.ToArray)
        End Using
        Dim tmp As Object = B03Tests.Glob("TMPDIR")
        Try
            Using boxen As New Timer With {.Interval = 200}
                AddHandler boxen.Tick, Sub()
                                           For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                               box.DialogResult = DialogResult.OK
                                           Next
                                       End Sub
                boxen.Start()
                Dim l As New B03Tests.Lauf
                ' After the start, whose LADE_GLOBAL sets the temp folder of the global settings.
                l.Dann(Sub() B03Tests.Glob("TMPDIR") = ordner)
                l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_TP001"), ToolStripMenuItem).PerformClick())
                l.Dann(Sub()
                           Dim tp As Form = l.Offen("TP001")
                           CType(B03Tests.Teil(tp, "RichTextBox1"), RichTextBox).Text = base64
                           Klick(tp, "F8")
                       End Sub)
                l.Dann(Sub() l.Offen("TP001").Close())
                l.Starte("KABPR111")
            End Using
            ' The file name as the code writes it (GDI+ under Mono takes the backslash as it is).
            Using bild As New Drawing.Bitmap(ordner & "\bild1.jpg")
                Assert.Equal(Drawing.Imaging.ImageFormat.Jpeg.Guid, bild.RawFormat.Guid)
                Assert.Equal(New Drawing.Size(7, 5), bild.Size)
            End Using
        Finally
            B03Tests.Glob("TMPDIR") = tmp
        End Try
    End Sub

    ' KAS113_LSHIFT turns the sort key back into the printed number with the levels of the
    ' project (zero-padded to their width); the index follows only a position.
    <Fact>
    Public Sub Printed_position_number_comes_back_from_the_key()
        Dim h5 As String = "", h4 As String = "", h3 As String = "", h2 As String = "", h1 As String = "", hp As String = "", hi As String = "", droz As String = ""
        BAR.KAS113.KAS113_LSHIFT("   :   :   :  1:  3:      12:A", 0, 0, 0, 2, 2, 4, 1, h5, h4, h3, h2, h1, hp, hi, droz)
        Assert.Equal("01.03.0012 A", droz)
        Assert.Equal("0012", hp)
        BAR.KAS113.KAS113_LSHIFT("   :   :   :  1:  3:        :A", 0, 0, 0, 2, 2, 4, 1, h5, h4, h3, h2, h1, hp, hi, droz)
        Assert.Equal("01.03", droz)
    End Sub

    ' KASOUT.OUTMAIL, as KABPR111's appointment button (B_ICS) calls it: the mail of the current
    ' project's submission (made current with F4) carries the calendar file and goes to Outlook
    ' for review.
    <Fact>
    Public Sub Submissionstermin_geht_als_Kalenderdatei_in_die_Mail()
        Dim ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "b01mail" & Guid.NewGuid.ToString("N"))
        Environment.SetEnvironmentVariable("OUTLOOK_STANDIN_DIR", ordner)
        B03Tests.Anmelden()
        Dim projekt As DataTable = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT PROJEKT FROM KAUSER WHERE BENUTZER = 'IBS'")
        Dim global_nr As Object = B03Tests.Glob("PROJEKT_NR")
        Try
            Dim l As New B03Tests.Lauf
            l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B03T")
            l.Dann(Sub() Klick(l.Haupt, "F4"))
            l.Dann(Sub()
                       B03Tests.Teil(l.Haupt, "SUBMISSION").Value = New Date(2099, 3, 4)
                       B03Tests.Teil(l.Haupt, "UHRZEIT").Value = New Date(2099, 3, 4, 10, 30, 0)
                       Klick(l.Haupt, "B_ICS")
                   End Sub)
            l.Starte("KABPR111")
            Dim mails As String() = IO.Directory.GetFiles(ordner, "*.eml")
            Assert.Single(mails)
            Dim mail As String = IO.File.ReadAllText(mails(0))
            Assert.Contains("SUMMARY:Submission: B03T - Musterprojekt B03", mail)
            Assert.Contains("DTSTART:20990304T103000", mail)
            Assert.Contains("Termin_IBS_", mail)
        Finally
            Environment.SetEnvironmentVariable("OUTLOOK_STANDIN_DIR", Nothing)
            If IO.Directory.Exists(ordner) Then IO.Directory.Delete(ordner, True)
            If projekt.Rows.Count = 0 Then
                Sql(B03Tests.CnnKAIBS, "DELETE FROM KAUSER WHERE BENUTZER = 'IBS'")
            Else
                Sql(B03Tests.CnnKAIBS, "UPDATE KAUSER SET PROJEKT = ? WHERE BENUTZER = 'IBS'", projekt.Rows(0)(0))
            End If
            B03Tests.Glob("PROJEKT_NR") = global_nr
        End Try
    End Sub

    ' BAR_Subs.SUCHEN, the search field of the look-up screens: every word must occur in the ALL
    ' column (anywhere, or at the start with _art), runs of blanks count once, quotes are kept.
    <Fact>
    Public Sub Suchfeld_verlangt_jedes_Wort()
        Dim t As New DataTable
        t.Columns.Add("ALL", GetType(String))
        For Each z As String In {"Beton Stahl C25", "Stahlbeton", "Holz", "O'Neill Stahl"}
            t.Rows.Add(z)
        Next
        Dim dv As New DataView(t)
        Dim treffer As Func(Of String()) = Function() dv.Cast(Of DataRowView).Select(Function(r) CStr(r("ALL"))).ToArray
        BAR.BAR_Subs.SUCHEN(dv, "stahl  beton", False)
        Assert.Equal({"Beton Stahl C25", "Stahlbeton"}, treffer())
        BAR.BAR_Subs.SUCHEN(dv, "Sta", True)
        Assert.Equal({"Stahlbeton"}, treffer())
        BAR.BAR_Subs.SUCHEN(dv, "o'neill", False)
        Assert.Equal({"O'Neill Stahl"}, treffer())
        BAR.BAR_Subs.SUCHEN(dv, "", False)
        Assert.Equal(4, dv.Count)
    End Sub

    ' BAR_Subs.PDF_Anzeige("A"), as the screens show a PDF they made: the user's viewer gets the
    ' file as one argument, with .PDF added where the name has none.
    <Fact>
    Public Sub PDF_geht_als_ein_Argument_an_den_Anzeiger_des_Benutzers()
        Dim ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "b01pdf")
        IO.Directory.CreateDirectory(ordner)
        Dim aufruf As String = IO.Path.Combine(ordner, "aufruf.txt")
        IO.File.Delete(aufruf)
        Dim anzeiger As String = IO.Path.Combine(ordner, "pdfviewer.exe")
        IO.File.WriteAllText(anzeiger, "#!/bin/sh" & vbLf & "printf '%s|' ""$@"" > '" & aufruf & "'" & vbLf)
        Process.Start("chmod", "+x " & anzeiger).WaitForExit()
        Dim vorher As Object = B03Tests.Glob("PDFVIEWER_USER")
        B03Tests.Glob("PDFVIEWER_USER") = anzeiger
        Try
            BAR.BAR_Subs.PDF_Anzeige("A", IO.Path.Combine(ordner, "Angebot 1"))
            Dim ende As Date = Now.AddSeconds(10)
            While Not IO.File.Exists(aufruf) AndAlso Now < ende
                Threading.Thread.Sleep(100)
            End While
            Threading.Thread.Sleep(200)
            Assert.Equal(IO.Path.Combine(ordner, "Angebot 1.PDF") & "|", IO.File.ReadAllText(aufruf))
        Finally
            B03Tests.Glob("PDFVIEWER_USER") = vorher
        End Try
    End Sub

    ' iBSFirmenWechsel.FirmenWechsel_BenutzerFirma (iBSMENU's company choice) takes the company's
    ' name, and admin rights from the user's level (7 and up) in that company.
    <Fact>
    Public Sub Firmenwechsel_nimmt_Firmenname_und_Adminrecht_aus_der_Stufe()
        TestBenutzer()
        B03Tests.Anmelden()
        Dim app As New BAR.AppVariable
        Dim admin As Boolean = app.ADMINISTRATOR, menue As String = app.MENNAME, name As String = BAR.AppVariable.BEZ_FIRMA
        Try
            app.BENUTZER = "B01T"
            BAR.iBSFirmenWechsel.FirmenWechsel_BenutzerFirma()
            Assert.Equal("Probebau GmbH", BAR.AppVariable.BEZ_FIRMA)
            Assert.True(app.ADMINISTRATOR)
            Sql(B03Tests.CnnDBIBS, "UPDATE ADFAUSER SET USERLEVEL = 6 WHERE BENUTZER = 'B01T'")
            BAR.iBSFirmenWechsel.FirmenWechsel_BenutzerFirma()
            Assert.False(app.ADMINISTRATOR)
        Finally
            app.BENUTZER = "IBS"
            app.ADMINISTRATOR = admin
            app.MENNAME = menue
            BAR.AppVariable.BEZ_FIRMA = name
        End Try
    End Sub

    ' ASKDAT (the date range of KABPR111's project export by submission date): only the projects
    ' whose submission lies in the range go into the exported Excel list.
    <Fact>
    Public Sub Datumsbereich_grenzt_den_Projektexport_ein()
        For Each p As Object() In {New Object() {"B01A", New Date(2099, 5, 10)}, New Object() {"B01B", New Date(2099, 8, 1)}}
            Sql(B03Tests.CnnKAIBS, "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = ?", p(0))
            Sql(B03Tests.CnnKAIBS, "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, SUBMISSION) VALUES (1, ?, 'B01 Export', ?)", p(0), p(1))
        Next
        Dim ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "b01ex") & "/"
        IO.Directory.CreateDirectory(ordner)
        IO.File.Delete(ordner & "IBS.xls")
        Dim tmp As Object = B03Tests.Glob("TMPDIR")
        Dim gezeigt As New List(Of String), exportiert As New List(Of String)
        Try
            Dim l As New B03Tests.Lauf
            l.Dann(Sub()
                       B03Tests.Glob("TMPDIR") = ordner
                       CType(B03Tests.Teil(l.Haupt, "tsm_EX_PRO_SUBMIS"), ToolStripMenuItem).Checked = True
                       CType(B03Tests.Teil(l.Haupt, "tsm_EXART_PDF"), ToolStripMenuItem).Checked = False
                       CType(B03Tests.Teil(l.Haupt, "tsc_STATUS"), ToolStripComboBox).Text = "-"
                       CType(B03Tests.Teil(l.Haupt, "tsm_EX_PRO"), ToolStripMenuItem).PerformClick()
                   End Sub)
            l.Dann(Sub()
                       Dim dialog As Form = l.Offen("ASKDAT")
                       B03Tests.Teil(dialog, "DATUM_VON").Value = New Date(2099, 5, 1)
                       B03Tests.Teil(dialog, "DATUM_BIS").Value = New Date(2099, 6, 30)
                       Klick(dialog, "F8")
                   End Sub)
            l.Dann(Sub()
                       For Each r As UltraGridRow In CType(B03Tests.Teil(l.Haupt, "PRAUS"), UltraGrid).Rows
                           gezeigt.Add(CStr(r.Cells("NUMMER").Value))
                       Next
                       ' KABPR111 clears the user's temporary files when it closes.
                       Dim blatt = Infragistics.Documents.Excel.Workbook.Load(ordner & "IBS.xls").Worksheets(0)
                       For z As Integer = 1 To 3
                           exportiert.Add(CStr(blatt.Rows(z).Cells(0).Value))
                       Next
                   End Sub)
            l.Starte("KABPR111")
            Assert.Equal({"B01A"}, gezeigt.ToArray)
            Assert.Equal({"B01A", Nothing, Nothing}, exportiert.ToArray)
        Finally
            B03Tests.Glob("TMPDIR") = tmp
        End Try
    End Sub

    ' KABPR111's address export (Funktionen > Export > Adressen > Alle Adressen) writes the
    ' addresses to TMPDIR\<user>.xls, TMPDIR ending in "\" as the program forms it, and hands that
    ' file to Excel (here one in the working folder that notes the file it is given).
    <Fact>
    Public Sub Adressexport_gibt_Excel_die_geschriebene_Datei()
        Sql(B03Tests.CnnDBIBS, "DELETE FROM GLADRES WHERE IDENT IN (9101, 9102)")
        Sql(B03Tests.CnnDBIBS, "INSERT INTO GLADRES (IDENT, NAME1) VALUES (9101, 'Gemeinde Talheim'), (9102, 'Bauamt Nord')")
        Dim ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "b01ad")
        IO.Directory.CreateDirectory(ordner)
        IO.File.Delete(ordner & "/excel.txt")
        IO.File.WriteAllText(ordner & "/excel.exe", "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > " & ordner & "/excel.txt" & vbLf)
        Process.Start("chmod", "+x " & ordner & "/excel.exe").WaitForExit()
        Dim tmp As Object = B03Tests.Glob("TMPDIR"), bin As String = Environment.CurrentDirectory
        Try
            Dim l As New B03Tests.Lauf
            l.Dann(Sub()
                       B03Tests.Glob("TMPDIR") = ordner & "\"
                       CType(B03Tests.Teil(l.Haupt, "tsm_EXART_PDF"), ToolStripMenuItem).Checked = False
                       Environment.CurrentDirectory = ordner
                       CType(B03Tests.Teil(l.Haupt, "tsm_AD_ALL"), ToolStripMenuItem).PerformClick()
                       Environment.CurrentDirectory = bin
                   End Sub)
            l.Starte("KABPR111")
        Finally
            Environment.CurrentDirectory = bin
            B03Tests.Glob("TMPDIR") = tmp
        End Try
        For i As Integer = 1 To 50
            If IO.File.Exists(ordner & "/excel.txt") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal(ordner & "/IBS.xls", IO.File.ReadAllText(ordner & "/excel.txt").Replace("\", "/"))
    End Sub

    ' KABPR111's project export with no status chosen and a calculator filter: the first query is
    ' bound with an empty status (one STATUS value, not two), the retry without a status finds the
    ' calculator's project, and each exported row carries the project's own status.
    <Fact>
    Public Sub Projektexport_ohne_Status_zeigt_den_Status_jedes_Projekts()
        Sql(B03Tests.CnnKAIBS, "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B01K'")
        Sql(B03Tests.CnnKAIBS, "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, STATUS, KALKULATOR) VALUES (1, 'B01K', 'B01 Export', '3', 'kalkmann')")
        Dim ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "b01kl") & "/"
        IO.Directory.CreateDirectory(ordner)
        Dim tmp As Object = B03Tests.Glob("TMPDIR")
        Dim gezeigt As New List(Of String)
        Try
            Dim l As New B03Tests.Lauf
            l.Dann(Sub()
                       B03Tests.Glob("TMPDIR") = ordner
                       CType(B03Tests.Teil(l.Haupt, "tsm_EX_PRO_SUBMIS"), ToolStripMenuItem).Checked = False
                       CType(B03Tests.Teil(l.Haupt, "tsm_EXART_PDF"), ToolStripMenuItem).Checked = False
                       CType(B03Tests.Teil(l.Haupt, "tsc_STATUS"), ToolStripComboBox).Text = ""
                       CType(B03Tests.Teil(l.Haupt, "tstb_KL"), ToolStripTextBox).Text = "kalkm"
                       CType(B03Tests.Teil(l.Haupt, "tsm_EX_PRO"), ToolStripMenuItem).PerformClick()
                   End Sub)
            l.Dann(Sub()
                       For Each r As UltraGridRow In CType(B03Tests.Teil(l.Haupt, "PRAUS"), UltraGrid).Rows
                           gezeigt.Add(CStr(r.Cells("NUMMER").Value) & "/" & CStr(r.Cells("STATUS").Value))
                       Next
                   End Sub)
            l.Starte("KABPR111")
            Assert.Equal({"B01K/3"}, gezeigt.ToArray)
        Finally
            B03Tests.Glob("TMPDIR") = tmp
        End Try
    End Sub

    ' KABRK300 (Allgemeinfaktura, from KABPR111's menu on project B0708): after F3, an address
    ' number typed into the client's name field and left loads the address; of three postal
    ' lines the last, "D53111 Bonn", gives country, postcode and town.
    <Fact>
    Public Sub Faktura_liest_die_Postleitzahl_aus_der_dritten_Postzeile()
        Sql(B03Tests.CnnDBIBS, "DELETE FROM GLADRES WHERE IDENT = 9104")
        Sql(B03Tests.CnnDBIBS, "DELETE FROM GLADPOST WHERE IDENT = 9104")
        Sql(B03Tests.CnnDBIBS, "INSERT INTO GLADRES (IDENT, FIRMA, NAME1) VALUES (9104, 1, 'B01 Kunde')")
        Sql(B03Tests.CnnDBIBS, "INSERT INTO GLADPOST (IDENT, ZL, TEXT) VALUES (9104, '1', 'B01 Kunde GmbH'), (9104, '2', 'Hauptstr. 1'), (9104, '3', 'D53111 Bonn')")
        Dim anschrift As String = Nothing
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B0708")
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABRK300"))
        l.Dann(Sub() Klick(l.Offen("KABRK300"), "F3"))
        l.Dann(Sub()
                   Dim rk As Form = l.Offen("KABRK300")
                   B03Tests.Teil(rk, "AG_NAME1").Value = "9104"
                   GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(B03Tests.Teil(rk, "AG_NAME1"), {EventArgs.Empty})
                   anschrift = String.Join("/", {"AG_LKZ", "AG_PLZ", "AG_ORT"}.Select(Function(f) CStr(B03Tests.Teil(rk, f).Value)))
               End Sub)
        ' The address screen that the read opens (B_ERW) closes first.
        l.Dann(Sub() l.Offen("KABAD300").Close())
        l.Dann(Sub() l.Offen("KABRK300").Close())
        l.Starte("KABPR111")
        Assert.Equal("D/53111/Bonn", anschrift)
    End Sub

    ' KADPP995 Planer fills the empty planer of the company's projects from their second
    ' client's address; a project of the same number in another company stays untouched.
    <Fact>
    Public Sub KADPP995_Planer_ergaenzt_nur_Projekte_der_eigenen_Firma()
        Sql(B03Tests.CnnDBIBS, "DELETE FROM GLADRES WHERE IDENT = 9103")
        Sql(B03Tests.CnnDBIBS, "INSERT INTO GLADRES (IDENT, FIRMA, NAME1) VALUES (9103, 1, 'B01 Planer')")
        Sql(B03Tests.CnnKAIBS, "DELETE FROM KABPRO WHERE NUMMER = 'B01P'")
        Sql(B03Tests.CnnKAIBS, "INSERT INTO KABPRO (FIRMA, NUMMER, BAUHERR2) VALUES (1, 'B01P', 9103)")
        Sql(B03Tests.CnnKAIBS, "INSERT INTO KABPRO (FIRMA, NUMMER) VALUES (2, 'B01P')")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() Klick(l.Haupt, "B_PLANER"))
        l.Starte("KADPP995")
        Assert.Equal({"1 B01 Planer", "2 "}, B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT FIRMA, PLANER FROM KABPRO WHERE NUMMER = 'B01P' ORDER BY FIRMA").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & " " & r(1).ToString.Trim).ToArray)
    End Sub

    ' KADPP995 Stammdaten copies the source company's trades into the target company; one that
    ' the target already holds is logged as not created, and the rest are still copied.
    <Fact>
    Public Sub KADPP995_Stammdaten_kopiert_nach_einem_abgelehnten_Satz_weiter()
        Sql(B03Tests.CnnKAIBS, "DELETE FROM KASGEW WHERE FIRMA = 7 OR (FIRMA = 1 AND NUMMER = 'B2')")
        Sql(B03Tests.CnnKAIBS, "INSERT INTO KASGEW (FIRMA, TYP, NUMMER, BEZ1) VALUES (1, 'P', 'B2', 'B01 Ausbau')")
        Sql(B03Tests.CnnKAIBS, "INSERT INTO KASGEW (FIRMA, TYP, NUMMER, BEZ1) VALUES (7, 'P', '01', 'B01 alt')")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "QFIRMA").Value = 1
                   B03Tests.Teil(l.Haupt, "ZFIRMA").Value = 7
                   Klick(l.Haupt, "B_STAMM")
               End Sub)
        l.Starte("KADPP995")
        Assert.Equal({"01", "B2"}, B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT NUMMER FROM KASGEW WHERE FIRMA = 7 ORDER BY NUMMER").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString.Trim).ToArray)
    End Sub

    ' KADGL920's F8 whose save fails (the GLOBAL row of all users gone since the screen opened)
    ' reports the error and does not say the global data was saved.
    <Fact>
    Public Sub KADGL920_F8_meldet_ohne_Globalzeile_nicht_gespeichert()
        Dim l As New B03Tests.Lauf
        Dim vorher As DataTable = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = 'GLOBAL' AND BENUTZER = 'ALLE'")
        Try
            l.Dann(Sub()
                       Sql(B03Tests.CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'GLOBAL' AND BENUTZER = 'ALLE'")
                       Klick(l.Haupt, "F8")
                   End Sub)
            l.Starte("KADGL920")
            Assert.NotEmpty(l.Fehler)
            Assert.DoesNotContain(l.Meldungen, Function(m) m.Contains("Globaldaten wurden gespeichert"))
        Finally
            Sql(B03Tests.CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'GLOBAL' AND BENUTZER = 'ALLE'")
            If vorher.Rows.Count > 0 Then Sql(B03Tests.CnnKAIBS, "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('GLOBAL', 'ALLE', ?)", vorher.Rows(0)(0))
        End Try
    End Sub

End Class
