Imports System.Data.Odbc
Imports System.Reflection
Imports System.Drawing
Imports System.Windows.Forms
Imports Xunit

' BAR chunk B10: the invoice print KAL350 and the lists, on the sample database.
Public Class B10Tests
    Implements IDisposable

    Private Const CnnKAIBS As String = "uid=KAIBS;dsn=KAIBS;pwd=ibs"

    ' The closed screens are finalized after each test, while their fonts still live: left to the
    ' end of the run, Mono finalizes the fonts first and a tool strip text box's finalizer then
    ' throws (GDI+ InvalidParameter) and ends the runner.
    Public Sub Dispose() Implements IDisposable.Dispose
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    ' KAL350 L_UP_NEU: an invoice that is not an instalment gets the next free number of its
    ' project and cost unit (highest AZNR + 1); a cost unit without invoices starts at 1.
    <Fact>
    Public Sub Next_invoice_number_counts_per_project_and_cost_unit()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KABPRA WHERE FIRMA = 1 AND PROJEKT = 'B10T'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
            cmd.CommandText = "INSERT INTO KABPRA (FIRMA, PROJEKT, KTR, AZNR, BNR) VALUES (?, ?, ?, ?, ?)"
            For Each r In {({"0", "1"}), ({"0", "3"}), ({"5", "9"})}
                cmd.Parameters.Clear()
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = 1
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = "B10T"
                cmd.Parameters.Add("KTR", OdbcType.Char).Value = r(0)
                cmd.Parameters.Add("AZNR", OdbcType.Int).Value = CInt(r(1))
                cmd.Parameters.Add("BNR", OdbcType.Char).Value = "R" & r(1)
                cmd.ExecuteNonQuery()
            Next
        End Using
        BAR.BAR_Global.PR_FIRMA = 1
        BAR.BAR_Global.PROJEKT_NR = "B10T"

        Using frm As New BAR.KAL350, cnn As New OdbcConnection(CnnKAIBS)
            cnn.Open()
            GetType(BAR.KAL350).GetField("cnnPGMKAIBS", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frm, cnn)
            Dim lUpNeu As MethodInfo = GetType(BAR.KAL350).GetMethod("L_UP_NEU", BindingFlags.NonPublic Or BindingFlags.Instance)

            Dim args() As Object = {"0", 0}
            lUpNeu.Invoke(frm, args)
            Assert.Equal(4, args(1))

            args = New Object() {"7", 0}
            lUpNeu.Invoke(frm, args)
            Assert.Equal(1, args(1))
        End Using
    End Sub


    ' Project B10T with one position (tender 100, invoiced 120), its type and one cost type, for
    ' the screens that refuse a project without them.
    Private Shared Sub Projekt()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B10T'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
            cmd.CommandText = "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B10T'"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, BIETER, OZ_MASKE, OZ_S1_STELLEN, OZ_PO_STELLEN) VALUES (1, 'B10T', 'Neubau Kita', '0', '11PPPP', 2, 4)"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, DRUCK_OZ, TEXT, DIM, LV_MENGE, SF_MENGE, POSART) VALUES (1, 'B10T', '   :   :   :   :  1:      10:   ', 'F', '01.0010', 'Mauerwerk KS 24', 'm2', 100, 120, '1')"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "DELETE FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B10T'"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B10T'"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, BGK_AUS, BGK, AGK, WUG) VALUES (1, 'B10T', 'A', '1', 'Lohnkosten', 'Lohn', 'L', 'F', 1, 1, 1)"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "DELETE FROM KABPOA WHERE FIRMA = 1 AND PROJEKT = 'B10T'"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NEP) VALUES (1, 'B10T', 1, 'N', 'Normalposition', 'F')"
            cmd.ExecuteNonQuery()
        End Using
        B03Tests.Glob("PROJEKT_NR") = "B10T"
        B03Tests.Glob("PROJEKT_AKT") = "B10T"
    End Sub

    ' KAL370's menu and option entries (joined in KAL370.25.vb), clicked in the running screen:
    ' tsm_OZ shows the position options, CB_UNZ (signature line) needs one position per page and
    ' that excludes the single sheet print, the quantity transfer takes one target, tsm_NORM puts
    ' the window at the desktop origin and tsm_KAL113 opens the position print.
    <Fact>
    Public Sub KAL370_menu_entries_do_what_their_handlers_say()
        Dim l As New B03Tests.Lauf
        Projekt()
        Dim optionen As Boolean, unz As Boolean, einOz As Boolean, einBla As Boolean, lv As Boolean, va As Boolean
        Dim ort As Point = New Point(-1, -1), kal113 As Boolean
        Dim klick = Sub(n As String) CType(B03Tests.Teil(l.Haupt, n), ToolStripItem).PerformClick()
        l.Dann(Sub()
                   optionen = CType(B03Tests.Teil(l.Haupt, "GB_OPTIONEN"), Control).Visible
                   klick("tsm_OZ")
                   optionen = optionen <> CType(B03Tests.Teil(l.Haupt, "GB_OPTIONEN"), Control).Visible
                   B03Tests.Teil(l.Haupt, "CB_1OZ").Checked = False
                   B03Tests.Teil(l.Haupt, "CB_EINBLA").Checked = True
                   B03Tests.Teil(l.Haupt, "CB_UNZ").Checked = True
                   unz = B03Tests.Teil(l.Haupt, "CB_UNZ").Checked
                   einOz = B03Tests.Teil(l.Haupt, "CB_1OZ").Checked
                   einBla = B03Tests.Teil(l.Haupt, "CB_EINBLA").Checked
                   B03Tests.Teil(l.Haupt, "tsm_MÜ_LV").Checked = True
                   klick("tsm_MÜ_VA")
                   lv = B03Tests.Teil(l.Haupt, "tsm_MÜ_LV").Checked
                   B03Tests.Teil(l.Haupt, "tsm_MÜ_VA").Checked = True
                   va = B03Tests.Teil(l.Haupt, "tsm_MÜ_VA").Checked
                   l.Haupt.Location = New Point(50, 40)
                   klick("tsm_NORM")
                   ort = l.Haupt.Location
               End Sub)
        l.Dann(Sub() klick("tsb_KAL113"))
        l.Dann(Sub()
                   kal113 = l.Offen("KAL113") IsNot Nothing
                   If kal113 Then l.Offen("KAL113").Close()
               End Sub)
        l.Starte("KAL370")
        Assert.True(optionen)
        Assert.True(unz And einOz)
        Assert.False(einBla)
        Assert.False(lv)
        Assert.True(va)
        Assert.Equal(New Point(0, 0), ort)
        Assert.True(kal113)
    End Sub

    ' KABKO500 (cost entry) and KABNK510 (quantities of the final invoice), opened from KABPR111's
    ' menu, check at their start that the company is entitled to them by name. The sample company
    ' is not, so each says so and closes, giving KABPR111 back to the user.
    <Fact>
    Public Sub KABKO500_and_KABNK510_refuse_a_company_not_entitled_to_them()
        Projekt()
        Dim vorher As Object = AktuellesProjekt("B10T")
        Dim meldungen As New List(Of String)
        Dim frei As New List(Of Boolean), fehler As New List(Of String)
        For Each m In {"KABKO500", "KABNK510"}
            Dim maske As String = m
            Dim l As New B03Tests.Lauf
            l.Dann(Sub() Klick(l.Haupt, "tsm_" & maske))
            l.Dann(Sub() frei.Add(l.Haupt.Enabled))
            l.Starte("KABPR111")
            meldungen.AddRange(l.Meldungen)
            fehler.AddRange(l.Fehler)
        Next
        AktuellesProjekt(vorher)
        Assert.Equal({True, True}, frei)
        Assert.DoesNotContain(fehler, Function(f) f.StartsWith("System.ObjectDisposedException"))
        Assert.Contains(meldungen, Function(t) t.Contains("'Kostenerfassung' keine Berechtigung"))
        Assert.Contains(meldungen, Function(t) t.Contains("'Nachkalkulation' keine Berechtigung"))
    End Sub

    ' Makes the project the user's current one (KAUSER.PROJEKT, which KABPR111 reads at its start)
    ' and returns the one before.
    Private Shared Function AktuellesProjekt(projekt As Object) As Object
        Dim vorher As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT PROJEKT FROM KAUSER WHERE BENUTZER = ?", "IBS")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("INSERT INTO KAUSER (BENUTZER) SELECT 'IBS' FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM KAUSER WHERE BENUTZER = 'IBS')", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
            cmd.CommandText = "UPDATE KAUSER SET PROJEKT = ? WHERE BENUTZER = 'IBS'"
            cmd.Parameters.Add("PROJEKT", OdbcType.VarChar).Value = projekt
            cmd.ExecuteNonQuery()
        End Using
        Return If(vorher.Rows.Count = 0, DBNull.Value, vorher.Rows(0)(0))
    End Function

    ' Types the cost element of B10T's position in KABEN220 and its invoice price 80 in KABPO113, then opens a print screen from
    ' KABPR111's menu for the user's current project B10T, with the sample's template folder,
    ' chooses PDF and the given options and prints with F8; asserts that
    ' <screen>_..._<user>.PDF was written to TMPDIR, that the screen then closed and gave KABPR111
    ' back to the user, and returns the data the screen handed to the report (its LLDRUCK) and the
    ' messages answered with OK on the way; a take-off line given is typed in KABME310 first, and
    ' SQL given (more starting data) runs after the sample project is written.
    Private Shared Function DruckeProjekt(maske As String, Optional meldungen As List(Of String) = Nothing, Optional optionen() As String = Nothing, Optional aufmass As String = Nothing, Optional daten() As String = Nothing) As DataSet
        Projekt()
        For Each befehl In If(daten, {})
            Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand(befehl, cnn)
                cnn.Open()
                cmd.ExecuteNonQuery()
            End Using
        Next
        Dim vorher As Object = AktuellesProjekt("B10T")
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B10L_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        Dim l As New B03Tests.Lauf
        ' The position's cost element (wage 1, 25 per unit), typed in KABEN220.
        B03Tests.Aktuell(l, "B10T")
        If aufmass IsNot Nothing Then B09Tests.Erfasse(l, "01", aufmass)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABEN220"))
        l.Dann(Sub()
                   B06Tests.Erfasse(l.Offen("KABEN220"), "BEZ=Maurer KA_=1 KOS=25")
                   Klick(l.Offen("KABEN220"), "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KABEN220").Close())
        Preis(l, "1", "10", 80D)
        l.Dann(Sub()
                   B03Tests.Glob("TMPDIR") = tmp
                   Klick(l.Haupt, "tsm_" & maske)
               End Sub)
        Dim seiten As Integer = 0
        Dim maskeForm As Form = Nothing
        l.Dann(Sub()
                   maskeForm = l.Offen(maske)
                   B03Tests.Teil(maskeForm, "CB_PDF").Checked = True
                   For Each o In If(optionen, {})
                       GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(B03Tests.Teil(maskeForm, o), {EventArgs.Empty})
                   Next
                   Klick(maskeForm, "F8")
               End Sub)
        l.Dann(Sub()
                   If l.Offen(maske) IsNot Nothing Then l.Offen(maske).Close()
                   ' KABPR111 clears the temporary folder when it closes: the report is read before.
                   For Each datei In IO.Directory.GetFiles(tmp, maske & "_*IBS.PDF")
                       Using pdf = PdfSharp.Pdf.IO.PdfReader.Open(datei, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                           seiten = pdf.PageCount
                       End Using
                   Next
               End Sub)
        Dim frei As Boolean = False
        l.Dann(Sub() frei = l.Haupt.Enabled)
        l.Starte("KABPR111")
        AktuellesProjekt(vorher)
        IO.Directory.Delete(tmp, True)
        meldungen?.AddRange(l.Meldungen)
        Assert.True(seiten > 0)
        Assert.True(frei)
        Assert.DoesNotContain(l.Fehler, Function(f) f.StartsWith("System.ObjectDisposedException"))
        Return CType(B03Tests.Teil(maskeForm, "LLDRUCK"), DataSet)
    End Function

    ' KAL374 (quantities over or under the tender, REB), opened from KABPR111's menu: F8 hands
    ' each position whose invoiced quantity (chosen instead of the measured one) is 10 % or more
    ' off the tender, per cost type, to the report, which writes the PDF: 120 invoiced against 100
    ' tendered is 10 over the 110 % bound, at the position's cost of 25 for cost type 1.
    <Fact>
    Public Sub KAL374_F8_prints_the_positions_off_the_tender_quantity_to_PDF()
        Dim daten As DataTable = DruckeProjekt("KAL374", optionen:={"CB_IST_SFA"}).Tables("DATEN")
        Dim pos As DataRow = daten.Select("GRUPPE = '100'").Single
        Assert.Equal({"01.0010", "100,000", "120,000", "-10,000", "25,00", "-250,00"}, {pos("Gruppe_100_OZ"), pos("Gruppe_100_Sollmenge"), pos("Gruppe_100_Istmenge"), pos("Gruppe_100_Differenzmenge"), pos("Gruppe_100_Position_Kostenansatz"), CStr(pos("Gruppe_100_Position_Summe_Kostenansatz"))})
        Assert.Equal("-250,00", daten.Select("GRUPPE = '300'").Single()("Gruppe_300_KA_Summe"))
    End Sub

    ' KAL374 with a position text longer than 30 characters: the report's short text holds its
    ' first 30 characters.
    <Fact>
    Public Sub KAL374_hands_the_first_30_characters_of_a_long_position_text()
        Dim text As String = "Mauerwerk KS 24 cm, Kalkzementmoertel IIa"
        Dim daten As DataTable = DruckeProjekt("KAL374", optionen:={"CB_IST_SFA"}, daten:={"UPDATE KABPOS SET TEXT = '" & text & "' WHERE FIRMA = 1 AND PROJEKT = 'B10T'"}).Tables("DATEN")
        Assert.Equal(text.Substring(0, 30), daten.Select("GRUPPE = '100'").Single()("Gruppe_100_Kurztext_30"))
    End Sub

    ' KAL373 (tender against invoiced quantities), opened from KABPR111's menu: F8 with the
    ' invoiced quantities hands each position with its quantities, their difference and its
    ' percentage, and its amounts at the invoice price, to the report, and the project's totals
    ' (tender 100 m2 and invoiced 120 m2 at 80).
    <Fact>
    Public Sub KAL373_F8_prints_tender_against_invoiced_quantities_to_PDF()
        Dim daten As DataTable = DruckeProjekt("KAL373", optionen:={"CB_IST_SFA"}).Tables("DATEN")
        Dim pos As DataRow = daten.Select("GRUPPE = '105'").Single
        Assert.Equal({"01.0010", "100,000", "120,000", "20,000", "20,00"}, {pos("OZ"), pos("Sollmenge"), pos("Istmenge"), pos("Soll-Ist_Menge"), pos("Soll-Ist_Menge_Pro")})
        Assert.Equal({"8.000,00", "9.600,00", "-1.600,00"}, {pos("Sollbetrag"), pos("Istbetrag"), pos("Soll-Ist_Betrag")})
        Dim summe As DataRow = daten.Select("GRUPPE = '320'").Single
        Assert.Equal({"8.000,00", "9.600,00", "1.600,00"}, {summe("Sollbetrag"), summe("Istbetrag"), summe("Soll-Ist_Betrag")})
    End Sub

    ' KAL370 (take-off print), opened from KABPR111's menu with its standard template: F8 puts the
    ' company's address (umlauts read over ODBC) at the head and reads the sheets of the project
    ' (sheet 01 with line 0001A1, 2*3,5, typed in KABME310) and hands each line with its result and
    ' each position with its quantity and total from the sheets to the report.
    <Fact>
    Public Sub KAL370_F8_prints_the_take_off_sheets_to_PDF()
        Dim meldungen As New List(Of String)
        Dim druck As DataSet = DruckeProjekt("KAL370", meldungen, aufmass:="01.0010 0001A1 2*3,5")
        ' Without a PDF viewer the screen says so; after OK the windows stay (checked above).
        Assert.Contains(meldungen, Function(m) m.Contains("PDF Standardanzeigeprogramm (Acrobat.exe oder AcroRd32.exe) wurde nicht gefunden"))
        Assert.Equal("Probebau GmbH · Hoch- und Tiefbau · Hauptstraße 1 · D10115 Berlin", druck.Tables("KOPF").Rows(0)("Absender_Adresse"))
        Dim daten As DataTable = druck.Tables("POSITION")
        Dim zeile As DataRow = daten.Select("GRUPPE = '210'").Single
        Assert.Equal({"01", "0001A1", "2*3,5=", "7,000"}, {zeile("BLATT"), zeile("ADRESSE"), zeile("TERM"), zeile("Ergebnis")})
        Dim pos As DataRow = daten.Select("GRUPPE = '410'").Single
        Assert.Equal({"01.0010", "7,000", "80,00", "560,00"}, {pos("OZ"), pos("MENGE"), pos("EP"), pos("GP")})
    End Sub

    ' KAL370 (take-off print), opened from KABPR111's menu, prints single sheets (CB_EINBLA) chosen
    ' by the sheet text typed in FILTER: of B0708's sheets 03 and 04 only 04, named "Keller" in KABBL310,
    ' hands its line (0004A1, 2*3,5) with its result to the report.
    <Fact>
    Public Sub KAL370_F8_prints_the_single_sheets_found_by_their_text()
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B10F_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        Dim l As New B03Tests.Lauf
        Dim f As Form = Nothing
        Dim druck As DataSet = Nothing
        Dim taste = Sub(c As Object) GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New KeyEventArgs(Keys.Return)})
        B03Tests.Aktuell(l, "B0708")
        B09Tests.Erfasse(l, "03", "01.0010 0003A1 4*1,25")
        B09Tests.Erfasse(l, "04", "01.0010 0004A1 2*3,5")
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub() Klick(l.Offen("KABME310"), "F3"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KABBL310"), "H_BLATT").Value = "04"
                   taste(B03Tests.Teil(l.Offen("KABBL310"), "H_BLATT"))
               End Sub)
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KABBL310"), "TEXT_01").Value = "Keller"
                   Klick(l.Offen("KABBL310"), "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KABBL310").Close())
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Dann(Sub()
                   B03Tests.Glob("TMPDIR") = tmp
                   Klick(l.Haupt, "tsm_KAL370")
               End Sub)
        l.Dann(Sub()
                   f = l.Offen("KAL370")
                   B03Tests.Teil(f, "CB_PDF").Checked = True
                   B03Tests.Teil(f, "CB_1OZ").Checked = False
                   B03Tests.Teil(f, "CB_EINBLA").Checked = True
                   B03Tests.Teil(f, "FILTER").Value = "Keller"
                   Klick(f, "F8")
               End Sub)
        l.Dann(Sub()
                   druck = CType(B03Tests.Teil(f, "LLDRUCK"), DataSet)
                   If l.Offen("KAL370") IsNot Nothing Then l.Offen("KAL370").Close()
               End Sub)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Dim zeile As DataRow = druck.Tables("POSITION").Select("GRUPPE = '210'").Single
        Assert.Equal({"04", "0004A1", "7,000"}, {zeile("BLATT"), zeile("ADRESSE"), zeile("Ergebnis")})
    End Sub

    ' KAL370's sheet overview (Funktionen, HVAB), opened from KABPR111's menu for B0708 with sheets
    ' 03 and 04, whose date is set to 01.02.2024 in KABBL310: F8 hands each sheet with its own
    ' date and its positions to the report.
    <Fact>
    Public Sub KAL370_F8_hands_each_sheet_of_the_overview_with_its_own_date()
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B10H_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        Dim l As New B03Tests.Lauf
        Dim f As Form = Nothing
        Dim druck As DataSet = Nothing
        Dim taste = Sub(c As Object) GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New KeyEventArgs(Keys.Return)})
        B03Tests.Aktuell(l, "B0708")
        B09Tests.Erfasse(l, "03", "01.0010 0003A1 4*1,25")
        B09Tests.Erfasse(l, "04", "01.0010 0004A1 2*3,5")
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub() Klick(l.Offen("KABME310"), "F3"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KABBL310"), "H_BLATT").Value = "04"
                   taste(B03Tests.Teil(l.Offen("KABBL310"), "H_BLATT"))
               End Sub)
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KABBL310"), "H_DATUM").Value = New Date(2024, 2, 1)
                   Klick(l.Offen("KABBL310"), "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KABBL310").Close())
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Dann(Sub()
                   B03Tests.Glob("TMPDIR") = tmp
                   Klick(l.Haupt, "tsm_KAL370")
               End Sub)
        l.Dann(Sub()
                   f = l.Offen("KAL370")
                   B03Tests.Teil(f, "CB_PDF").Checked = True
                   B03Tests.Teil(f, "tsm_HVAB").Checked = True
                   Klick(f, "F8")
               End Sub)
        l.Dann(Sub()
                   druck = CType(B03Tests.Teil(f, "LLDRUCK"), DataSet)
                   If l.Offen("KAL370") IsNot Nothing Then l.Offen("KAL370").Close()
               End Sub)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        ' Only the two sheets typed here count: other tests of the class may leave further sheets of B0708.
        Dim blaetter = druck.Tables("POSITION").Select("GRUPPE = 'HVAB'").Select(Function(r) r("HVAB_Blatt").ToString & " " & CDate(r("HVAB_Datum")).ToString("dd.MM.yyyy") & " " & r("HVAB_OZ").ToString).Where(Function(z) z.StartsWith("03 ") OrElse z.StartsWith("04 "))
        Assert.Equal({"03 " & Date.Today.ToString("dd.MM.yyyy") & " 01.0010", "04 01.02.2024 01.0010"}, blaetter)
    End Sub

    ' KAL350 (invoice print), opened from KABPR111's menu for project B10T, reads the project at
    ' its start and offers the e-invoice formats (ZUGFeRD, XRechnung, UBL) only to the companies
    ' entitled to them by name; the sample company is not, so all three are off and locked.
    <Fact>
    Public Sub KAL350_starts_on_the_project_and_locks_e_invoices_for_a_company_not_entitled()
        Projekt()
        Dim vorher As Object = AktuellesProjekt("B10T")
        Dim l As New B03Tests.Lauf
        Dim titel As String = Nothing, aus As New List(Of Boolean)
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B10T"
                   Klick(l.Haupt, "tsm_KAL350")
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KAL350")
                   titel = f.Text
                   For Each n In {"CB_ZUG", "CB_XRECHNUNG", "CB_UBL"}
                       aus.Add(Not B03Tests.Teil(f, n).Checked And Not B03Tests.Teil(f, n).Enabled)
                   Next
                   f.Close()
               End Sub)
        l.Starte("KABPR111")
        AktuellesProjekt(vorher)
        Assert.Contains("B10T / Neubau Kita", titel)
        Assert.Equal({True, True, True}, aus)
    End Sub

    ' The invoice prices as a user sets them: KABGL113 (global change of positions) from
    ' KABPR111's menu, F2 marks every position and B_EP, answered OK, takes each one's target
    ' price, or its calculated price where it has none, as its invoice price (KABPOS EP_FAK).
    Private Shared Sub Preise(l As B03Tests.Lauf)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABGL113"))
        l.Dann(Sub()
                   Klick(l.Offen("KABGL113"), "F2")
                   Klick(l.Offen("KABGL113"), "B_EP")
               End Sub)
        l.Dann(Sub() l.Offen("KABGL113").Close())
    End Sub

    ' An invoice price typed as a user does: KABPO113 (positions) from KABPR111's menu, the
    ' position's stage and number typed and left, which loads it, its EP-Faktura typed and F8.
    Friend Shared Sub Preis(l As B03Tests.Lauf, stufe As String, position As String, preis As Decimal)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABPO113"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABPO113")
                   B03Tests.Teil(f, "H_ST1").Value = stufe
                   B03Tests.Teil(f, "H_POS").Value = position
                   B03Tests.Teil(f, "H_IND").Value = ""
                   For Each feld In {"H_ST1", "H_POS", "H_IND"}
                       GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(B03Tests.Teil(f, feld), {EventArgs.Empty})
                   Next
               End Sub)
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KABPO113"), "EP_FAK").Value = preis
                   Klick(l.Offen("KABPO113"), "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KABPO113").Close())
    End Sub

    ' KABPO113 (positions) for B0708, a project with a building file, on editing (the quantity field
    ' entered): Funktionen, Export, Standard, answered with "Ausgabe bearbeiten", shows the list in
    ' its grid, and F8 exports it to the user's file <TMPDIR>IBS.xls.
    <Fact>
    Public Sub KABPO113_F8_exports_the_edited_list_to_the_users_file()
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B10X_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABPRZ WHERE FIRMA = 1 AND PROJEKT = 'B0708'")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPRZ (FIRMA, PROJEKT, DATEN) VALUES (1, 'B0708', 'BAUAKTE=B0708' || CHR(27))")
        B03Tests.Abfrage(CnnKAIBS, "UPDATE KASFIT SET BAUAKTE = ? WHERE FIRMA = 1", tmp)
        Dim l As New B03Tests.Lauf
        Dim f As Form = Nothing
        Dim exportiert As Boolean = False
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub()
                   B03Tests.Glob("TMPDIR") = tmp
                   Klick(l.Haupt, "tsm_KABPO113")
               End Sub)
        l.Dann(Sub()
                   f = l.Offen("KABPO113")
                   CType(B03Tests.Teil(f, "LV_MENGE"), Control).Focus()
               End Sub)
        l.Dann(Sub()
                   ' "Ausgabe bearbeiten" (B2), then OK on the hint that the grid now shows.
                   AddHandler CType(B03Tests.Teil(f, "DRANZ"), Control).VisibleChanged, Sub() l.Antwort = "F1"
                   l.Antwort = "F3"
                   Klick(f, "tsm_STANDARD")
               End Sub)
        l.Dann(Sub() Klick(f, "F8"))
        l.Dann(Sub()
                   exportiert = IO.File.Exists(tmp & "IBS.xls")
                   f.Close()
               End Sub)
        Try
            l.Starte("KABPR111")
        Finally
            B03Tests.Abfrage(CnnKAIBS, "UPDATE KASFIT SET BAUAKTE = NULL WHERE FIRMA = 1")
            B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABPRZ WHERE FIRMA = 1 AND PROJEKT = 'B0708'")
            If IO.Directory.Exists(tmp) Then IO.Directory.Delete(tmp, True)
        End Try
        Assert.True(exportiert)
    End Sub

    ' KAL350 (invoice print), opened from KABPR111's menu for the sample project B0708 on the
    ' sample's document range, tax key and template folder (KAL350_STD.LST), with the invoice
    ' prices taken over in KABGL113 (01.0010: calculated 80, 01.0020: target 45) and its take-off typed in KABME310 (sheet 01 for the invoicing quantity, 01.0010:
    ' 2*3,5 = 7 m3, 01.0020: 4*1,25 = 5 m2): F3 gives the number, and F8 with PDF and the sheets'
    ' quantities chosen, clicked with the mouse, prints the invoice once (7 x 80 + 5 x 45 = 785,00 net, 149,15 VAT) to
    ' KAL350_<user>.PDF in TMPDIR, books it in KABPRA under its number (934,15 gross) and closes,
    ' which gives KABPR111 back to the user.
    <Fact>
    Public Sub KAL350_F8_prints_the_invoice_to_PDF()
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B10R_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        Dim l As New B03Tests.Lauf
        Dim text As String = "", frei As Boolean = False
        B03Tests.Aktuell(l, "B0708")
        Preise(l)
        B09Tests.Erfasse(l, "01", "01.0010 0001A1 2*3,5", "01.0020 0001A2 4*1,25")
        l.Dann(Sub()
                   B03Tests.Glob("TMPDIR") = tmp
                   Klick(l.Haupt, "tsm_KAL350")
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KAL350"), "F3"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KAL350"), "CB_PDF").Checked = True
                   ' The quantities of the take-off sheets (list quantity), sheet 01.
                   B03Tests.Teil(l.Offen("KAL350"), "DD_MKZ").Value = "3"
                   B03Tests.Teil(l.Offen("KAL350"), "H_BLVON").Value = "01"
                   B03Tests.Teil(l.Offen("KAL350"), "H_BLBIS").Value = "01"
                   Maus(B03Tests.Teil(l.Offen("KAL350"), "F8"))
               End Sub)
        l.Dann(Sub()
                   If IO.File.Exists(tmp & "KAL350_IBS.PDF") Then text = B08Tests.PdfText(tmp & "KAL350_IBS.PDF")
                   If l.Offen("KAL350") IsNot Nothing Then l.Offen("KAL350").Close()
               End Sub)
        l.Dann(Sub() frei = l.Haupt.Enabled)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.True(frei)
        Dim r As DataRow = B03Tests.Abfrage(CnnKAIBS, "SELECT * FROM KABPRA WHERE FIRMA = 1 AND PROJEKT = ?", "B0708").Rows.Cast(Of DataRow).Single()
        Assert.Equal({"1", "785,00", "934,15"}, {CStr(r("BNR")).Trim, CDec(r("LSTAND")).ToString("0.00"), CDec(r("RSUM_E")).ToString("0.00")})
        Assert.Contains("560,00", text)
        Assert.Contains("149,15", text)
    End Sub

    ' KAL350's quantity comparison (Funktionen, Mengen Soll/Istvergleich, Ausgabe PDF), opened from
    ' KABPR111's menu for the sample project B0708 with take-off sheet 05 (line 0005A1, 2*3,5):
    ' with only a first sheet given and no last one, the sheets from it on count, so the PDF shows
    ' 7,000 as the actual quantity of 01.0010.
    <Fact>
    Public Sub KAL350_quantity_comparison_counts_the_sheets_from_the_first_one_given()
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B10S_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        Dim l As New B03Tests.Lauf
        Dim text As String = ""
        B03Tests.Aktuell(l, "B0708")
        B09Tests.Erfasse(l, "05", "01.0010 0005A1 2*3,5")
        l.Dann(Sub()
                   B03Tests.Glob("TMPDIR") = tmp
                   Klick(l.Haupt, "tsm_KAL350")
               End Sub)
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KAL350"), "tsm_PDF").Checked = True
                   B03Tests.Teil(l.Offen("KAL350"), "tsb_BVON").Text = "05"
                   Klick(l.Offen("KAL350"), "tsm_SOLLIST")
               End Sub)
        l.Dann(Sub() If IO.File.Exists(tmp & "IBS.pdf") Then text = B08Tests.PdfText(tmp & "IBS.pdf"))
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.Contains("7,000", text)
    End Sub

    ' KAL350 on the sample's document range set to count in 15 digits (RNR15 500): F3 gives 501,
    ' and F8, which prints the invoice, stores 501 in RNR15, so the next F3 does not hand out 501
    ' again.
    <Fact>
    Public Sub KAL350_F8_moves_on_a_document_range_that_counts_in_RNR15()
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B10N_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        Dim bkr As String = "UPDATE KASBKR SET RNR = 0, RNR15 = ? WHERE FIRMA = 1 AND JAHR = 0 AND BKR = 0"
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand(bkr, cnn)
            cnn.Open()
            cmd.Parameters.Add("RNR15", OdbcType.Char).Value = "500"
            cmd.ExecuteNonQuery()
        End Using
        Dim l As New B03Tests.Lauf
        Dim nummer As String = ""
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub()
                   B03Tests.Glob("TMPDIR") = tmp
                   Klick(l.Haupt, "tsm_KAL350")
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KAL350"), "F3"))
        l.Dann(Sub()
                   nummer = CStr(B03Tests.Teil(l.Offen("KAL350"), "H_BNR").Value).Trim
                   B03Tests.Teil(l.Offen("KAL350"), "CB_PDF").Checked = True
                   Maus(B03Tests.Teil(l.Offen("KAL350"), "F8"))
               End Sub)
        l.Dann(Sub()
                   If l.Offen("KAL350") IsNot Nothing Then l.Offen("KAL350").Close()
               End Sub)
        Dim stand As DataRow
        Try
            l.Starte("KABPR111")
            stand = B03Tests.Abfrage(CnnKAIBS, "SELECT RNR, RNR15 FROM KASBKR WHERE FIRMA = 1 AND JAHR = 0 AND BKR = 0").Rows(0)
        Finally
            IO.Directory.Delete(tmp, True)
            Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand(bkr, cnn)
                cnn.Open()
                cmd.Parameters.Add("RNR15", OdbcType.Char).Value = DBNull.Value
                cmd.ExecuteNonQuery()
                cmd.CommandText = "DELETE FROM KABPRA WHERE FIRMA = 1 AND PROJEKT = 'B0708'"
                cmd.Parameters.Clear()
                cmd.ExecuteNonQuery()
            End Using
        End Try
        Assert.Equal({"501", "501", "0"}, {nummer, CStr(stand("RNR15")).Trim, CStr(stand("RNR"))})
    End Sub

    ' KABUB795 (target costs to cost accounting), opened from KABPR111's menu: it lists only the
    ' projects flagged for the transfer (KZ_SOLL_BEBU), and F8 with none of them marked transfers
    ' nothing and says so.
    <Fact>
    Public Sub KABUB795_lists_the_flagged_projects_and_transfers_only_marked_ones()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER IN ('B10U1', 'B10U2')", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
            cmd.CommandText = "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, KOSTENSTELLE, KZ_SOLL_BEBU) VALUES (1, 'B10U1', 'Halle', 4711, 'T'), (1, 'B10U2', 'Garage', 4712, 'F')"
            cmd.ExecuteNonQuery()
        End Using
        Dim l As New B03Tests.Lauf
        Dim nummern As New List(Of String)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABUB795"))
        l.Dann(Sub()
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(l.Offen("KABUB795"), "PRANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                       nummern.Add(CStr(r.Cells("NUMMER").Value).Trim)
                   Next
                   Klick(l.Offen("KABUB795"), "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KABUB795").Close())
        l.Starte("KABPR111")
        Assert.Contains("B10U1", nummern)
        Assert.DoesNotContain("B10U2", nummern)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Sie haben keine Projekt(e) zur Übergabe markiert!"))
    End Sub

    ' KABUB795 with no project flagged for the transfer (as in the sample): its message, and
    ' KABPR111, which showed it as a dialog, stays open and usable.
    <Fact>
    Public Sub KABUB795_without_flagged_projects_says_so_and_leaves_KABPR111_usable()
        B03Tests.Abfrage(CnnKAIBS, "UPDATE KABPRO SET KZ_SOLL_BEBU = 'F' WHERE FIRMA = 1")
        Dim l As New B03Tests.Lauf
        Dim frei As Boolean
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABUB795"))
        l.Dann(Sub() frei = l.Haupt.Visible AndAlso l.Haupt.Enabled AndAlso l.Offen("KABUB795") Is Nothing)
        l.Starte("KABPR111")
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Es sind keine Projekte mit dem Kennzeichen 'Übergabe Bebu' vorhanden"))
        Assert.True(frei)
    End Sub

    ' KABUB795 on a cost element typed in KABEN220 (material 200 at 10 per m2 for 01.0010, saved
    ' with F8) and the take-off of 7 m2 typed in KABME310 this month (sheet 01, 2*3,5): F8 with
    ' the project marked posts 7 x 10 to the project's cost centre on the cost type's account; an
    ' open posting of the cost centre from an earlier run is replaced.
    <Fact>
    Public Sub KABUB795_posts_the_cost_elements_typed_in_KABEN220()
        Dim monat As New Date(Date.Today.Year, Date.Today.Month, 1)
        Dim oz As String = "   :   :   :   :  1:      10:   "
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each befehl In {"DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B10U3'", "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, KOSTENSTELLE, KZ_SOLL_BEBU, OZ_S1_STELLEN, OZ_PO_STELLEN, OZ_IX_STELLEN) VALUES (1, 'B10U3', 'Lager', 4713, 'T', 2, 4, 0)",
                                "INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NURTEXT, NEP) VALUES (1, 'B10U3', 1, 'N', 'Normalposition', 'F', 'F')",
                                "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE, EP_KAL, EP_ZIEL, POSART) VALUES (1, 'B10U3', '" & oz & "', 'F', 'Mauerwerk', 7, 0, 0, '1')",
                                "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, BEBU_SACH, ML, ZFAK, BFAK, KFAK, BGK, AGK, WUG, MIT_FAK, MIT_LEI) VALUES (1, 'B10U3', 'A', '200', 'Material', 'Mat.', 'M', 'B', 'F', 4000, 0, 1, 1, 1, 1, 1, 1, 'T', 'T')"}
                cmd.CommandText = befehl
                cmd.ExecuteNonQuery()
            Next
        End Using
        Using cnn As New OdbcConnection(B03Tests.CnnDBIBS), cmd As New OdbcCommand("INSERT INTO CTEPOS (FIRMA, MONAT, KST, SACH_KTO, LFD_NR, STAT, BETRAG) VALUES (1, ?, 4713, 4000, 1, 0, 999)", cnn)
            cnn.Open()
            cmd.Parameters.Add("MONAT", OdbcType.DateTime).Value = monat
            cmd.ExecuteNonQuery()
        End Using
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B10U_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        Dim l As New B03Tests.Lauf
        B03Tests.Aktuell(l, "B10U3")
        B09Tests.Erfasse(l, "01", "01.0010 0001A1 2*3,5")
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABEN220"))
        l.Dann(Sub()
                   B06Tests.Erfasse(l.Offen("KABEN220"), "BEZ=Kalksandstein ME_=m2 KA_=200 KOS=10")
                   Klick(l.Offen("KABEN220"), "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KABEN220").Close())
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABUB795"))
        l.Dann(Sub()
                   B03Tests.Glob("TMPDIR") = tmp
                   Dim f As Form = l.Offen("KABUB795")
                   B03Tests.Teil(f, "MONAT").Value = monat
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(f, "PRANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                       r.Cells("MARK").Value = (CStr(r.Cells("NUMMER").Value).Trim = "B10U3")
                   Next
                   Klick(f, "F8")
               End Sub)
        Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(B02Tests).TypeHandle)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Dim buchungen As DataTable = B03Tests.Abfrage(B03Tests.CnnDBIBS, "SELECT SACH_KTO, BETRAG, MENGE, ME, STAMM_TEXT FROM CTEPOS WHERE FIRMA = 1 AND KST = 4713")
        Assert.Equal({"4000 70 7 m2 Kalksandstein"}, buchungen.Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0)).ToString("0") & " " & CDec(r(1)).ToString("0.##") & " " & CDec(r(2)).ToString("0.##") & " " & CStr(r(3)).Trim & " " & CStr(r(4)).Trim).ToArray)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("für '1' Projekt(e) die Sollkosten übergeben"))
    End Sub

    ' KAL374K (list for the Excel macro), opened with B_KAPELLMANN from KAL374 (from KABPR111's
    ' menu): F8 writes the project's positions with their tender quantity and its 90 % and 110 %
    ' bounds to the list file in TMPDIR, which the macro workbook then reads (Excel is a
    ' stand-in here).
    <Fact>
    Public Sub KAL374K_F8_writes_the_list_for_the_Excel_macro()
        Projekt()
        Dim vorher As Object = AktuellesProjekt("B10T")
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B10K_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        Dim xls As String = IO.Path.Combine(IO.Path.GetTempPath(), "B10X_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(tmp)
        IO.Directory.CreateDirectory(xls)
        IO.File.WriteAllText(IO.Path.Combine(xls, "KAPELLMANN.XLS"), "")
        IO.File.WriteAllText(IO.Path.Combine(xls, "KAL374.LST"), "")
        Dim liste As String = Nothing
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Glob("DRUCKVORLAGEN") = xls
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B10T"
                   Klick(l.Haupt, "tsm_KAL374")
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KAL374"), "B_KAPELLMANN"))
        l.Dann(Sub()
                   B03Tests.Glob("TMPDIR") = tmp
                   B03Tests.Glob("ExcelVerzeichnis") = xls
                   Dim f As Form = l.Offen("KAL374K")
                   B03Tests.Teil(f, "DNAME").Value = IO.Path.Combine(xls, "KAPELLMANN.XLS")
                   Klick(f, "F8")
               End Sub)
        l.Dann(Sub()
                   liste = IO.File.ReadAllText(tmp & "Cyrovexliste_Projekt_B10T_IBS")
                   If l.Offen("KAL374K") IsNot Nothing Then l.Offen("KAL374K").Close()
               End Sub)
        l.Dann(Sub() If l.Offen("KAL374") IsNot Nothing Then l.Offen("KAL374").Close())
        l.Starte("KABPR111")
        AktuellesProjekt(vorher)
        IO.Directory.Delete(tmp, True)
        IO.Directory.Delete(xls, True)
        Dim zeilen() As String = liste.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal("0;0;", zeilen(1))
        Assert.StartsWith("OZ;ME;PA;Kurztext;LV-Menge;90 %;100 %;", zeilen(2))
        Assert.StartsWith("""01.0010"";m2;N;""Mauerwerk KS 24"";100,000;90,000;110,000;", zeilen(3))
        Assert.Empty(l.Meldungen)
        Assert.Empty(l.Fehler)
    End Sub

    ' KAL374K with the cost type typed into KA11 and the project's alternative type (NEP) typed
    ' into APA1, both left as a user does: the type is taken, the position's wage sums every
    ' sub-item, also one after a sub-item without cost elements, and the position is marked in
    ' the A column of a row as wide as the header.
    <Fact>
    Public Sub KAL374K_list_sums_every_sub_item_and_marks_an_alternative_position()
        Projekt()
        Dim oz As String = "   :   :   :   :  1:      10:   "
        For Each befehl In {"DELETE FROM KAVOR WHERE PROGRAMM = 'KASEX373'", "DELETE FROM KABTL WHERE FIRMA = 1 AND PROJEKT = 'B10T'",
                            "INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NEP) VALUES (1, 'B10T', 2, 'A', 'Alternativposition', 'T')",
                            "UPDATE KABPOS SET POSART = '2' WHERE FIRMA = 1 AND PROJEKT = 'B10T'", "UPDATE KABKOA SET KFAK = 1, ZFAK = 1 WHERE FIRMA = 1 AND PROJEKT = 'B10T'",
                            "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, FAK, LEI) VALUES (1, 'B10T', '" & oz & "', 1, 1, 1), (1, 'B10T', '" & oz & "', 2, 1, 1)",
                            "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, FAK, LEI, KOS) VALUES (1, 'B10T', '" & oz & "', 2, 1, '1', 1, 1, 10)"}
            B03Tests.Abfrage(CnnKAIBS, befehl)
        Next
        Dim vorher As Object = AktuellesProjekt("B10T")
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B10K_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        IO.File.WriteAllText(tmp & "KAPELLMANN.XLS", "")
        IO.File.WriteAllText(tmp & "KAL374.LST", "")
        Dim liste As String = Nothing
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Glob("DRUCKVORLAGEN") = tmp
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B10T"
                   Klick(l.Haupt, "tsm_KAL374")
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KAL374"), "B_KAPELLMANN"))
        l.Dann(Sub()
                   B03Tests.Glob("TMPDIR") = tmp
                   B03Tests.Glob("ExcelVerzeichnis") = tmp
                   For Each feld In {"KA11=1", "APA1=2"}
                       B03Tests.Teil(l.Offen("KAL374K"), feld.Split("="c)(0)).Value = feld.Split("="c)(1)
                       GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(B03Tests.Teil(l.Offen("KAL374K"), feld.Split("="c)(0)), {EventArgs.Empty})
                   Next
               End Sub)
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KAL374K"), "DNAME").Value = tmp & "KAPELLMANN.XLS"
                   Klick(l.Offen("KAL374K"), "F8")
               End Sub)
        l.Dann(Sub()
                   liste = IO.File.ReadAllText(tmp & "Cyrovexliste_Projekt_B10T_IBS")
                   If l.Offen("KAL374K") IsNot Nothing Then l.Offen("KAL374K").Close()
               End Sub)
        l.Dann(Sub() If l.Offen("KAL374") IsNot Nothing Then l.Offen("KAL374").Close())
        l.Starte("KABPR111")
        AktuellesProjekt(vorher)
        IO.Directory.Delete(tmp, True)
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'KASEX373'")
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABTL WHERE FIRMA = 1 AND PROJEKT = 'B10T'")
        Dim zeilen() As String = liste.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim felder() As String = zeilen(3).Split(";"c)
        Assert.Empty(l.Meldungen)
        Assert.Equal("10,00", felder(11))
        Assert.Equal("A", felder(felder.Length - 3))
        Assert.Equal(zeilen(2).Split(";"c).Length, felder.Length)
    End Sub

    ' KAL350VT (distribution list), opened with B_VT from KAL370: F8 refuses a name that cannot
    ' be part of a file name, stores the list under KAL370VT and closes, and KAL370 reads back
    ' the entries marked for printing.
    <Fact>
    Public Sub KAL350VT_stores_the_distribution_list_that_KAL370_reads_back()
        Dim l As New B03Tests.Lauf
        Projekt()
        Dim nachErstem As Boolean
        Dim liste As DataTable = Nothing
        l.Dann(Sub() Klick(l.Haupt, "B_VT"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KAL350VT"), "VT01").Text = "Bauherr/Architekt"
                   Klick(l.Offen("KAL350VT"), "F8")
               End Sub)
        l.Dann(Sub()
                   nachErstem = l.Offen("KAL350VT") IsNot Nothing
                   B03Tests.Teil(l.Offen("KAL350VT"), "VT01").Text = "Bauherr"
                   B03Tests.Teil(l.Offen("KAL350VT"), "VT01_DRU").Checked = True
                   Klick(l.Offen("KAL350VT"), "F8")
               End Sub)
        l.Dann(Sub() liste = CType(l.Haupt.GetType().GetField("dtVT", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(l.Haupt), DataTable))
        l.Starte("KAL370")
        Dim drvor As String = CStr(B03Tests.Abfrage(CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = ? AND BENUTZER = ?", "KAL370VT", "IBS").Rows(0)(0))
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KAVOR WHERE PROGRAMM = 'KAL370VT' AND BENUTZER = 'IBS'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
        End Using
        Assert.True(nachErstem)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("/"))
        Assert.Contains("VT01=Bauherr" & Chr(27), drvor)
        Assert.Equal("Bauherr", CStr(liste.Rows(0)("BEZ")))
        Assert.Equal("T", CStr(liste.Rows(0)("DRU")))
    End Sub

    ' KAL350VT (distribution list), opened with B_VT from KAL370: the field the user went to
    ' keeps the focus when the screen paints itself again.
    <Fact>
    Public Sub KAL350VT_keeps_the_focus_in_the_chosen_field_when_it_paints_again()
        Dim l As New B03Tests.Lauf
        Projekt()
        Dim imFeld As Boolean
        l.Dann(Sub() Klick(l.Haupt, "B_VT"))
        l.Dann(Sub()
                   CType(B03Tests.Teil(l.Offen("KAL350VT"), "VT02"), Control).Focus()
                   l.Offen("KAL350VT").Refresh()
               End Sub)
        l.Dann(Sub()
                   imFeld = CType(B03Tests.Teil(l.Offen("KAL350VT"), "VT02"), Control).ContainsFocus
                   l.Offen("KAL350VT").Close()
               End Sub)
        l.Starte("KAL370")
        Assert.True(imFeld)
    End Sub

    Private Shared Sub Klick(frm As Object, name As String)
        Dim b As Object = B03Tests.Teil(frm, name)
        b.GetType().GetMethod("PerformClick").Invoke(b, Nothing)
    End Sub

    ''' <summary>Clicks a button with the mouse: its left button pressed and let go, as Windows Forms gets them.</summary>
    Friend Shared Sub Maus(knopf As Object)
        Dim b As Control = CType(knopf, Control), h As IntPtr = b.Handle
        For Each m In {&H201, &H202}      ' WM_LBUTTONDOWN (left button), WM_LBUTTONUP
            GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(b, {Message.Create(h, m, New IntPtr(&H202 - m), New IntPtr(5 << 16 Or 5))})
        Next
    End Sub

End Class
