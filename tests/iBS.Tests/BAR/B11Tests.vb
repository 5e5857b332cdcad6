Imports System.Data.Odbc
Imports System.Reflection
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

' BAR chunk B11: the master data screens (KAS*), on the sample database.
Public Class B11Tests

    Private Const CnnKAIBS As String = "uid=KAIBS;dsn=KAIBS;pwd=ibs"

    Private Shared Function Artikel(cmd As OdbcCommand, katalog As String) As Integer
        cmd.CommandText = "SELECT COUNT(*) FROM KASMAT WHERE FIRMA = 1 AND KATALOG = ?"
        cmd.Parameters.Clear()
        cmd.Parameters.Add("KATALOG", OdbcType.Char).Value = katalog
        Return CInt(cmd.ExecuteScalar())
    End Function

    ' KASKT015 deleting a material catalogue: L_MA_PRUEF counts its articles for the question,
    ' L_MA_LOESCH removes the articles of the catalogue shown (row 0 of dtKASKAT) and no other.
    <Fact>
    Public Sub Deleting_a_catalogue_removes_its_articles_only()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KASMAT WHERE FIRMA = 1 AND KATALOG IN ('B11K1', 'B11K2')", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
            For Each r In {({"B11K1", "1"}), ({"B11K1", "2"}), ({"B11K2", "1"})}
                cmd.CommandText = "INSERT INTO KASMAT (FIRMA, KATALOG, NUMMER) VALUES (1, ?, ?)"
                cmd.Parameters.Clear()
                cmd.Parameters.Add("KATALOG", OdbcType.Char).Value = r(0)
                cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = r(1)
                cmd.ExecuteNonQuery()
            Next
            BAR.BAR_Global.MA_FIRMA = 1

            Using frm As New BAR.KASKT015
                Dim t As Type = GetType(BAR.KASKT015)
                Const F As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
                t.GetField("cnnPGMKAIBS", F).SetValue(frm, cnn)
                Dim kat As New DataTable
                kat.Columns.Add("NUMMER", GetType(String))
                kat.Rows.Add("B11K1")
                t.GetField("dtKASKAT", F).SetValue(frm, kat)

                t.GetMethod("L_MA_PRUEF", F).Invoke(frm, New Object() {"B11K1"})
                Assert.Equal(2, t.GetField("anz_kat", F).GetValue(frm))

                t.GetMethod("L_MA_LOESCH", F).Invoke(frm, Nothing)
            End Using
            Assert.Equal(0, Artikel(cmd, "B11K1"))
            Assert.Equal(1, Artikel(cmd, "B11K2"))
        End Using
    End Sub

    Private Shared Sub Taste(ctl As Object, k As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {New KeyEventArgs(k)})
    End Sub

    Private Shared Sub Klick(frm As Object, name As String)
        Dim b As Object = B03Tests.Teil(frm, name)
        b.GetType().GetMethod("PerformClick").Invoke(b, Nothing)
    End Sub

    ' KASKA010 (cost types), opened from KABPR111's menu: a new number entered with Enter makes
    ' the cost type, F8 saves the factors with the total factor BFAK (their product) and BFAK_K
    ' (without WUG), and F12 deletes it once the question is answered with "Kostenart löschen".
    <Fact>
    Public Sub KASKA010_new_cost_type_is_saved_with_its_total_factor_and_deleted()
        Dim l As New B03Tests.Lauf
        Dim gespeichert As DataTable = Nothing
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KASKOA WHERE FIRMA = 1 AND NUMMER = 'B11T'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
        End Using
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASKA010"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KASKA010")
                   B03Tests.Teil(f, "H_NUMMER").Value = "B11T"
                   Taste(B03Tests.Teil(f, "H_NUMMER"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KASKA010")
                   B03Tests.Teil(f, "BEZ").Value = "Lohn B11"
                   For Each w In {({"KFAK", 1D}), ({"ZFAK", 1.5D}), ({"BGK", 1.1D}), ({"AGK", 1.05D}), ({"WUG", 1.08D})}
                       B03Tests.Teil(f, CStr(w(0))).Value = w(1)
                   Next
                   Klick(f, "F8")
               End Sub)
        l.Dann(Sub()
                   gespeichert = B03Tests.Abfrage(CnnKAIBS, "SELECT BEZ, BFAK, BFAK_K FROM KASKOA WHERE FIRMA = 1 AND NUMMER = ?", "B11T")
                   l.Antwort = "F2"
                   Klick(l.Offen("KASKA010"), "F12")
               End Sub)
        l.Dann(Sub() l.Offen("KASKA010").Close())
        l.Starte("KABPR111")
        Assert.Equal("Lohn B11", CStr(gespeichert.Rows(0)("BEZ")))
        Assert.Equal(1.8711D, CDec(gespeichert.Rows(0)("BFAK")))
        Assert.Equal(1.7325D, CDec(gespeichert.Rows(0)("BFAK_K")))
        Assert.Equal(0, B03Tests.Abfrage(CnnKAIBS, "SELECT NUMMER FROM KASKOA WHERE FIRMA = 1 AND NUMMER = ?", "B11T").Rows.Count)
    End Sub

    ' KASST007 (project states), opened from KABPR111's menu: F12 (after F8 has saved the state
    ' shown) refuses to delete a state that a project still has, and deletes it once no project
    ' has it.
    <Fact>
    Public Sub KASST007_state_in_use_is_not_deleted()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KASPST WHERE FIRMA = 1 AND STATUS = 'Q'", cnn)
            cnn.Open()
            For Each befehl In {"DELETE FROM KASPST WHERE FIRMA = 1 AND STATUS = 'Q'", "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B11P'",
                                "INSERT INTO KASPST (FIRMA, STATUS, BEZEICHNUNG) VALUES (1, 'Q', 'Ruhend')",
                                "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, STATUS) VALUES (1, 'B11P', 'Ruhendes Projekt', 'Q')"}
                cmd.CommandText = befehl
                cmd.ExecuteNonQuery()
            Next
        End Using
        Dim l As New B03Tests.Lauf
        Dim nachErstem As Integer = -1
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASST007"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASST007"), "H_NUMMER").Value = "Q"
                   Taste(B03Tests.Teil(l.Offen("KASST007"), "H_NUMMER"), Keys.Return)
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KASST007"), "F8"))
        l.Dann(Sub() Klick(l.Offen("KASST007"), "F12"))
        l.Dann(Sub()
                   nachErstem = B03Tests.Abfrage(CnnKAIBS, "SELECT STATUS FROM KASPST WHERE FIRMA = 1 AND STATUS = ?", "Q").Rows.Count
                   Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("UPDATE KABPRO SET STATUS = NULL WHERE FIRMA = 1 AND NUMMER = 'B11P'", cnn)
                       cnn.Open()
                       cmd.ExecuteNonQuery()
                   End Using
                   B03Tests.Teil(l.Offen("KASST007"), "H_NUMMER").Value = "Q"
                   Taste(B03Tests.Teil(l.Offen("KASST007"), "H_NUMMER"), Keys.Return)
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KASST007"), "F8"))
        l.Dann(Sub()
                   l.Antwort = "F2"
                   Klick(l.Offen("KASST007"), "F12")
               End Sub)
        l.Dann(Sub() l.Offen("KASST007").Close())
        l.Starte("KABPR111")
        Assert.Equal(1, nachErstem)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("'1' Projekte mit diesem Status"))
        Assert.Equal(0, B03Tests.Abfrage(CnnKAIBS, "SELECT STATUS FROM KASPST WHERE FIRMA = 1 AND STATUS = ?", "Q").Rows.Count)
    End Sub

    ' KASST007 (project states) on an empty state table, as the sample has it: a new state typed
    ' with Enter puts the cursor into its description; what is typed there is saved with F8.
    <Fact>
    Public Sub KASST007_new_state_gets_the_description_typed_after_Enter()
        Ausfuehren("DELETE FROM KASPST WHERE FIRMA = 1")
        Dim l As New B03Tests.Lauf
        Dim fokus As Boolean
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASST007"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASST007"), "H_NUMMER").Value = "A"
                   Taste(B03Tests.Teil(l.Offen("KASST007"), "H_NUMMER"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KASST007")
                   fokus = CType(B03Tests.Teil(f, "BEZEICHNUNG"), Control).ContainsFocus
                   B03Tests.Teil(f, "BEZEICHNUNG").Value = "Angebot"
                   Klick(f, "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KASST007").Close())
        l.Starte("KABPR111")
        Assert.Empty(l.Fehler)
        Assert.True(fokus)
        Assert.Equal("Angebot", CStr(B03Tests.Abfrage(CnnKAIBS, "SELECT BEZEICHNUNG FROM KASPST WHERE FIRMA = 1 AND STATUS = 'A'").Rows(0)(0)))
    End Sub

    ' KASEU020 (Excel import), opened from the material screen KASMA020: each column copied from
    ' the sheet is pasted by a click on its grid header (NR, KT, ME, EP), and F8 writes one article
    ' per row into the chosen catalogue with its unit and price. (One row: the grid stand-in sorts
    ' on a header click that the screen sorts itself, which reorders several pasted rows.)
    <Fact>
    Public Sub KASEU020_imports_the_pasted_articles_into_the_catalogue()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KASMAT WHERE FIRMA = 1 AND KATALOG = 'B11E'", cnn)
            cnn.Open()
            For Each befehl In {"DELETE FROM KASMAT WHERE FIRMA = 1 AND KATALOG = 'B11E'", "DELETE FROM KASKAT WHERE FIRMA = 1 AND NUMMER = 'B11E'",
                                "INSERT INTO KASKAT (FIRMA, NUMMER, TYP, BEZ) VALUES (1, 'B11E', 'M', 'Importkatalog')",
                                "UPDATE KAUSER SET KATALOG = 'B11E' WHERE BENUTZER = 'IBS'"}
                cmd.CommandText = befehl
                cmd.ExecuteNonQuery()
            Next
        End Using
        Dim l As New B03Tests.Lauf
        Dim kopf = Sub(spalte As String, werte As String)
                       Clipboard.SetText(werte)
                       Dim grid As UltraGrid = CType(B03Tests.Teil(l.Offen("KASEU020"), "EXANZ"), UltraGrid)
                       GetType(UltraGridColumn).GetMethod("ToggleSortFromHeader", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid.DisplayLayout.Bands(0).Columns(spalte), {False})
                   End Sub
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASMA020"))
        l.Dann(Sub() Klick(l.Offen("KASMA020"), "tsm_KASEU020"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASEU020"), "DD_KT").Value = "B11E"
                   kopf("NR", "A-100")
               End Sub)
        l.Dann(Sub() kopf("KT", "Mörtel"))
        l.Dann(Sub() kopf("ME", "kg"))
        l.Dann(Sub() kopf("EP", "3,10"))
        l.Dann(Sub() Klick(l.Offen("KASEU020"), "F8"))
        l.Dann(Sub() l.Offen("KASEU020").Close())
        l.Dann(Sub() l.Offen("KASMA020").Close())
        l.Starte("KABPR111")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("UPDATE KAUSER SET KATALOG = NULL WHERE BENUTZER = 'IBS'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
        End Using
        Dim artikel As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT NUMMER, KBEZ, ME, KPREIS FROM KASMAT WHERE FIRMA = 1 AND KATALOG = ? ORDER BY NUMMER", "B11E")
        Assert.Equal(1, artikel.Rows.Count)
        Assert.Equal("A-100", CStr(artikel.Rows(0)("NUMMER")))
        Assert.Equal("Mörtel", CStr(artikel.Rows(0)("KBEZ")))
        Assert.Equal("kg", CStr(artikel.Rows(0)("ME")))
        Assert.Equal(3.1D, CDec(artikel.Rows(0)("KPREIS")))
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Es wurden '1' Artikel eingelesen."))
    End Sub

    ' KASEU020: the direct import (NEU_DIREKT) takes a workbook whose name ends in capitals and
    ' writes its rows into the catalogue.
    <Fact>
    Public Sub KASEU020_imports_a_workbook_named_in_capitals()
        Ausfuehren("DELETE FROM KASMAT WHERE FIRMA = 1 AND KATALOG = 'B11E'", "DELETE FROM KASKAT WHERE FIRMA = 1 AND NUMMER = 'B11E'",
                   "INSERT INTO KASKAT (FIRMA, NUMMER, TYP, BEZ) VALUES (1, 'B11E', 'M', 'Importkatalog')",
                   "UPDATE KAUSER SET KATALOG = 'B11E' WHERE BENUTZER = 'IBS'")
        Dim datei = IO.Path.Combine(IO.Path.GetTempPath(), "B11_IMPORT.XLSX")
        B02Tests.Mappe(datei, New String()() {New String() {"X-1", "Kies"}})
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASMA020"))
        l.Dann(Sub() Klick(l.Offen("KASMA020"), "tsm_KASEU020"))
        l.Dann(Sub() Klick(l.Offen("KASEU020"), "NEU_DIREKT"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KASEU020")
                   For Each w In {({"DD_KT", "B11E"}), ({"NEU_EIN", datei}), ({"NEU_SP1", "A"}), ({"NEU_SP2", "B"}), ({"NEU_ZVON", "1"}), ({"NEU_ZBIS", "1"})}
                       B03Tests.Teil(f, w(0)).Value = w(1)
                   Next
                   Klick(f, "NEU_OK")
               End Sub)
        l.Dann(Sub() l.Offen("KASEU020").Close())
        l.Dann(Sub() l.Offen("KASMA020").Close())
        l.Starte("KABPR111")
        Ausfuehren("UPDATE KAUSER SET KATALOG = NULL WHERE BENUTZER = 'IBS'")
        Assert.Equal("Kies", CStr(B03Tests.Abfrage(CnnKAIBS, "SELECT KBEZ FROM KASMAT WHERE FIRMA = 1 AND KATALOG = ? AND NUMMER = 'X-1'", "B11E").Rows(0)(0)))
    End Sub

    ' KASEU020: a column copied from a spreadsheet ends with a line break, and its text may begin
    ' with a bracket; pasted into the one row, the text stays whole and is imported so.
    <Fact>
    Public Sub KASEU020_pasted_spreadsheet_text_keeps_its_first_character_and_its_row()
        Ausfuehren("DELETE FROM KASMAT WHERE FIRMA = 1 AND KATALOG = 'B11E'", "DELETE FROM KASKAT WHERE FIRMA = 1 AND NUMMER = 'B11E'",
                   "INSERT INTO KASKAT (FIRMA, NUMMER, TYP, BEZ) VALUES (1, 'B11E', 'M', 'Importkatalog')",
                   "UPDATE KAUSER SET KATALOG = 'B11E' WHERE BENUTZER = 'IBS'")
        Dim l As New B03Tests.Lauf
        Dim kopf = Sub(spalte As String, werte As String)
                       Clipboard.SetText(werte)
                       Dim grid As UltraGrid = CType(B03Tests.Teil(l.Offen("KASEU020"), "EXANZ"), UltraGrid)
                       GetType(UltraGridColumn).GetMethod("ToggleSortFromHeader", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid.DisplayLayout.Bands(0).Columns(spalte), {False})
                   End Sub
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASMA020"))
        l.Dann(Sub() Klick(l.Offen("KASMA020"), "tsm_KASEU020"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASEU020"), "DD_KT").Value = "B11E"
                   kopf("NR", "A-200")
               End Sub)
        l.Dann(Sub() kopf("KT", "(Sonder) Mörtel" & vbCrLf))
        l.Dann(Sub() Klick(l.Offen("KASEU020"), "F8"))
        l.Dann(Sub() l.Offen("KASEU020").Close())
        l.Dann(Sub() l.Offen("KASMA020").Close())
        l.Starte("KABPR111")
        Ausfuehren("UPDATE KAUSER SET KATALOG = NULL WHERE BENUTZER = 'IBS'")
        Assert.Equal("(Sonder) Mörtel", CStr(B03Tests.Abfrage(CnnKAIBS, "SELECT KBEZ FROM KASMAT WHERE FIRMA = 1 AND KATALOG = ? AND NUMMER = 'A-200'", "B11E").Rows(0)(0)))
    End Sub

    ' KASSM025 (structure of the master data numbers), opened from KABPR111's menu: F8 refuses a
    ' material or wage number whose upper levels have digits while the lowest has none, saving
    ' nothing, and otherwise stores the levels in the company-wide setting STAUF and closes.
    <Fact>
    Public Sub KASSM025_stores_the_number_structure_only_with_a_lowest_level()
        Dim vorher As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = ? AND BENUTZER = ?", "STAUF", "ALLE")
        Dim l As New B03Tests.Lauf
        Dim nachErstem As Boolean
        Dim nachLohn As String = Nothing
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASSM025"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASSM025"), "ma_st2").Value = "3"
                   B03Tests.Teil(l.Offen("KASSM025"), "ma_st1").Value = ""
                   Klick(l.Offen("KASSM025"), "F8")
               End Sub)
        l.Dann(Sub()
                   nachErstem = l.Offen("KASSM025") IsNot Nothing
                   B03Tests.Teil(l.Offen("KASSM025"), "ma_st1").Value = "4"
                   B03Tests.Teil(l.Offen("KASSM025"), "lo_st2").Value = "3"
                   B03Tests.Teil(l.Offen("KASSM025"), "lo_st1").Value = ""
                   Klick(l.Offen("KASSM025"), "F8")
               End Sub)
        l.Dann(Sub()
                   nachLohn = CStr(B03Tests.Abfrage(CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = ? AND BENUTZER = ?", "STAUF", "ALLE").Rows(0)(0))
                   B03Tests.Teil(l.Offen("KASSM025"), "lo_st1").Value = "2"
                   Klick(l.Offen("KASSM025"), "F8")
               End Sub)
        l.Starte("KABPR111")
        Dim drvor As String = CStr(B03Tests.Abfrage(CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = ? AND BENUTZER = ?", "STAUF", "ALLE").Rows(0)(0))
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KAVOR WHERE PROGRAMM = 'STAUF' AND BENUTZER = 'ALLE'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
            If vorher.Rows.Count > 0 Then
                cmd.CommandText = "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('STAUF', 'ALLE', ?)"
                cmd.Parameters.Add("DRVOR", OdbcType.VarChar).Value = vorher.Rows(0)(0)
                cmd.ExecuteNonQuery()
            End If
        End Using
        Assert.True(nachErstem)
        Assert.Equal(2, l.Meldungen.Where(Function(m) m.Contains("Der Maskenaufbau ist nicht plausibel!")).Count)
        Assert.DoesNotContain("MA_ST1=4" & Chr(27), nachLohn)
        Assert.Contains("MA_ST2=3" & Chr(27), drvor)
        Assert.Contains("MA_ST1=4" & Chr(27), drvor)
        Assert.Contains("LO_ST1=2" & Chr(27), drvor)
        Assert.Null(l.Offen("KASSM025"))
    End Sub

    ' KASPA004 (position types), opened from KABPR111's menu: a new number entered with Enter
    ' makes the type as a copy of the one shown (its flags, without its abbreviation), and F8
    ' saves the name and the flags set on the screen.
    <Fact>
    Public Sub KASPA004_new_position_type_is_copied_and_saved()
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASPA004"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASPA004"), "H_NUMMER").Value = "2"
                   Taste(B03Tests.Teil(l.Offen("KASPA004"), "H_NUMMER"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASPA004"), "H_NUMMER").Value = "77"
                   Taste(B03Tests.Teil(l.Offen("KASPA004"), "H_NUMMER"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KASPA004")
                   B03Tests.Teil(f, "BEZEICHNUNG").Value = "Wahlposition"
                   B03Tests.Teil(f, "CB_NACHTRAG").Checked = True
                   Klick(f, "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KASPA004").Close())
        l.Starte("KABPR111")
        Dim pa As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT BEZEICHNUNG, KURZ, NEP, NACHTRAG FROM KASPOA WHERE FIRMA = 1 AND NUMMER = ?", 77)
        Assert.Equal(1, pa.Rows.Count)
        Assert.Equal("Wahlposition", CStr(pa.Rows(0)("BEZEICHNUNG")))
        Assert.True(IsDBNull(pa.Rows(0)("KURZ")))
        Assert.Equal("T", CStr(pa.Rows(0)("NEP")))
        Assert.Equal("T", CStr(pa.Rows(0)("NACHTRAG")))
    End Sub

    ' KASFT001 (company tables), opened from KABPR111's menu: it lists the companies and shows
    ' the row of the first; F8 stores the links and texts entered for it.
    <Fact>
    Public Sub KASFT001_saves_the_company_table()
        Dim l As New B03Tests.Lauf
        Dim firmen As Integer = -1
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASFT001"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KASFT001")
                   firmen = CType(B03Tests.Teil(f, "FAANZ"), UltraGrid).Rows.Count
                   B03Tests.Teil(f, "KOMMENTAR").Value = "Stammfirma B11"
                   Klick(f, "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KASFT001").Close())
        l.Starte("KABPR111")
        Assert.Equal(1, firmen)
        Dim fit As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT KOMMENTAR, MA_FIRMA, KUERZEL_EURO FROM KASFIT WHERE FIRMA = ?", 1)
        Assert.Equal("Stammfirma B11", CStr(fit.Rows(0)("KOMMENTAR")))
        Assert.Equal(1, CInt(fit.Rows(0)("MA_FIRMA")))
        Assert.Equal("EUR", CStr(fit.Rows(0)("KUERZEL_EURO")))
    End Sub

    Private Shared Sub Ausfuehren(ParamArray befehle() As String)
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each befehl In befehle
                cmd.CommandText = befehl
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ' The user's catalogue B11T and its part catalogues B11G, B11L, B11M and B11S, each with an entry A.
    Private Shared Sub Kataloge()
        Ausfuehren("DELETE FROM KASKAT WHERE FIRMA = 1 AND NUMMER IN ('B11T', 'B11G', 'B11L', 'B11M', 'B11S')",
                   "INSERT INTO KASKAT (FIRMA, NUMMER, TYP, BEZ, UK_GE, UK_LO, UK_MA, UK_TL) VALUES (1, 'B11T', 'T', 'Testkatalog', 'B11G', 'B11L', 'B11M', 'B11S')",
                   "INSERT INTO KASKAT (FIRMA, NUMMER, TYP, BEZ) VALUES (1, 'B11G', 'G', 'Geräte B11'), (1, 'B11L', 'L', 'Lohn B11'), (1, 'B11M', 'M', 'Material B11'), (1, 'B11S', 'S', 'Teilleistungen B11')",
                   "DELETE FROM KASTL WHERE FIRMA = 1 AND KATALOG = 'B11S'",
                   "INSERT INTO KASTL (FIRMA, KATALOG, NUMMER, BEZ, ME) VALUES (1, 'B11S', 'A', 'Mauerwerk', 'm2')",
                   "DELETE FROM KASGER WHERE FIRMA = 1 AND KATALOG = 'B11G'", "DELETE FROM KASLON WHERE FIRMA = 1 AND KATALOG = 'B11L'",
                   "INSERT INTO KASGER (FIRMA, KATALOG, NUMMER, BEZ, ME) VALUES (1, 'B11G', 'A', 'Radlader', 'Std')",
                   "INSERT INTO KASLON (FIRMA, KATALOG, NUMMER, BEZ, ME) VALUES (1, 'B11L', 'A', 'Helfer', 'Std')",
                   "DELETE FROM KASMAT WHERE FIRMA = 1 AND KATALOG = 'B11M'",
                   "INSERT INTO KASMAT (FIRMA, KATALOG, NUMMER, KBEZ, ME) VALUES (1, 'B11M', 'A', 'Sand', 't')",
                   "INSERT INTO KAUSER (BENUTZER, PROJEKT) SELECT 'IBS', '0' FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM KAUSER WHERE BENUTZER = 'IBS')",
                   "UPDATE KAUSER SET KATALOG = 'B11T' WHERE BENUTZER = 'IBS'")
    End Sub

    ' Opens a catalogue screen from KABPR111's menu, for the user's catalogue B11T whose part
    ' catalogues are B11G, B11L, B11M and B11S (each with an entry A), enters a new number with Enter, fills the fields given
    ' and saves with F8. The number goes into the field schluessel, after the fields of kopf; nach
    ' sees the screen after Enter, before the fields are filled.
    Private Shared Function NeuerEintrag(maske As String, nummer As String, felder As Dictionary(Of String, Object),
                                         Optional schluessel As String = "H_NUMMER", Optional kopf As Dictionary(Of String, Object) = Nothing,
                                         Optional nach As Action(Of Form) = Nothing) As B03Tests.Lauf
        Kataloge()
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() Klick(l.Haupt, "tsm_" & maske))
        l.Dann(Sub()
                   If kopf IsNot Nothing Then
                       For Each f In kopf
                           B03Tests.Teil(l.Offen(maske), f.Key).Value = f.Value
                       Next
                   End If
                   B03Tests.Teil(l.Offen(maske), schluessel).Value = nummer
                   Taste(B03Tests.Teil(l.Offen(maske), schluessel), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   If nach IsNot Nothing Then nach(l.Offen(maske))
                   For Each f In felder
                       B03Tests.Teil(l.Offen(maske), f.Key).Value = f.Value
                   Next
                   Klick(l.Offen(maske), "F8")
               End Sub)
        l.Dann(Sub() l.Offen(maske).Close())
        l.Starte("KABPR111")
        Ausfuehren("UPDATE KAUSER SET KATALOG = NULL WHERE BENUTZER = 'IBS'")
        Return l
    End Function

    ' KASGE022 (equipment), opened from KABPR111's menu on the user's equipment catalogue: a new
    ' number makes the entry, F8 stores its name, unit and costs.
    <Fact>
    Public Sub KASGE022_new_equipment_is_saved()
        NeuerEintrag("KASGE022", "B11G", New Dictionary(Of String, Object) From {{"BEZ", "Bagger B11"}, {"H_ME", "Std"}, {"AFA", 12.5D}, {"REP", 4.25D}})
        Dim ge As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT BEZ, ME, AFA, REP FROM KASGER WHERE FIRMA = 1 AND KATALOG = ? AND NUMMER = ?", "B11G", "B11G")
        Assert.Equal(1, ge.Rows.Count)
        Assert.Equal("Bagger B11", CStr(ge.Rows(0)("BEZ")))
        Assert.Equal("Std", CStr(ge.Rows(0)("ME")))
        Assert.Equal(12.5D, CDec(ge.Rows(0)("AFA")))
        Assert.Equal(4.25D, CDec(ge.Rows(0)("REP")))
    End Sub

    ' KASGE022 on the user's equipment catalogue with the entries A and B: F12 on the last entry,
    ' answered with "Satz löschen", deletes it and steps back to the entry before it.
    <Fact>
    Public Sub KASGE022_deleting_the_last_entry_steps_back_to_the_one_before()
        Kataloge()
        Ausfuehren("INSERT INTO KASGER (FIRMA, KATALOG, NUMMER, BEZ, ME) VALUES (1, 'B11G', 'B', 'Walze', 'Std')")
        Dim l As New B03Tests.Lauf
        Dim gezeigt As String = Nothing
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASGE022"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASGE022"), "H_NUMMER").Value = "B"
                   Taste(B03Tests.Teil(l.Offen("KASGE022"), "H_NUMMER"), Keys.Return)
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KASGE022"), "F8"))
        l.Dann(Sub()
                   l.Antwort = "F2"
                   Klick(l.Offen("KASGE022"), "F12")
               End Sub)
        l.Dann(Sub()
                   gezeigt = CStr(B03Tests.Teil(l.Offen("KASGE022"), "H_NUMMER").Value)
                   l.Offen("KASGE022").Close()
               End Sub)
        l.Starte("KABPR111")
        Ausfuehren("UPDATE KAUSER SET KATALOG = NULL WHERE BENUTZER = 'IBS'")
        Assert.Equal("A", gezeigt)
        Assert.Equal({"A"}, B03Tests.Abfrage(CnnKAIBS, "SELECT NUMMER FROM KASGER WHERE FIRMA = 1 AND KATALOG = 'B11G'").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim).ToArray)
    End Sub

    ' KASGE022 on the user's catalogue B11G (entry A), switched by "Katalogwechsel" to the empty
    ' catalogue B11E: the list empties, and a new number entered with Enter is then all it shows.
    <Fact>
    Public Sub KASGE022_first_equipment_of_an_empty_catalogue_is_listed_alone()
        Kataloge()
        Ausfuehren("DELETE FROM KASKAT WHERE FIRMA = 1 AND NUMMER = 'B11E'", "DELETE FROM KASGER WHERE FIRMA = 1 AND KATALOG = 'B11E'",
                   "INSERT INTO KASKAT (FIRMA, NUMMER, TYP, BEZ) VALUES (1, 'B11E', 'G', 'Leer B11')")
        Dim l As New B03Tests.Lauf
        Dim gezeigt As New List(Of String)
        Dim liste = Function() String.Join(" ", CType(B03Tests.Teil(l.Offen("KASGE022"), "GEANZ"), UltraGrid).Rows.Cast(Of UltraGridRow).Select(Function(r) CStr(r.Cells("GNR").Value)))
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASGE022"))
        l.Dann(Sub()
                   CType(B03Tests.Teil(l.Offen("KASGE022"), "tscb_KAT"), ToolStripComboBox).Text = "B11E-Leer B11"
                   gezeigt.Add(liste())
                   B03Tests.Teil(l.Offen("KASGE022"), "H_NUMMER").Value = "N"
                   Taste(B03Tests.Teil(l.Offen("KASGE022"), "H_NUMMER"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   gezeigt.Add(liste())
                   l.Offen("KASGE022").Close()
               End Sub)
        l.Starte("KABPR111")
        Ausfuehren("UPDATE KAUSER SET KATALOG = NULL WHERE BENUTZER = 'IBS'")
        Assert.Equal({"", "N"}, gezeigt.ToArray)
    End Sub

    ' KASGE022 on the user's catalogue, entries A and B both on material A: A's material changed to
    ' B and saved with F8, the question answered "Ja", carries B over to the one other entry.
    <Fact>
    Public Sub KASGE022_changed_material_is_carried_over_to_the_one_other_equipment()
        Kataloge()
        Ausfuehren("INSERT INTO KASMAT (FIRMA, KATALOG, NUMMER, KBEZ, ME) VALUES (1, 'B11M', 'B', 'Kies', 't')",
                   "INSERT INTO KASGER (FIRMA, KATALOG, NUMMER, BEZ, ME) VALUES (1, 'B11G', 'B', 'Walze', 'Std')",
                   "UPDATE KASGER SET MA_KAT = 'B11M', MA_GRU = 'A' WHERE FIRMA = 1 AND KATALOG = 'B11G'")
        Dim l As New B03Tests.Lauf
        Dim antwort As New Timer With {.Interval = 100}
        AddHandler antwort.Tick, Sub() l.Antwort = If(CStr(B03Tests.Glob("ASKText")).Contains("übernommen werden?"), "F2", "F1")
        antwort.Start()
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASGE022"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASGE022"), "H_NUMMER").Value = "A"
                   Taste(B03Tests.Teil(l.Offen("KASGE022"), "H_NUMMER"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASGE022"), "MA_GRU").Value = "B"
                   Klick(l.Offen("KASGE022"), "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KASGE022").Close())
        l.Starte("KABPR111")
        antwort.Dispose()
        Ausfuehren("UPDATE KAUSER SET KATALOG = NULL WHERE BENUTZER = 'IBS'")
        Assert.Equal({"A B", "B B"}, B03Tests.Abfrage(CnnKAIBS, "SELECT NUMMER, MA_GRU FROM KASGER WHERE FIRMA = 1 AND KATALOG = 'B11G' ORDER BY NUMMER").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim & " " & CStr(r(1)).Trim).ToArray)
    End Sub

    ' KASGE022 on the user's catalogue with the entries A and B: F11 opens the print panel on the
    ' range A to B, and Enter in "Bis" moves on to the output options without an error.
    <Fact>
    Public Sub KASGE022_print_range_of_letter_numbers_is_taken()
        Kataloge()
        Ausfuehren("INSERT INTO KASGER (FIRMA, KATALOG, NUMMER, BEZ, ME) VALUES (1, 'B11G', 'B', 'Walze', 'Std')")
        Dim l As New B03Tests.Lauf
        Dim fehler As String = Nothing
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASGE022"))
        l.Dann(Sub() Klick(l.Offen("KASGE022"), "F11"))
        l.Dann(Sub()
                   Try
                       CType(B03Tests.Teil(l.Offen("KASGE022"), "GE_BIS"), Control).Focus()
                       Taste(B03Tests.Teil(l.Offen("KASGE022"), "GE_BIS"), Keys.Enter)
                   Catch ex As Exception
                       fehler = ex.GetBaseException.Message
                   End Try
                   l.Offen("KASGE022").Close()
               End Sub)
        l.Starte("KABPR111")
        Ausfuehren("UPDATE KAUSER SET KATALOG = NULL WHERE BENUTZER = 'IBS'")
        Assert.Null(fehler)
    End Sub

    ' KASLO024 (labour), opened from KABPR111's menu on the user's labour catalogue: a new number
    ' makes the entry, F8 stores its name, hours, cost type and unit.
    <Fact>
    Public Sub KASLO024_new_labour_item_is_saved()
        NeuerEintrag("KASLO024", "B11L", New Dictionary(Of String, Object) From {{"BEZ", "Maurer B11"}, {"STD", 1.5D}, {"KA", "1"}, {"H_ME", "m2"}})
        Dim lo As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT BEZ, STD, KA, ME FROM KASLON WHERE FIRMA = 1 AND KATALOG = ? AND NUMMER = ?", "B11L", "B11L")
        Assert.Equal(1, lo.Rows.Count)
        Assert.Equal("Maurer B11", CStr(lo.Rows(0)("BEZ")))
        Assert.Equal(1.5D, CDec(lo.Rows(0)("STD")))
        Assert.Equal("1", CStr(lo.Rows(0)("KA")))
        Assert.Equal("m2", CStr(lo.Rows(0)("ME")))
    End Sub

    ' KASLO024 switched in the toolbar's catalogue box to a labour catalogue without items: the
    ' list empties instead of keeping the first catalogue's items.
    <Fact>
    Public Sub KASLO024_catalogue_without_items_shows_an_empty_list()
        Kataloge()
        Ausfuehren("DELETE FROM KASKAT WHERE FIRMA = 1 AND NUMMER = 'B11E'", "DELETE FROM KASLON WHERE FIRMA = 1 AND KATALOG = 'B11E'",
                   "INSERT INTO KASKAT (FIRMA, NUMMER, TYP, BEZ) VALUES (1, 'B11E', 'L', 'Leer B11')")
        Dim l As New B03Tests.Lauf
        Dim zeilen As New List(Of Integer)
        Dim liste = Function() CType(B03Tests.Teil(l.Offen("KASLO024"), "LOANZ"), UltraGrid).Rows.Count
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASLO024"))
        l.Dann(Sub()
                   zeilen.Add(liste())
                   Dim kat = CType(B03Tests.Teil(l.Offen("KASLO024"), "tscb_KAT"), ToolStripComboBox)
                   kat.SelectedItem = kat.Items.Cast(Of Object).First(Function(i) CStr(i).StartsWith("B11E-"))
               End Sub)
        l.Dann(Sub() zeilen.Add(liste()))
        l.Dann(Sub() l.Offen("KASLO024").Close())
        l.Starte("KABPR111")
        Ausfuehren("UPDATE KAUSER SET KATALOG = NULL WHERE BENUTZER = 'IBS'", "DELETE FROM KASKAT WHERE FIRMA = 1 AND NUMMER = 'B11E'")
        Assert.Equal({1, 0}, zeilen.ToArray)
    End Sub

    ' KASLO024's tree (F2) on a three-level labour number structure (STAUF LO_ST3/2/1 = 1): a
    ' position right after a top-level number ("1", "1234") hangs under stand-ins for both skipped
    ' levels, the middle one labelled "1.2", and the tree is shown.
    <Fact>
    Public Sub KASLO024_tree_fills_both_levels_skipped_after_a_top_level_number()
        Kataloge()
        Dim vorher As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = ? AND BENUTZER = ?", "STAUF", "ALLE")
        Dim drvor As String = ""
        For Each st In {"LO_ST3", "LO_ST2", "LO_ST1"}
            GL.UFModule.PutItemID(drvor, st, "1")
        Next
        Dim stauf = Sub(wert As Object)
                        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KAVOR WHERE PROGRAMM = 'STAUF' AND BENUTZER = 'ALLE'", cnn)
                            cnn.Open()
                            cmd.ExecuteNonQuery()
                            cmd.CommandText = "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('STAUF', 'ALLE', ?)"
                            cmd.Parameters.Add("DRVOR", OdbcType.VarChar).Value = wert
                            If wert IsNot Nothing Then cmd.ExecuteNonQuery()
                        End Using
                    End Sub
        stauf(drvor)
        Ausfuehren("INSERT INTO KASLON (FIRMA, KATALOG, NUMMER, BEZ, ME) VALUES (1, 'B11L', '1', 'Rohbau', ''), (1, 'B11L', '1234', 'Maurer', 'Std')")
        Dim l As New B03Tests.Lauf
        Dim baum As DataSet = Nothing
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASLO024"))
        l.Dann(Sub() Klick(l.Offen("KASLO024"), "F2"))
        l.Dann(Sub()
                   baum = TryCast(CType(B03Tests.Teil(l.Offen("KASLO024"), "XXANZ"), UltraGrid).DataSource, DataSet)
                   l.Offen("KASLO024").Close()
               End Sub)
        l.Starte("KABPR111")
        Ausfuehren("UPDATE KAUSER SET KATALOG = NULL WHERE BENUTZER = 'IBS'")
        stauf(If(vorher.Rows.Count > 0, vorher.Rows(0)(0), Nothing))
        Assert.Empty(l.Meldungen)
        Assert.Equal("1.2", CStr(baum.Tables("st2").Rows(0)("TX")))
    End Sub

    ' KASMA020 (material), opened from KABPR111's menu on the user's material catalogue: a new
    ' number makes the article, F8 stores its name, price and the unit typed into ME and left with Tab.
    <Fact>
    Public Sub KASMA020_new_article_is_saved()
        NeuerEintrag("KASMA020", "B11A", New Dictionary(Of String, Object) From {{"KBEZ", "Kies B11"}, {"KPREIS", 18.4D}},
                     nach:=Sub(f)
                               CType(B03Tests.Teil(f, "H_ME"), Control).Focus()
                               ScreenControlsTests.Schreibe(f, "m2")
                               B07Tests.Taste(ScreenControlsTests.Fokus(f), Keys.Tab)
                           End Sub)
        Dim ma As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT KBEZ, KPREIS, ME FROM KASMAT WHERE FIRMA = 1 AND KATALOG = ? AND NUMMER = ?", "B11M", "B11A")
        Assert.Equal(1, ma.Rows.Count)
        Assert.Equal("Kies B11", CStr(ma.Rows(0)("KBEZ")))
        Assert.Equal(18.4D, CDec(ma.Rows(0)("KPREIS")))
        Assert.Equal("m2", ma.Rows(0)("ME"))
    End Sub

    ' KASMA020 on the user's material catalogue: the unit box shows the unit the material holds.
    ' A unit number that no unit has ("9") is refused and the box emptied, so F8 stores no unit; a
    ' new material copied from that one starts with an empty box; a unit outside the list ("sack",
    ' as A's "t") is saved and shown when the material is opened again.
    <Fact>
    Public Sub KASMA020_unit_box_shows_the_unit_of_the_material()
        Kataloge()
        Dim l As New B03Tests.Lauf
        Dim gezeigt As New List(Of String)
        Dim nummer = Sub(n As String)
                         B03Tests.Teil(l.Offen("KASMA020"), "H_NUMMER").Value = n
                         Taste(B03Tests.Teil(l.Offen("KASMA020"), "H_NUMMER"), Keys.Return)
                     End Sub
        Dim einheit = Sub(text As String)
                          CType(B03Tests.Teil(l.Offen("KASMA020"), "H_ME"), Control).Focus()
                          ScreenControlsTests.Schreibe(l.Offen("KASMA020"), text)
                          B07Tests.Taste(ScreenControlsTests.Fokus(l.Offen("KASMA020")), Keys.Tab)
                      End Sub
        Dim zeige = Sub() gezeigt.Add(CType(B03Tests.Teil(l.Offen("KASMA020"), "H_ME"), Control).Text)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASMA020"))
        l.Dann(Sub() nummer("B11U"))
        l.Dann(Sub() einheit("9"))
        l.Dann(Sub()
                   zeige()
                   Klick(l.Offen("KASMA020"), "F8")
               End Sub)
        l.Dann(Sub() nummer("B11V"))
        l.Dann(Sub()
                   zeige()
                   einheit("sack")
                   Klick(l.Offen("KASMA020"), "F8")
               End Sub)
        l.Dann(Sub()
                   nummer("A")
                   zeige()
                   nummer("B11V")
                   zeige()
                   l.Offen("KASMA020").Close()
               End Sub)
        l.Starte("KABPR111")
        Ausfuehren("UPDATE KAUSER SET KATALOG = NULL WHERE BENUTZER = 'IBS'")
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Mengeneinheit ist nicht vorhanden"))
        Assert.Equal({"", "", "t", "sack"}, gezeigt.ToArray)
        Assert.Equal({"B11U ", "B11V sack"}, B03Tests.Abfrage(CnnKAIBS, "SELECT NUMMER, ME FROM KASMAT WHERE FIRMA = 1 AND KATALOG = 'B11M' AND NUMMER LIKE 'B11%' ORDER BY NUMMER").Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1)).ToArray)
    End Sub

    ' KASGE022, KASLO024 and KASMA020 on the user's catalogue, as KASSA012: a new number typed into
    ' Nummer and Enter lock the number field and put the cursor into the name; the name typed next
    ' goes there (not to the group box's "Neuer Satz" button, which its space would press), and F8 stores it.
    <Theory>
    <InlineData("KASGE022", "SELECT BEZ FROM KASGER WHERE FIRMA = 1 AND KATALOG = 'B11G' AND NUMMER = 'B11N'")>
    <InlineData("KASLO024", "SELECT BEZ FROM KASLON WHERE FIRMA = 1 AND KATALOG = 'B11L' AND NUMMER = 'B11N'")>
    <InlineData("KASMA020", "SELECT KBEZ FROM KASMAT WHERE FIRMA = 1 AND KATALOG = 'B11M' AND NUMMER = 'B11N'")>
    Public Sub Name_typed_after_Enter_on_a_new_number_is_saved(maske As String, abfrage As String)
        Kataloge()
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() Klick(l.Haupt, "tsm_" & maske))
        l.Dann(Sub()
                   CType(B03Tests.Teil(l.Offen(maske), "H_NUMMER"), Control).Focus()
                   ScreenControlsTests.Schreibe(l.Offen(maske), "B11N")
                   Taste(ScreenControlsTests.Fokus(l.Offen(maske)), Keys.Enter)
               End Sub)
        l.Dann(Sub() ScreenControlsTests.Schreibe(l.Offen(maske), "Kleiner Bagger"))
        l.Dann(Sub() Klick(l.Offen(maske), "F8"))
        l.Dann(Sub() l.Offen(maske).Close())
        l.Starte("KABPR111")
        Ausfuehren("UPDATE KAUSER SET KATALOG = NULL WHERE BENUTZER = 'IBS'")
        Assert.Equal({"Kleiner Bagger"}, B03Tests.Abfrage(CnnKAIBS, abfrage).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray)
    End Sub

    ' KASTX009 (text modules), opened from KABPR111's menu: a new number makes the module, F8
    ' stores its keyword and text.
    <Fact>
    Public Sub KASTX009_new_text_module_is_saved()
        Dim l = NeuerEintrag("KASTX009", "B11X", New Dictionary(Of String, Object) From {{"STICH", "Abdichtung"}, {"TEBAU", "Bauwerksabdichtung nach DIN 18533"}})
        Dim tx As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT STICH, TEXT FROM KASTEX WHERE NUMMER = ?", "B11X")
        Assert.Equal(1, tx.Rows.Count)
        Assert.Equal("Abdichtung", CStr(tx.Rows(0)("STICH")))
        Assert.Equal("Bauwerksabdichtung nach DIN 18533", CStr(tx.Rows(0)("TEXT")))
    End Sub

    ' KASTX009 on the sample's empty text table: the clipboard button on a module without text
    ' gives its message and no error (the clipboard refuses an empty text).
    <Fact>
    Public Sub KASTX009_clipboard_button_on_a_module_without_text()
        Dim fehler As String = ""
        Dim l = NeuerEintrag("KASTX009", "B11Z", New Dictionary(Of String, Object),
                             nach:=Sub(f)
                                       Try
                                           CType(B03Tests.Teil(f, "tsb_ZWAB"), ToolStripItem).PerformClick()
                                       Catch ex As Exception
                                           fehler = ex.Message
                                       End Try
                                   End Sub)
        Assert.Equal("", fehler)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Zwischenablage"))
        Assert.Empty(l.Fehler)
    End Sub

    ' KASBK008 (document number ranges), opened from KABPR111's menu: a new year and range
    ' entered with Enter make the range, F8 stores its name and next number.
    <Fact>
    Public Sub KASBK008_new_number_range_is_saved()
        NeuerEintrag("KASBK008", "7", New Dictionary(Of String, Object) From {{"BEZ", "Rechnungen B11"}, {"RNR", 1000}},
                     "H_BKR", New Dictionary(Of String, Object) From {{"H_JAHR", "2026"}})
        Dim bk As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT BEZ, RNR FROM KASBKR WHERE FIRMA = 1 AND JAHR = ? AND BKR = ?", 2026, 7)
        Assert.Equal(1, bk.Rows.Count)
        Assert.Equal("Rechnungen B11", CStr(bk.Rows(0)("BEZ")))
        Assert.Equal(1000, CInt(bk.Rows(0)("RNR")))
    End Sub

    ' KASBK008: a base number of ten digits, as the field allows, stays when Enter leaves the
    ' field, and F8 stores it.
    <Fact>
    Public Sub KASBK008_ten_digit_base_number_is_saved()
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASBK008"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASBK008"), "H_JAHR").Value = "2026"
                   B03Tests.Teil(l.Offen("KASBK008"), "H_BKR").Value = "8"
                   Taste(B03Tests.Teil(l.Offen("KASBK008"), "H_BKR"), Keys.Return)
               End Sub)
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KASBK008"), "RNR"), Control).Focus())
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASBK008"), "RNR").Value = "3000000000"
                   Taste(B03Tests.Teil(l.Offen("KASBK008"), "RNR"), Keys.Return)
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KASBK008"), "F8"))
        l.Dann(Sub() l.Offen("KASBK008").Close())
        l.Starte("KABPR111")
        Assert.Equal(3000000000L, CLng(B03Tests.Abfrage(CnnKAIBS, "SELECT RNR FROM KASBKR WHERE FIRMA = 1 AND JAHR = ? AND BKR = ?", 2026, 8).Rows(0)(0)))
    End Sub

    ' KASBK008: F12 on a range that holds one receipt names that one receipt in its second
    ' question; "Trotzdem löschen" then removes the range.
    <Fact>
    Public Sub KASBK008_deleting_a_range_names_its_receipts()
        Ausfuehren("DELETE FROM KASBKR WHERE FIRMA = 1 AND JAHR = 2026 AND BKR = 9", "DELETE FROM KABRKO WHERE FIRMA = 1 AND JAHR = 2026 AND BKR = 9",
                   "INSERT INTO KASBKR (FIRMA, JAHR, BKR, RNR, BEZ, BEREICH) VALUES (1, 2026, 9, 0, 'Storno B11', 'B')",
                   "INSERT INTO KABRKO (FIRMA, TYP, NUMMER, JAHR, BKR) VALUES (1, 'R', '1', 2026, 9)")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASBK008"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASBK008"), "H_JAHR").Value = "2026"
                   B03Tests.Teil(l.Offen("KASBK008"), "H_BKR").Value = "9"
                   Taste(B03Tests.Teil(l.Offen("KASBK008"), "H_BKR"), Keys.Return)
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KASBK008"), "F8"))
        l.Dann(Sub()
                   l.Antwort = "F2"
                   Klick(l.Offen("KASBK008"), "F12")
               End Sub)
        l.Dann(Sub() l.Offen("KASBK008").Close())
        l.Starte("KABPR111")
        Assert.Contains(l.Meldungen, Function(m) m.Contains("In diesem Belegkreis sind '1' Rechnungen"))
        Assert.Equal(0, B03Tests.Abfrage(CnnKAIBS, "SELECT BEZ FROM KASBKR WHERE FIRMA = 1 AND JAHR = ? AND BKR = ?", 2026, 9).Rows.Count)
    End Sub

    ' KASGW006 (trades), opened from KABPR111's menu: a new number makes the trade, F8 stores
    ' its name.
    <Fact>
    Public Sub KASGW006_new_trade_is_saved()
        NeuerEintrag("KASGW006", "B7", New Dictionary(Of String, Object) From {{"BEZ1", "Dachdecker B11"}})
        Dim gw As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT BEZ1 FROM KASGEW WHERE FIRMA = 1 AND TYP = 'P' AND NUMMER = ?", "B7")
        Assert.Equal(1, gw.Rows.Count)
        Assert.Equal("Dachdecker B11", CStr(gw.Rows(0)("BEZ1")))
    End Sub

    ' KASGW006, the first goods group (type W, none in the sample), for a company whose part lists
    ' come from another one (KASFIT TL_FIRMA, read at sign-on): its new rate, saved with F8 and
    ' confirmed, goes to its materials (MA_FIRMA).
    <Fact>
    Public Sub KASGW006_new_rate_of_a_goods_group_goes_to_its_materials()
        Ausfuehren("DELETE FROM KASGEW WHERE FIRMA = 1 AND TYP = 'W'", "DELETE FROM KASMAT WHERE FIRMA = 1 AND KATALOG = 'B11W'",
                   "INSERT INTO KASMAT (FIRMA, KATALOG, NUMMER, WG, RAB_PRO) VALUES (1, 'B11W', 'B11W', 'B11W', 0)")
        Try
            NeuerEintrag("KASGW006", "B11W", New Dictionary(Of String, Object) From {{"RAB_PRO", 7.5D}}, kopf:=New Dictionary(Of String, Object) From {{"DD_TYP", "W"}},
                         nach:=Sub(f) B03Tests.Glob("TL_FIRMA") = 2)
        Finally
            ' The screen keeps the type last shown (KAVOR GRUPPE); the other tests start on P.
            B03Tests.Glob("TL_FIRMA") = 1
            Ausfuehren("DELETE FROM KAVOR WHERE PROGRAMM = 'KASGW006'")
        End Try
        Assert.Equal(7.5, CDbl(B03Tests.Abfrage(CnnKAIBS, "SELECT RAB_PRO FROM KASMAT WHERE FIRMA = 1 AND KATALOG = 'B11W'").Rows(0)(0)))
    End Sub

    ' KASKT015 renaming a material catalogue (Funktionen, Umbenennen) to a name another one has:
    ' the catalogue entry cannot take it, and its articles stay under the old name.
    <Fact>
    Public Sub KASKT015_renaming_to_a_taken_name_leaves_the_articles_in_place()
        Kataloge()
        Ausfuehren("DELETE FROM KASKAT WHERE FIRMA = 1 AND NUMMER = 'B11R'", "INSERT INTO KASKAT (FIRMA, NUMMER, TYP, BEZ) VALUES (1, 'B11R', 'M', 'Material 2')")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASKT015"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASKT015"), "tsm_UM_ALT").Text = "B11M"
                   B03Tests.Teil(l.Offen("KASKT015"), "tsm_UM_NEU").Text = "B11R"
                   Klick(l.Offen("KASKT015"), "tsm_UM")
               End Sub)
        l.Dann(Sub() l.Offen("KASKT015").Close())
        l.Starte("KABPR111")
        Ausfuehren("UPDATE KAUSER SET KATALOG = NULL WHERE BENUTZER = 'IBS'")
        Assert.NotEmpty(l.Fehler)
        Assert.Equal({"B11M"}, B03Tests.Abfrage(CnnKAIBS, "SELECT KATALOG FROM KASMAT WHERE FIRMA = 1 AND KATALOG IN ('B11M', 'B11R')").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray)
    End Sub

    ' KASFO080 (formula modules), opened from KABPR111's menu on an empty formula table, as the
    ' sample has it: the first number entered with Enter makes the module (as a copy of the
    ' placeholder "0"), the cursor stands in its name, and F8 stores its name, formula and variable.
    <Fact>
    Public Sub KASFO080_first_formula_is_saved()
        Ausfuehren("DELETE FROM KASFOR")
        Dim imNamen As Boolean
        Dim l = NeuerEintrag("KASFO080", "1", New Dictionary(Of String, Object) From {{"BEZ", "Rechteck B11"}, {"HFOR", "A*B"}, {"VAR01", "A"}},
                             nach:=Sub(f) imNamen = CType(B03Tests.Teil(f, "BEZ"), Control).ContainsFocus)
        Assert.Empty(l.Fehler)
        Assert.True(imNamen)
        Dim fo As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT BEZ, HFOR, VAR01 FROM KASFOR WHERE NUMMER = ?", "1")
        Assert.Equal(1, fo.Rows.Count)
        Assert.Equal("Rechteck B11", CStr(fo.Rows(0)("BEZ")))
        Assert.Equal("A*B", CStr(fo.Rows(0)("HFOR")))
        Assert.Equal("A", CStr(fo.Rows(0)("VAR01")))
    End Sub

    ' KASFO080's export (F11) lists each module with its main formula (HFO) and its second
    ' formula (NFO).
    <Fact>
    Public Sub KASFO080_export_lists_the_second_formula()
        Ausfuehren("DELETE FROM KASFOR", "INSERT INTO KASFOR (NUMMER, BEZ, HFOR, NFOR) VALUES ('1', 'Rechteck', 'A*B', 'A*B*H')")
        Dim nfo As String = Nothing
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASFO080"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KASFO080")
                   Klick(f, "F11")
                   nfo = CStr(CType(B03Tests.Teil(f, "DRANZ"), UltraGrid).Rows(0).Cells("NFO").Value)
                   f.Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal("A*B*H", nfo)
    End Sub

    ' KASSA012 (master data types), opened from KABPR111's menu: a new number makes the type,
    ' F8 stores its name.
    <Fact>
    Public Sub KASSA012_new_master_data_type_is_saved()
        Ausfuehren("DELETE FROM KASSDA WHERE FIRMA = 1 AND NUMMER IN (1, 7)", "INSERT INTO KASSDA (FIRMA, NUMMER, BEZ) VALUES (1, 1, 'Eigenleistung')")
        NeuerEintrag("KASSA012", "7", New Dictionary(Of String, Object) From {{"BEZ", "Nachunternehmer"}})
        Dim sa As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT BEZ FROM KASSDA WHERE FIRMA = 1 AND NUMMER = ?", 7)
        Assert.Equal(1, sa.Rows.Count)
        Assert.Equal("Nachunternehmer", CStr(sa.Rows(0)("BEZ")))
    End Sub

    ' KASSA012's search (a word in the search field, then the search button) lists the company's
    ' master data types whose name holds the word, and none of another company's.
    <Fact>
    Public Sub KASSA012_search_lists_only_the_company_s_types()
        Ausfuehren("DELETE FROM KASSDA WHERE FIRMA = 2 AND NUMMER = 'X'", "INSERT INTO KASSDA (FIRMA, NUMMER, BEZ) VALUES (2, 'X', 'Lohn Fremdfirma')")
        Dim l As New B03Tests.Lauf
        Dim gefunden As String() = Nothing
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASSA012"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASSA012"), "SUEIN").Value = "lohn"
                   Klick(l.Offen("KASSA012"), "B_SUCH")
               End Sub)
        l.Dann(Sub()
                   gefunden = CType(B03Tests.Teil(l.Offen("KASSA012"), "SAANZ"), UltraGrid).Rows.Cast(Of UltraGridRow).Select(Function(r) CStr(r.Cells("SNR").Value)).ToArray
                   l.Offen("KASSA012").Close()
               End Sub)
        l.Starte("KABPR111")
        Ausfuehren("DELETE FROM KASSDA WHERE FIRMA = 2 AND NUMMER = 'X'")
        Assert.Equal({"L"}, gefunden)
    End Sub

    ' KASPA004 for a company without position type 1, the number it shows first (no type shown
    ' before to copy from): it opens without an error and shows the type whose number is entered.
    <Fact>
    Public Sub KASPA004_opens_without_type_1_and_shows_the_type_entered()
        Ausfuehren("UPDATE KASPOA SET FIRMA = 9 WHERE FIRMA = 1 AND NUMMER = 1")
        Dim l As New B03Tests.Lauf
        Dim bez As String = ""
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASPA004"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASPA004"), "H_NUMMER").Value = "2"
                   Taste(B03Tests.Teil(l.Offen("KASPA004"), "H_NUMMER"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   bez = CStr(B03Tests.Teil(l.Offen("KASPA004"), "BEZEICHNUNG").Value)
                   l.Offen("KASPA004").Close()
               End Sub)
        Try
            l.Starte("KABPR111")
        Finally
            Ausfuehren("UPDATE KASPOA SET FIRMA = 1 WHERE FIRMA = 9 AND NUMMER = 1")
        End Try
        Assert.Empty(l.Fehler)
        Assert.Equal("Bedarfsposition", bez)
    End Sub

    ' KASSA012's export (Excel ticked, as on a first start) writes TMPDIR\<user>.xls and hands
    ' that file to Excel as one argument, also where TMPDIR has a space (here Excel is one in the
    ' working folder that notes its arguments).
    <Fact>
    Public Sub KASSA012_export_hands_Excel_the_file_in_a_folder_with_a_space()
        Dim ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "b11 sa")
        IO.Directory.CreateDirectory(ordner)
        IO.File.Delete(ordner & "/excel.txt")
        IO.File.WriteAllText(ordner & "/excel.exe", "#!/bin/sh" & vbLf & "printf '%s|%s' ""$1"" ""$#"" > '" & ordner & "/excel.txt'" & vbLf)
        Process.Start("chmod", "+x '" & ordner & "/excel.exe'").WaitForExit()
        Dim tmp As Object = B03Tests.Glob("TMPDIR"), bin As String = Environment.CurrentDirectory
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASSA012"))
        l.Dann(Sub()
                   B03Tests.Glob("TMPDIR") = ordner & "\"
                   Environment.CurrentDirectory = ordner
                   Klick(l.Offen("KASSA012"), "B_EXCEL")
                   Environment.CurrentDirectory = bin
                   l.Offen("KASSA012").Close()
               End Sub)
        Try
            l.Starte("KABPR111")
        Finally
            Environment.CurrentDirectory = bin
            B03Tests.Glob("TMPDIR") = tmp
        End Try
        For i As Integer = 1 To 50
            If IO.File.Exists(ordner & "/excel.txt") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Empty(l.Fehler)
        Assert.Equal(ordner & "/IBS.xls|1", IO.File.ReadAllText(ordner & "/excel.txt").Replace("\", "/"))
    End Sub

    ' KASTL030 (sub-items), opened from KABPR111's menu on the user's sub-item catalogue: a new
    ' number makes the sub-item; a double click on the labour entry, then (with "Material" ticked)
    ' on the material entry adds a cost line each, and F8 stores its name and unit with both lines.
    <Fact>
    Public Sub KASTL030_new_sub_item_is_saved_with_two_cost_lines()
        Ausfuehren("DELETE FROM KASEKT WHERE FIRMA = 1 AND KATALOG = 'B11S'")
        Dim l = NeuerEintrag("KASTL030", "B11S", New Dictionary(Of String, Object) From {{"BEZ", "Putz B11"}, {"H_ME", "m2"}},
                             nach:=Sub(f)
                                       Ausfuehren("UPDATE KASLON SET KA = '1', STD = 0.5 WHERE FIRMA = 1 AND KATALOG = 'B11L'", "UPDATE KASMAT SET KA = '2', KPREIS = 12 WHERE FIRMA = 1 AND KATALOG = 'B11M'")
                                       Waehle(f, "CB_LO", "LOANZ")
                                       Waehle(f, "CB_MA", "MAANZ")
                                   End Sub)
        Assert.Empty(l.Fehler)
        Dim tl As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT BEZ, ME FROM KASTL WHERE FIRMA = 1 AND KATALOG = ? AND NUMMER = ?", "B11S", "B11S")
        Assert.Equal(1, tl.Rows.Count)
        Assert.Equal("Putz B11", CStr(tl.Rows(0)("BEZ")))
        Assert.Equal("m2", CStr(tl.Rows(0)("ME")))
        Dim ek = B03Tests.Abfrage(CnnKAIBS, "SELECT EKT, ART, BEZ FROM KASEKT WHERE FIRMA = 1 AND KATALOG = 'B11S' AND NUMMER = 'B11S' ORDER BY EKT")
        Assert.Equal({"1 L Helfer", "2 M Sand"}, ek.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)) & " " & CStr(r(1)) & " " & CStr(r(2))).ToArray)
    End Sub

    ''' <summary>KASTL030: ticks the kind art and double-clicks the first entry of its list, which adds a cost line;
    ''' with klick the double-click comes, as from a mouse, after the click of its first press.</summary>
    Private Shared Sub Waehle(f As Form, art As String, liste As String, Optional klick As Boolean = False)
        CType(B03Tests.Teil(f, art), CheckBox).Checked = True
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(B03Tests.Teil(f, art), {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
        Dim grid = CType(B03Tests.Teil(f, liste), UltraGrid)
        grid.ActiveRow = grid.Rows(0)
        If klick Then GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 1, 5, 30, 0)})
        GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 2, 5, 30, 0)})
    End Sub

    ' KASTL030 on fresh sample data (catalogue 1): a new sub-item built from the sample's labour
    ' 100 and material 100 books them to their cost types (KASKOA 1 wage, 2 material, as KASLO024
    ' and KASMA020 give a new entry) and is saved with both cost lines and their prices.
    <Fact>
    Public Sub KASTL030_sub_item_from_the_sample_labour_and_material_is_saved()
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASTL030"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASTL030"), "H_NUMMER").Value = "B11P"
                   Taste(B03Tests.Teil(l.Offen("KASTL030"), "H_NUMMER"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Waehle(l.Offen("KASTL030"), "CB_LO", "LOANZ")
                   Waehle(l.Offen("KASTL030"), "CB_MA", "MAANZ")
                   B03Tests.Teil(l.Offen("KASTL030"), "BEZ").Value = "Betonwand"
                   Klick(l.Offen("KASTL030"), "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KASTL030").Close())
        l.Starte("KABPR111")
        Dim ek = B03Tests.Abfrage(CnnKAIBS, "SELECT EKT, ART, BEZ, KA, STD, KOS FROM KASEKT WHERE FIRMA = 1 AND NUMMER = 'B11P' ORDER BY EKT")
        Assert.Empty(l.Fehler)
        Assert.DoesNotContain(l.Meldungen, Function(m) m.Contains("Kostenart"))
        Assert.Equal({"1 L Facharbeiter KA 1 1 h", "2 M Beton KA 2 95"}, ek.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r("EKT"), r("ART"), r("BEZ"), "KA", r("KA"), If(CStr(r("ART")) = "L", CDec(r("STD")).ToString("0.##") & " h", CDec(r("KOS")).ToString("0.##")))).ToArray)
    End Sub

    ' KASTL030: a mouse double-click on a list entry (its first press already a click) adds the
    ' entry once, in the labour and in the material list alike.
    <Fact>
    Public Sub KASTL030_double_click_adds_the_entry_once()
        Ausfuehren("DELETE FROM KASEKT WHERE FIRMA = 1 AND KATALOG = 'B11S'")
        Dim l = NeuerEintrag("KASTL030", "B11D", New Dictionary(Of String, Object) From {{"BEZ", "Putz B11"}},
                             nach:=Sub(f)
                                       Ausfuehren("UPDATE KASLON SET KA = '1' WHERE FIRMA = 1 AND KATALOG = 'B11L'", "UPDATE KASMAT SET KA = '2' WHERE FIRMA = 1 AND KATALOG = 'B11M'")
                                       Waehle(f, "CB_LO", "LOANZ", klick:=True)
                                       Waehle(f, "CB_MA", "MAANZ", klick:=True)
                                   End Sub)
        Assert.Empty(l.Fehler)
        Dim ek = B03Tests.Abfrage(CnnKAIBS, "SELECT EKT, ART, BEZ FROM KASEKT WHERE FIRMA = 1 AND KATALOG = 'B11S' AND NUMMER = 'B11D' ORDER BY EKT")
        Assert.Equal({"1 L Helfer", "2 M Sand"}, ek.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)) & " " & CStr(r(1)) & " " & CStr(r(2))).ToArray)
    End Sub

    ' KASTL030's tree (F2) on a three-level sub-item number structure (STAUF TL_ST3/2/1 = 1): a
    ' position right after a top-level number ("1", "1234") hangs under stand-ins for both skipped
    ' levels, and the tree is shown.
    <Fact>
    Public Sub KASTL030_tree_fills_both_levels_skipped_after_a_top_level_number()
        Kataloge()
        Dim vorher As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = ? AND BENUTZER = ?", "STAUF", "ALLE")
        Dim drvor As String = ""
        For Each st In {"TL_ST3", "TL_ST2", "TL_ST1"}
            GL.UFModule.PutItemID(drvor, st, "1")
        Next
        Dim stauf = Sub(wert As Object)
                        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KAVOR WHERE PROGRAMM = 'STAUF' AND BENUTZER = 'ALLE'", cnn)
                            cnn.Open()
                            cmd.ExecuteNonQuery()
                            cmd.CommandText = "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('STAUF', 'ALLE', ?)"
                            cmd.Parameters.Add("DRVOR", OdbcType.VarChar).Value = wert
                            If wert IsNot Nothing Then cmd.ExecuteNonQuery()
                        End Using
                    End Sub
        stauf(drvor)
        Ausfuehren("INSERT INTO KASTL (FIRMA, KATALOG, NUMMER, BEZ, ME) VALUES (1, 'B11S', '1', 'Rohbau', ''), (1, 'B11S', '1234', 'Mauern', 'm2')")
        Dim l As New B03Tests.Lauf
        Dim baum As DataSet = Nothing
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASTL030"))
        l.Dann(Sub() Klick(l.Offen("KASTL030"), "F2"))
        l.Dann(Sub()
                   baum = TryCast(CType(B03Tests.Teil(l.Offen("KASTL030"), "XXANZ"), UltraGrid).DataSource, DataSet)
                   l.Offen("KASTL030").Close()
               End Sub)
        l.Starte("KABPR111")
        Ausfuehren("UPDATE KAUSER SET KATALOG = NULL WHERE BENUTZER = 'IBS'")
        stauf(If(vorher.Rows.Count > 0, vorher.Rows(0)(0), Nothing))
        Assert.DoesNotContain(l.Meldungen, Function(m) m.Contains("Struktur"))
        Assert.Equal("1.2", CStr(baum.Tables("pos").Rows(0).GetParentRow("S1_S0")("TX")))
    End Sub

    ' KASMA020 after the sub-item above (labour line L A, material line M A): a changed price of
    ' material A is written, as it says, to the sub-item's material line, not to its labour line.
    <Fact>
    Public Sub KASMA020_changed_price_is_written_to_the_sub_items_material_lines()
        KASTL030_new_sub_item_is_saved_with_two_cost_lines()
        Dim kosten = Function() String.Join("|", B03Tests.Abfrage(CnnKAIBS, "SELECT ART, KOS FROM KASEKT WHERE FIRMA = 1 AND KATALOG = 'B11S' ORDER BY EKT").Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1)))
        Dim vorher = kosten()
        Dim l = NeuerEintrag("KASMA020", "A", New Dictionary(Of String, Object) From {{"KPREIS", 20D}})
        Assert.Empty(l.Fehler)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("'1' Stammteilleistungen"))
        Assert.Equal(vorher.Split("|"c)(0) & "|M 20", kosten())
    End Sub

    ' KASMA020 on the user's material catalogue: the end price of a material priced per 100 with
    ' a 10 % discount is the discounted price per unit (125.50 - 12.55 = 112.95, per 100 1.13).
    <Fact>
    Public Sub KASMA020_end_price_per_100_keeps_the_discount()
        Kataloge()
        Dim l As New B03Tests.Lauf
        Dim endpreis As Object = Nothing
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASMA020"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASMA020"), "H_NUMMER").Value = "A"
                   Taste(B03Tests.Teil(l.Offen("KASMA020"), "H_NUMMER"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASMA020"), "RB_100").Checked = True
                   B03Tests.Teil(l.Offen("KASMA020"), "KPREIS").Value = 125.5D
                   B03Tests.Teil(l.Offen("KASMA020"), "RAB_PRO").Value = 10D
                   Klick(l.Offen("KASMA020"), "F8")
               End Sub)
        l.Dann(Sub()
                   endpreis = B03Tests.Teil(l.Offen("KASMA020"), "KPREIS_NEU").Value
                   l.Offen("KASMA020").Close()
               End Sub)
        l.Starte("KABPR111")
        Ausfuehren("UPDATE KAUSER SET KATALOG = NULL WHERE BENUTZER = 'IBS'")
        Assert.Empty(l.Fehler)
        Assert.Equal(1.13D, CDec(endpreis))
    End Sub

    ' KASMA020 on the user's material catalogue (entry A): new numbers entered with Enter join the
    ' list in number order, "B11A" after A and "1" before it.
    <Fact>
    Public Sub KASMA020_new_numbers_join_the_list_in_order()
        Kataloge()
        Dim l As New B03Tests.Lauf
        Dim info As New List(Of String)
        Dim liste = Sub() info.Add(String.Join(",", CType(B03Tests.Teil(l.Offen("KASMA020"), "MAANZ"), UltraGrid).Rows.Cast(Of UltraGridRow).Select(Function(r) CStr(r.Cells("MNR").Value))))
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASMA020"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KASMA020"), "H_NUMMER").Value = "B11A"
                   Taste(B03Tests.Teil(l.Offen("KASMA020"), "H_NUMMER"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   liste()
                   B03Tests.Teil(l.Offen("KASMA020"), "H_NUMMER").Value = "1"
                   Taste(B03Tests.Teil(l.Offen("KASMA020"), "H_NUMMER"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   liste()
                   l.Offen("KASMA020").Close()
               End Sub)
        l.Starte("KABPR111")
        Ausfuehren("UPDATE KAUSER SET KATALOG = NULL WHERE BENUTZER = 'IBS'")
        Assert.Equal({"A,B11A", "1,A,B11A"}, info.ToArray)
    End Sub

    ' KASMA020 on an empty material catalogue: Enter in the empty list does nothing, and print
    ' (F11) opens its panel with the range left empty.
    <Fact>
    Public Sub KASMA020_empty_catalogue_takes_Enter_and_opens_print()
        Kataloge()
        Ausfuehren("DELETE FROM KASMAT WHERE FIRMA = 1 AND KATALOG = 'B11M'")
        Dim l As New B03Tests.Lauf
        Dim druck As Boolean = False
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASMA020"))
        l.Dann(Sub()
                   Taste(B03Tests.Teil(l.Offen("KASMA020"), "MAANZ"), Keys.Enter)
                   Klick(l.Offen("KASMA020"), "F11")
                   druck = CType(B03Tests.Teil(l.Offen("KASMA020"), "PANEL_VOR"), Control).Visible
               End Sub)
        l.Dann(Sub() l.Offen("KASMA020").Close())
        l.Starte("KABPR111")
        Ausfuehren("UPDATE KAUSER SET KATALOG = NULL WHERE BENUTZER = 'IBS'")
        Assert.Empty(l.Meldungen)
        Assert.Empty(l.Fehler)
        Assert.True(druck)
    End Sub

    ' KASMA020's structure views (F2) on the user's material catalogue. On a three-level number
    ' structure (STAUF MA_ST3/2/1 = 1) a position right after a top-level number ("1", "1234")
    ' hangs under stand-ins for both skipped levels, the middle one labelled "1.2", and the tree
    ' is shown; grouped by goods group (MA_GRU = T) a material without a discount is labelled
    ' with its list price.
    <Fact>
    Public Sub KASMA020_structure_views_show_skipped_levels_and_list_prices()
        Kataloge()
        Dim vorher As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = ? AND BENUTZER = ?", "STAUF", "ALLE")
        Dim stauf = Sub(wert As Object)
                        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KAVOR WHERE PROGRAMM = 'STAUF' AND BENUTZER = 'ALLE'", cnn)
                            cnn.Open()
                            cmd.ExecuteNonQuery()
                            cmd.CommandText = "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('STAUF', 'ALLE', ?)"
                            cmd.Parameters.Add("DRVOR", OdbcType.VarChar).Value = wert
                            If wert IsNot Nothing Then cmd.ExecuteNonQuery()
                        End Using
                    End Sub
        Dim stufen As String = ""
        For Each st In {"MA_ST3", "MA_ST2", "MA_ST1"}
            GL.UFModule.PutItemID(stufen, st, "1")
        Next
        Dim gruppen As String = ""
        GL.UFModule.PutItemID(gruppen, "MA_GRU", "T")
        stauf(stufen)
        Ausfuehren("INSERT INTO KASMAT (FIRMA, KATALOG, NUMMER, KBEZ, ME, KPREIS, WG) VALUES (1, 'B11M', '1', 'Rohbau', '', 0, NULL), (1, 'B11M', '1234', 'Kies', 't', 12.5, 'B11')",
                   "DELETE FROM KASGEW WHERE FIRMA = 1 AND TYP = 'W' AND NUMMER = 'B11'",
                   "INSERT INTO KASGEW (FIRMA, TYP, NUMMER, BEZ1) VALUES (1, 'W', 'B11', 'Schüttgut')")
        Dim l As New B03Tests.Lauf
        Dim baum As DataSet = Nothing
        Dim liste As DataSet = Nothing
        l.Dann(Sub() Klick(l.Haupt, "tsm_KASMA020"))
        l.Dann(Sub() Klick(l.Offen("KASMA020"), "F2"))
        l.Dann(Sub()
                   baum = TryCast(CType(B03Tests.Teil(l.Offen("KASMA020"), "MAANZ"), UltraGrid).DataSource, DataSet)
                   Klick(l.Offen("KASMA020"), "F2")
               End Sub)
        l.Dann(Sub()
                   stauf(gruppen)
                   Klick(l.Offen("KASMA020"), "F2")
               End Sub)
        l.Dann(Sub()
                   liste = TryCast(CType(B03Tests.Teil(l.Offen("KASMA020"), "XXANZ"), UltraGrid).DataSource, DataSet)
                   l.Offen("KASMA020").Close()
               End Sub)
        l.Starte("KABPR111")
        Ausfuehren("UPDATE KAUSER SET KATALOG = NULL WHERE BENUTZER = 'IBS'", "DELETE FROM KASGEW WHERE FIRMA = 1 AND TYP = 'W' AND NUMMER = 'B11'")
        stauf(If(vorher.Rows.Count > 0, vorher.Rows(0)(0), Nothing))
        Assert.Empty(l.Meldungen)
        Assert.Equal("1.2", CStr(baum.Tables("st2").Rows(0)("TX")))
        Assert.StartsWith("1234 [" & 12.5D.ToString("###,###,##0.00") & " €", liste.Tables("TL").Select("TNR = '1234'").Single()("BEZ").ToString)
    End Sub

End Class
