Imports System.Data.Odbc
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' BAR chunk B08: general invoicing (KABRK300) and its lists, on the sample database.
Public Class B08Tests

    Private Const CnnDBIBS As String = "uid=DBIBS;dsn=DBIBS;pwd=ibs"
    Private Const Alle As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    Private Shared Sub Setze(ByVal typ As String, ByVal name As String, ByVal wert As Object)
        GetType(BAR.KABRK300).Assembly.GetType(typ).GetField(name, Alle).SetValue(Nothing, wert)
    End Sub

    Private Shared Sub Sql(ByVal cmd As OdbcCommand, ByVal text As String, ParamArray werte() As Object)
        cmd.CommandText = text
        cmd.Parameters.Clear()
        For Each wert As Object In werte
            cmd.Parameters.AddWithValue("P" & cmd.Parameters.Count, wert)
        Next
        cmd.ExecuteNonQuery()
    End Sub

    Private Shared Sub Satz(ByVal cmd As OdbcCommand, ByVal firma As Integer, ByVal grp As String, ByVal sl As Integer, ByVal satz As Decimal, ByVal bez As String)
        Sql(cmd, "INSERT INTO GLSL_UST (FIRMA, GRP, SL_UST, SATZ, BEZ) VALUES (?, ?, ?, ?, ?)", firma, grp, sl, satz, bez)
    End Sub

    ' The firm's VAT rates in GLSL_UST and, with mitGruppe, FISTAMM's switch to the group B08G.
    Private Shared Sub Daten(ByVal mitGruppe As Boolean)
        Using cnn As New OdbcConnection(CnnDBIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM FISTAMM WHERE FIRMA = 1 AND IDENT = 'PARA' AND SO_NR = 'FIGLOBAL' AND BENUTZER = '*'")
            Sql(cmd, "DELETE FROM GLSL_UST WHERE (FIRMA = 1 AND GRP = 'GLOBAL') OR (FIRMA = 0 AND GRP = 'B08G')")
            Satz(cmd, 1, "GLOBAL", 1, 19D, "Normal")
            Satz(cmd, 1, "GLOBAL", 2, 7D, "Ermaessigt")
            Satz(cmd, 0, "B08G", 3, 0D, "Steuerfrei")
            If mitGruppe Then
                Sql(cmd, "INSERT INTO FISTAMM (FIRMA, IDENT, SO_NR, BENUTZER, DATEN) VALUES (1, 'PARA', 'FIGLOBAL', '*', ?)",
                    "GLOBAL=T" & Chr(27) & "SL_UST=G" & Chr(27) & "SL_UST_GRP=B08G")
            End If
        End Using
        Setze("BAR.BAR_Global", "US_FIRMA", 1)
    End Sub

    ' The VAT rates that KABRK300 shows in MWANZ (L_HOLE_MW, also run for every invoice sum):
    ' FISTAMM's FIGLOBAL row with GLOBAL=T and SL_UST=G switches to the group rates, kept under
    ' firm 0 and the group SL_UST_GRP; without it the firm's own rates of group GLOBAL. Each row
    ' shows key and text joined.
    Private Shared Function Saetze(ByVal mitGruppe As Boolean) As DataView
        Daten(mitGruppe)
        Dim dv As DataView
        Using frm As New BAR.KABRK300
            frm.cnnPGMDBIBS.ConnectionString = CnnDBIBS
            frm.cnnPGMDBIBS.Open()
            frm.L_HOLE_MW()
            frm.cnnPGMDBIBS.Close()
            Dim mwanz As Object = GetType(BAR.KABRK300).GetProperty("MWANZ", Alle).GetValue(frm)
            dv = CType(mwanz.DataSource, DataView)
        End Using
        Using cnn As New OdbcConnection(CnnDBIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM FISTAMM WHERE FIRMA = 1 AND IDENT = 'PARA' AND SO_NR = 'FIGLOBAL' AND BENUTZER = '*'")
        End Using
        Return dv
    End Function

    <Fact>
    Public Sub Invoicing_lists_the_firms_VAT_rates_with_key_and_text()
        Dim dv As DataView = Saetze(False)
        Assert.Equal(2, dv.Count)
        Assert.Equal("1Normal", dv(0)("ALL").ToString)
        Assert.Equal("2Ermaessigt", dv(1)("ALL").ToString)
    End Sub

    <Fact>
    Public Sub Invoicing_takes_the_group_rates_when_the_global_setting_says_so()
        Dim dv As DataView = Saetze(True)
        Assert.Equal(1, dv.Count)
        Assert.Equal("3Steuerfrei", dv(0)("ALL").ToString)
    End Sub

    ' KABBU300 (handing invoices to the bookkeeping) L_LESE_MW: the rate of an invoice's VAT key
    ' comes from the firm's GLSL_UST rows.
    <Fact>
    Public Sub Booking_reads_the_rate_of_the_invoices_VAT_key()
        Daten(False)
        Using frm As New BAR.KABBU300
            Dim cnn As OdbcConnection = CType(GetType(BAR.KABBU300).GetField("cnnPGMDBIBS", Alle).GetValue(frm), OdbcConnection)
            cnn.ConnectionString = CnnDBIBS
            cnn.Open()
            frm.L_LESE_MW(2)
            cnn.Close()
            Assert.Equal(7D, CDec(GetType(BAR.KABBU300).GetField("mwst_satz", Alle).GetValue(frm)))
        End Using
    End Sub

    ' The user's KABRK300 settings (KAVOR), which a closing test writes, go before each start.
    Private Shared Sub OhneEinstellungen()
        Using cnn As New OdbcConnection(B03Tests.CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM KAVOR WHERE PROGRAMM = 'KABRK300' AND BENUTZER = 'IBS'")
        End Using
    End Sub

    ' KABRK300 opened from KABPR111's menu (380 Allgemeinfaktura) as the program opens it.
    Private Shared Function Faktura(ByVal schritte As Action(Of B03Tests.Lauf, Form)) As B03Tests.Lauf
        OhneEinstellungen()
        Dim l As New B03Tests.Lauf
        Dim rk As Form = Nothing
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABRK300"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   rk = l.Offen("KABRK300")
                   schritte(l, rk)
               End Sub)
        l.Dann(Sub()
                   If Not rk.IsDisposed Then rk.Close()
               End Sub)
        l.Starte("KABPR111")
        Return l
    End Function

    Private Shared Sub Klick(ByVal frm As Form, ByVal name As String)
        Dim c As Object = B03Tests.Teil(frm, name)
        c.GetType().GetMethod("PerformClick").Invoke(c, Nothing)
    End Sub

    ' F8 on a number the series does not hold offers to create it; "Anlegen" writes the invoice
    ' (KZ N, dated today) for the firm chosen at the start, from the series' template, which the
    ' first invoice makes under number 0. F7 goes back to the number, where the next one is made
    ' from the stored template.
    <Fact>
    Public Sub Invoicing_F8_creates_new_invoices_from_the_series_template()
        Using cnn As New OdbcConnection(B03Tests.CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM KABRKO WHERE FIRMA = 1 AND NUMMER IN ('0', '908001', '908002')")
        End Using
        Dim l As B03Tests.Lauf = Faktura(Sub(lauf, rk)
                                             B03Tests.Teil(rk, "H_RNR").Value = "908001"
                                             Klick(rk, "F8")
                                             Klick(rk, "F7")
                                             B03Tests.Teil(rk, "H_RNR").Value = "908002"
                                             Klick(rk, "F8")
                                         End Sub)
        Dim dt As DataTable = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT NUMMER, KZ, RDATUM FROM KABRKO WHERE FIRMA = 1 AND TYP = 'R' AND NUMMER IN ('0', '908001', '908002') ORDER BY NUMMER")
        Assert.Equal({"0", "908001", "908002"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("NUMMER").ToString.Trim).ToArray)
        Assert.Equal("N", dt.Rows(2)("KZ").ToString.Trim)
        Assert.Equal(Date.Today, CDate(dt.Rows(2)("RDATUM")).Date)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("908002") AndAlso m.Contains("Anlegen"))
        Assert.Equal(New String() {}, l.Fehler.ToArray)
    End Sub

    ' Closing KABRK300 with F7 ("Allgemeinfaktura beenden?" - Ja) keeps the user's menu switches
    ' in KAVOR (L_SETZE_VG), where the next start reads them.
    <Fact>
    Public Sub Invoicing_keeps_the_users_menu_switches_on_closing()
        Dim l As B03Tests.Lauf = Faktura(Sub(lauf, rk)
                                             CType(B03Tests.Teil(rk, "tsm_F8F2"), ToolStripMenuItem).Checked = True
                                             CType(B03Tests.Teil(rk, "tsm_WIF_KUN"), ToolStripMenuItem).Checked = False
                                             Klick(rk, "F7")
                                         End Sub)
        Dim drvor As String = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = 'KABRK300' AND BENUTZER = 'IBS'").Rows(0)(0).ToString
        Assert.Contains("tsm_F8F2=T", drvor)
        Assert.Contains("tsm_WIF_KUN=F", drvor)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Allgemeinfaktura beenden?"))
    End Sub

    ' The single-line option (Optionen > Betrefftext/Bearbeitung einzeilig) switched off and the
    ' height "5 Zeilen" chosen are kept on closing (F7, Ja) and come back at the next start.
    <Fact>
    Public Sub Invoicing_keeps_the_single_line_option_and_its_height_for_the_next_start()
        OhneEinstellungen()
        Dim l As New B03Tests.Lauf
        Dim gelesen() As Boolean = Nothing
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B0708")
        For Each schritt As Action In New Action() {
                Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABRK300"), ToolStripMenuItem).PerformClick(),
                Sub() CType(B03Tests.Teil(l.Offen("KABRK300"), "tsm_BT1X"), ToolStripMenuItem).PerformClick(),
                Sub() CType(B03Tests.Teil(l.Offen("KABRK300"), "tsm_BT1X_05"), ToolStripMenuItem).PerformClick(),
                Sub() Klick(l.Offen("KABRK300"), "F7"),
                Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABRK300"), ToolStripMenuItem).PerformClick(),
                Sub()
                    Dim rk As Form = l.Offen("KABRK300")
                    gelesen = {"tsm_BT1X", "tsm_BT1X_01", "tsm_BT1X_05"}.Select(Function(n) CType(B03Tests.Teil(rk, n), ToolStripMenuItem).Checked).ToArray
                    rk.Close()
                End Sub}
            l.Dann(schritt)
        Next
        l.Starte("KABPR111")
        Assert.Equal({False, False, True}, gelesen)
    End Sub

    ' F12 on an invoice, answered OK, deletes it and logs that in ADPROTO beside the rows of two
    ' projects deleted before in KABPR111 (Funktionen > Projekt löschen); KABRK300 stays open.
    <Fact>
    Public Sub Invoicing_F12_logs_the_deleted_invoice_beside_deleted_projects()
        OhneEinstellungen()
        Using cnn As New OdbcConnection(B03Tests.CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM KABRKO WHERE FIRMA = 1 AND NUMMER IN ('0', '908003')")
            For Each nr As String In {"B08L1", "B08L2"}
                Sql(cmd, "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = ?", nr)
                Sql(cmd, "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1) VALUES (1, ?, 'Loeschprobe')", nr)
            Next
        End Using
        Dim vorher As Integer = B03Tests.Abfrage(CnnDBIBS, "SELECT * FROM ADPROTO WHERE FIRMA = 1").Rows.Count
        Dim l As New B03Tests.Lauf
        ' The questions of the deletes are answered "JA", "Nein" to archiving first and "OK" (F2).
        Dim antwort As New Timer With {.Interval = 100}
        AddHandler antwort.Tick, Sub() l.Antwort = If({"Sind Sie sicher", "Wirklich", "archivieren", "gelöscht werden?"}.Any(Function(t) CStr(B03Tests.Glob("ASKText")).Contains(t)), "F2", "F1")
        antwort.Start()
        For Each nr As String In {"B08L1", "B08L2"}
            l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = nr)
            l.Dann(Sub() Klick(l.Haupt, "F4"))
            l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_LOESCHEN"), ToolStripMenuItem).PerformClick())
        Next
        Dim offen As Boolean = False
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABRK300"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KABRK300"), "H_RNR").Value = "908003"
                   Klick(l.Offen("KABRK300"), "F8")
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KABRK300"), "F7"))
        l.Dann(Sub() Klick(l.Offen("KABRK300"), "F12"))
        l.Dann(Sub()
                   offen = l.Offen("KABRK300") IsNot Nothing
                   If offen Then l.Offen("KABRK300").Close()
               End Sub)
        l.Starte("KABPR111")
        antwort.Dispose()
        Assert.True(offen)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Die Rechnung '908003' wurde gelöscht!"))
        Assert.Empty(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT * FROM KABRKO WHERE FIRMA = 1 AND NUMMER = '908003'").Rows)
        Dim dt As DataTable = B03Tests.Abfrage(CnnDBIBS, "SELECT PROGRAMM FROM ADPROTO WHERE FIRMA = 1 ORDER BY DATZEIT")
        Assert.Equal(vorher + 3, dt.Rows.Count)
        Assert.Equal({"KABPR111", "KABPR111", "KABRK300"}, dt.Rows.Cast(Of DataRow).Skip(vorher).Select(Function(r) r(0).ToString.Trim).ToArray)
    End Sub

    ' Pointing at F7 (Ende) marks it bold in the highlight colour; leaving it sets it back.
    <Fact>
    Public Sub Invoicing_F7_is_marked_while_the_mouse_is_on_it()
        Dim fett As New List(Of Boolean)
        Faktura(Sub(lauf, rk)
                    Dim f7 As Control = CType(B03Tests.Teil(rk, "F7"), Control)
                    GetType(Control).GetMethod("OnMouseEnter", Alle).Invoke(f7, {EventArgs.Empty})
                    fett.Add(f7.Font.Bold)
                    GetType(Control).GetMethod("OnMouseLeave", Alle).Invoke(f7, {EventArgs.Empty})
                    fett.Add(f7.Font.Bold)
                End Sub)
        Assert.Equal({True, False}, fett.ToArray)
    End Sub

    ' KABRK300 lists the texts of the catalogue for the invoice head (tst_KAT, "M" when none is
    ' set) in MBANZ, shown beside the head text fields: clicking one while in the subject text
    ' TEXT_01 puts its short text there.
    <Fact>
    Public Sub Invoicing_takes_a_head_text_from_the_catalogue()
        Using cnn As New OdbcConnection(B03Tests.CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM KASMAT WHERE FIRMA = 1 AND KATALOG = 'M' AND NUMMER IN ('B8M1', 'B8M2')")
            Sql(cmd, "INSERT INTO KASMAT (FIRMA, KATALOG, NUMMER, KBEZ, ME) VALUES (1, 'M', 'B8M1', 'Abschlagsrechnung Rohbau', 'St')")
            Sql(cmd, "INSERT INTO KASMAT (FIRMA, KATALOG, NUMMER, KBEZ, ME) VALUES (1, 'M', 'B8M2', 'Schlussrechnung Rohbau', 'St')")
        End Using
        Dim liste As New List(Of String)
        Dim betreff As String = Nothing
        Faktura(Sub(lauf, rk)
                    Dim mb As Infragistics.Win.UltraWinGrid.UltraGrid = CType(B03Tests.Teil(rk, "MBANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                    GetType(Control).GetMethod("OnEnter", Alle).Invoke(B03Tests.Teil(rk, "TEXT_01"), {EventArgs.Empty})
                    For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In mb.Rows
                        liste.Add(CStr(r.Cells("OZ").Value) & "/" & CStr(r.Cells("BZ").Value))
                        If CStr(r.Cells("OZ").Value) = "B8M2" Then mb.ActiveRow = r
                    Next
                    GetType(Control).GetMethod("OnMouseClick", Alle).Invoke(mb, {New MouseEventArgs(MouseButtons.Left, 1, 10, 40, 0)})
                    betreff = CStr(B03Tests.Teil(rk, "TEXT_01").Value)
                End Sub)
        Assert.Equal({"B8M1/Abschlagsrechnung Rohbau", "B8M2/Schlussrechnung Rohbau"}, liste.ToArray)
        Assert.Equal("Schlussrechnung Rohbau", betreff)
    End Sub

    ' KAL380 (invoice print), opened from KABRK300's menu, lists the invoices of the firm's series
    ' (the one KABRK300 makes at its start, 0.0), each marked for printing, with number and mark:
    ' here the new invoice made there.
    <Fact>
    Public Sub Invoice_print_lists_the_firms_invoices()
        OhneEinstellungen()
        Dim liste As New List(Of String), nummern As New List(Of String)
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABRK300"), ToolStripMenuItem).PerformClick())
        Rechnung(l, nummern, "1 St Mauerwerk 100")
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABRK300"), "tsm_KAL380"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(l.Offen("KAL380"), "RKANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                       liste.Add(CStr(r.Cells("RENR").Value).Trim & "/" & CStr(r.Cells("KZ__").Value).Trim & "/" & CStr(r.Cells("DRUK").Value))
                   Next
                   l.Offen("KAL380").Close()
               End Sub)
        l.Dann(Sub() l.Offen("KABRK300").Close())
        l.Starte("KABPR111")
        Assert.Contains(nummern(0) & "/N/True", liste)
    End Sub

    ' KAL380's options (menu Optionen) switch with a click and are kept for the user as the screen
    ' closes (KAVOR KAL380): here "Zahlungsziele nur mit Werktagen berechnen" (tsm_ZB).
    <Fact>
    Public Sub Invoice_print_keeps_an_option_clicked_in_its_menu()
        OhneEinstellungen()
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABRK300"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABRK300"), "tsm_KAL380"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KAL380"), "tsm_ZB"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub() l.Offen("KAL380").Close())
        l.Dann(Sub() l.Offen("KABRK300").Close())
        l.Starte("KABPR111")
        Assert.Contains("tsm_ZB=T", CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = 'KAL380' AND BENUTZER = 'IBS'").Rows(0)(0)))
    End Sub

    ' KABBU300 (booking), opened from KABRK300's menu, lists the printed invoices (KZ D); F8 books
    ' the marked ones ("OK"): each becomes a one-off booking in FIEINMAL in the firm's booking
    ' month, at the net, VAT and gross of its lines as KAL380 prints them (2 x 100 + 3 x 45 at
    ' 19 %), and the invoice is marked booked (B). The invoice is made in KABRK300 and printed in KAL380.
    <Fact>
    Public Sub Booking_writes_the_marked_invoice_to_the_bookkeeping()
        Daten(False)
        OhneEinstellungen()
        Using cnn As New OdbcConnection(CnnDBIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM FIEINMAL WHERE FIRMA = 1")
        End Using
        Dim liste As New List(Of String), nummern As New List(Of String)
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABRK300"), ToolStripMenuItem).PerformClick())
        Rechnung(l, nummern, "2 St Mauerwerk 100", "3 h Regie 45")
        Drucke(l, nummern, 0)
        l.Dann(Sub() l.Offen("KAL380").Close())
        Buche(l, nummern, 0, liste)
        l.Dann(Sub() l.Offen("KABRK300").Close())
        l.Starte("KABPR111")
        Assert.Contains(nummern(0), liste)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("markierten Rechnungen jetzt gebucht werden?"))
        Dim dt As DataTable = B03Tests.Abfrage(CnnDBIBS, "SELECT BUMO, BETRAG_EU, UST_BETRAG_EU FROM FIEINMAL WHERE FIRMA = 1")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("12.2026", CStr(dt.Rows(0)("BUMO")).Trim)
        Assert.Equal("398,65/63,65", CDec(dt.Rows(0)("BETRAG_EU")).ToString("0.00") & "/" & CDec(dt.Rows(0)("UST_BETRAG_EU")).ToString("0.00"))
        Assert.Equal("B", CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT KZ FROM KABRKO WHERE FIRMA = 1 AND NUMMER = ?", nummern(0)).Rows(0)(0)).Trim)
    End Sub

    ' KABBU300 books a plain invoice in the invoice range of its document series (KASBKR), not in
    ' the range set there for down-payment invoices.
    <Fact>
    Public Sub Booking_keeps_the_invoice_out_of_the_down_payment_range()
        Daten(False)
        OhneEinstellungen()
        Using cnn As New OdbcConnection(CnnDBIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM FIEINMAL WHERE FIRMA = 1")
        End Using
        Using cnn As New OdbcConnection(B03Tests.CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "UPDATE KASBKR SET BKR_FIBU_A = 7 WHERE FIRMA = 1 AND JAHR = 0 AND BKR = 0")
        End Using
        Dim nummern As New List(Of String)
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABRK300"), ToolStripMenuItem).PerformClick())
        Rechnung(l, nummern, "2 St Mauerwerk 100")
        Drucke(l, nummern, 0)
        l.Dann(Sub() l.Offen("KAL380").Close())
        Buche(l, nummern, 0)
        l.Dann(Sub() l.Offen("KABRK300").Close())
        Try
            l.Starte("KABPR111")
        Finally
            Using cnn As New OdbcConnection(B03Tests.CnnKAIBS), cmd As New OdbcCommand("", cnn)
                cnn.Open()
                Sql(cmd, "UPDATE KASBKR SET BKR_FIBU_A = NULL WHERE FIRMA = 1 AND JAHR = 0 AND BKR = 0")
            End Using
        End Try
        Assert.Equal("0", CStr(B03Tests.Abfrage(CnnDBIBS, "SELECT BELKR FROM FIEINMAL WHERE FIRMA = 1").Rows(0)(0)).Trim)
    End Sub

    ' KABBU300 with "Buchen mit Kostenträger" ticked in its options writes the invoice's lines as
    ' a booking of their own beside the customer's: the invoice's discount (NACHLASS 10 %) comes
    ' off every line of a group, as off the invoice's net (2 x 100 + 3 x 45 less 10 % = 301.50).
    <Fact>
    Public Sub Booking_with_cost_objects_takes_the_discount_off_every_line()
        Daten(False)
        OhneEinstellungen()
        Using cnn As New OdbcConnection(CnnDBIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM FIEINMAL WHERE FIRMA = 1")
        End Using
        Dim nummern As New List(Of String)
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABRK300"), ToolStripMenuItem).PerformClick())
        Rechnung(l, nummern, Sub(rk) B03Tests.Teil(rk, "NACHLASS").Value = "10", "2 St Mauerwerk 100", "3 h Regie 45")
        Drucke(l, nummern, 0)
        l.Dann(Sub() l.Offen("KAL380").Close())
        Buche(l, nummern, 0, Nothing, True)
        l.Dann(Sub() l.Offen("KABRK300").Close())
        Try
            l.Starte("KABPR111")
        Finally
            Using cnn As New OdbcConnection(B03Tests.CnnKAIBS), cmd As New OdbcCommand("", cnn)
                cnn.Open()
                Sql(cmd, "DELETE FROM KAVOR WHERE PROGRAMM = 'KABBU300'")
            End Using
        End Try
        Dim dt As DataTable = B03Tests.Abfrage(CnnDBIBS, "SELECT BETRAG_EU, UST_BETRAG_EU FROM FIEINMAL WHERE FIRMA = 1 ORDER BY LFD_NR")
        Assert.Equal({"358,79/57,29", "301,50/57,29"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0)).ToString("0.00") & "/" & CDec(r(1)).ToString("0.00")).ToArray)
    End Sub

    ' KABBU300 books each marked invoice on its own: when the customer's booking of the first one
    ' is refused (here by a check on its document number), the second is still booked and marked
    ' booked, and the refused one is reported once and stays printed (D).
    <Fact>
    Public Sub Booking_books_the_next_invoice_after_one_is_refused()
        Daten(False)
        OhneEinstellungen()
        Using cnn As New OdbcConnection(CnnDBIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM FIEINMAL WHERE FIRMA = 1")
        End Using
        Dim nummern As New List(Of String), reihe As New List(Of String)
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABRK300"), ToolStripMenuItem).PerformClick())
        Rechnung(l, nummern, "1 St Mauerwerk 100")
        Rechnung(l, nummern, "1 St Putz 300")
        For i = 0 To 1
            Drucke(l, nummern, i)
            l.Dann(Sub() l.Offen("KAL380").Close())
        Next
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABRK300"), "tsm_KABBU300"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim bu As Form = l.Offen("KABBU300")
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(bu, "RKANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                       If nummern.Contains(CStr(r.Cells("RENR").Value).Trim) Then
                           r.Cells("DRUK").Value = True
                           reihe.Add(CStr(r.Cells("RENR").Value).Trim)
                       End If
                   Next
                   ' The invoice booked first is refused.
                   Kunde("ALTER TABLE FIEINMAL ADD CONSTRAINT B08_ABGELEHNT CHECK (BELEG <> '" & reihe(0) & "')")
                   Klick(bu, "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KABBU300").Close())
        l.Dann(Sub() l.Offen("KABRK300").Close())
        Try
            l.Starte("KABPR111")
        Finally
            Kunde("ALTER TABLE FIEINMAL DROP CONSTRAINT IF EXISTS B08_ABGELEHNT")
        End Try
        Assert.Single(l.Meldungen.Where(Function(m) m.Contains("Fehler beim Schreiben [Personenkonto]")))
        Assert.Equal({reihe(1)}, B03Tests.Abfrage(CnnDBIBS, "SELECT BELEG FROM FIEINMAL WHERE FIRMA = 1").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim).ToArray)
        Assert.Equal({"D", "B"}, reihe.Select(Function(n) CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT KZ FROM KABRKO WHERE FIRMA = 1 AND NUMMER = ?", n).Rows(0)(0)).Trim).ToArray)
    End Sub

    ' KABAD300 (the invoice's full addresses), opened with B_ERW in KABRK300, shows the client's
    ' address of the invoice on screen (here the series template KABRK300 opens); F8 hands the
    ' edited address back to KABRK300.
    <Fact>
    Public Sub Invoicing_takes_the_address_edited_in_the_address_screen()
        OhneEinstellungen()
        Dim gezeigt As String = Nothing, rechnung As String = Nothing, zurueck As String = Nothing
        Dim l As New B03Tests.Lauf
        Dim rk As Form = Nothing
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABRK300"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   rk = l.Offen("KABRK300")
                   Klick(rk, "B_ERW")
               End Sub)
        l.Dann(Sub()
                   Dim ad As Form = l.Offen("KABAD300")
                   rechnung = CStr(B03Tests.Teil(rk, "AG_NAME1").Value) & "/" & CStr(B03Tests.Teil(rk, "AG_ORT").Value)
                   gezeigt = CStr(B03Tests.Teil(ad, "AG_NAME1").Value) & "/" & CStr(B03Tests.Teil(ad, "AG_ORT").Value)
                   B03Tests.Teil(ad, "AG_NAME1").Value = "Neu GmbH"
                   B03Tests.Teil(ad, "AG_ORT").Value = "Bonn"
                   Klick(ad, "F8")
               End Sub)
        l.Dann(Sub()
                   zurueck = CStr(B03Tests.Teil(rk, "AG_NAME1").Value) & "/" & CStr(B03Tests.Teil(rk, "AG_ORT").Value)
                   rk.Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal(rechnung, gezeigt)
        Assert.Equal("Neu GmbH/Bonn", zurueck)
    End Sub

    ' KAL380 (invoice print), opened from KABRK300's menu with the sample's standard template
    ' KAL380_STD, after two invoices were made there: F8 with PDF chosen prints the marked invoice
    ' to KAL380_<user>.PDF in TMPDIR, with its lines, and marks it printed (KZ D); the unmarked one
    ' stays new. "Alle Neuen" counts the new invoices first.
    <Fact>
    Public Sub Invoice_print_F8_prints_the_marked_invoice_and_marks_it_printed()
        Daten(False)
        OhneEinstellungen()
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B08P_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        Dim text As String = ""
        Dim l As New B03Tests.Lauf
        Dim nummern As New List(Of String), neu As New List(Of String)
        l.Dann(Sub()
                   B03Tests.Glob("TMPDIR") = tmp
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B0708"
               End Sub)
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABRK300"), ToolStripMenuItem).PerformClick())
        Rechnung(l, nummern, "2 St Mauerwerk 500")
        Rechnung(l, nummern, "1 St Putz 300")
        Drucke(l, nummern, 0, neu)
        l.Dann(Sub()
                   ' KABPR111 clears the temporary folder when it closes: the report is read before.
                   If IO.File.Exists(tmp & "KAL380_IBS.PDF") Then text = PdfText(tmp & "KAL380_IBS.PDF")
                   If l.Offen("KAL380") IsNot Nothing Then l.Offen("KAL380").Close()
               End Sub)
        l.Dann(Sub() l.Offen("KABRK300").Close())
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Equal({"Alle Neuen [2]"}, neu)
        Assert.Contains("Mauerwerk", text)
        Assert.DoesNotContain("Putz", text)
        Assert.DoesNotContain(l.Meldungen, Function(m) m.Contains("abgebrochen"))
        Dim dt As DataTable = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT NUMMER, KZ FROM KABRKO WHERE FIRMA = 1 AND NUMMER IN (?, ?) ORDER BY NUMMER", nummern(0), nummern(1))
        Assert.Equal({nummern(0) & "/D", nummern(1) & "/N"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim & "/" & CStr(r(1)).Trim).ToArray)
    End Sub

    ' KAL380 with "eMail" clicked lists each invoice's billing address from its customer (FIPERS
    ' FAKT_E_MAIL): a customer without a FIPERS row gets none, not the address of the customer
    ' listed before.
    <Fact>
    Public Sub Invoice_print_lists_no_mail_address_for_a_customer_without_one()
        OhneEinstellungen()
        Dim mail As New Dictionary(Of String, String), nummern As New List(Of String)
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABRK300"), ToolStripMenuItem).PerformClick())
        Rechnung(l, nummern, 908101, "1 St Mauerwerk 100")
        Rechnung(l, nummern, 908102, "1 St Putz 300")
        ' The customer's row is written once KABRK300 runs: its customer list takes no FIPERS row (KNR).
        l.Dann(Sub() Kunde("INSERT INTO FIPERS (FIRMA, KTOA, KTO, FAKT_E_MAIL) VALUES (1, 'D', 908101, 'rechnung@kunde.example')"))
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABRK300"), "tsm_KAL380"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KAL380")
                   If B03Tests.Teil(f, "CB_EMAIL").Checked Then B10Tests.Maus(B03Tests.Teil(f, "CB_EMAIL"))
                   B10Tests.Maus(B03Tests.Teil(f, "CB_EMAIL"))
               End Sub)
        l.Dann(Sub()
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(l.Offen("KAL380"), "RKANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                       mail(CStr(r.Cells("RENR").Value).Trim) = CStr(r.Cells("MAIL").Value).Trim
                   Next
                   ' "eMail" off again: KAL380 keeps it for the user's next start.
                   B10Tests.Maus(B03Tests.Teil(l.Offen("KAL380"), "CB_EMAIL"))
                   l.Offen("KAL380").Close()
               End Sub)
        l.Dann(Sub() Kunde("DELETE FROM FIPERS WHERE FIRMA = 1 AND KTO = 908101"))
        l.Dann(Sub() l.Offen("KABRK300").Close())
        l.Starte("KABPR111")
        Assert.Equal({"rechnung@kunde.example", ""}, {mail(nummern(0)), mail(nummern(1))})
    End Sub

    Private Shared Sub Kunde(ByVal text As String)
        Using cnn As New OdbcConnection(CnnDBIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, text)
        End Using
    End Sub

    ' Prints the invoice nummern(i) as a user does in the open KABRK300: KAL380 from its menu,
    ' with neu first "Alle Neuen" (its caption goes to neu), then only that invoice's row marked
    ' and selected (a selected row is printed too), PDF chosen and F8 clicked with the mouse (pressed and let go).
    Private Shared Sub Drucke(ByVal l As B03Tests.Lauf, ByVal nummern As List(Of String), ByVal i As Integer, Optional ByVal neu As List(Of String) = Nothing)
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABRK300"), "tsm_KAL380"), ToolStripMenuItem).PerformClick())
        If neu IsNot Nothing Then l.Dann(Sub() Klick(l.Offen("KAL380"), "B_NEU"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KAL380")
                   neu?.Add(CStr(B03Tests.Teil(f, "B_NEU").Text))
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(f, "RKANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                       r.Cells("DRUK").Value = (CStr(r.Cells("RENR").Value).Trim = nummern(i))
                       r.Selected = CBool(r.Cells("DRUK").Value)
                   Next
                   B03Tests.Teil(f, "CB_PDF").Checked = True
                   B10Tests.Maus(B03Tests.Teil(f, "F8"))
               End Sub)
    End Sub

    ' Books the printed invoice nummern(i) as a user does in the open KABRK300: KABBU300 from its
    ' menu, with kostentraeger "Buchen mit Kostenträger" ticked in its options, that invoice's row
    ' marked and F8 ("OK"); the row texts of its list go to liste.
    Private Shared Sub Buche(ByVal l As B03Tests.Lauf, ByVal nummern As List(Of String), ByVal i As Integer, Optional ByVal liste As List(Of String) = Nothing, Optional ByVal kostentraeger As Boolean = False)
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABRK300"), "tsm_KABBU300"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim bu As Form = l.Offen("KABBU300")
                   If kostentraeger Then CType(B03Tests.Teil(bu, "tsm_KTR"), ToolStripMenuItem).PerformClick()
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(bu, "RKANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                       liste?.Add(CStr(r.Cells("RENR").Value).Trim)
                       If CStr(r.Cells("RENR").Value).Trim = nummern(i) Then r.Cells("DRUK").Value = True
                   Next
                   Klick(bu, "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KABBU300").Close())
    End Sub

    ' KABRK300 (general invoicing), opened from KABPR111's menu: F3 makes the next invoice of the
    ' sample range 0.0 and advances its counter; with the customer's address typed in, F8 saves the
    ' head and F2 (Bericht) opens its lines, where quantity, unit and price are typed in the grid
    ' and the text through the text box below it; F8 saves both lines and the invoice's net total
    ' (2 x 100 + 3 x 45).
    <Fact>
    Public Sub Invoicing_saves_an_invoice_with_two_lines_typed_in()
        OhneEinstellungen()
        Dim l As New B03Tests.Lauf
        Dim nummern As New List(Of String)
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABRK300"), ToolStripMenuItem).PerformClick())
        Rechnung(l, nummern, "2 St Mauerwerk 100", "3 h Regie 45")
        l.Dann(Sub() l.Offen("KABRK300").Close())
        l.Starte("KABPR111")
        Dim nummer As String = nummern(0)
        Dim zeilen As DataTable = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT MENGE, ME, TEXT, FAKTOR FROM KABRDA WHERE FIRMA = 1 AND NUMMER = ? ORDER BY ZEILE", nummer)
        Assert.Equal({"2 St Mauerwerk 100", "3 h Regie 45"}, zeilen.Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0)).ToString("0.##") & " " & CStr(r(1)).Trim & " " & CStr(r(2)).Trim & " " & CDec(r(3)).ToString("0.##")).ToArray)
        Dim kopf As DataRow = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT AG_NAME1, RSUMME FROM KABRKO WHERE FIRMA = 1 AND NUMMER = ?", nummer).Rows(0)
        Assert.Equal("Kunde GmbH", CStr(kopf(0)).Trim)
        Assert.Equal(335D, CDec(kopf(1)))
        Assert.Equal(nummer, CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT RNR FROM KASBKR WHERE FIRMA = 1 AND JAHR = 0 AND BKR = 0").Rows(0)(0)))
    End Sub

    ' KABRK300's invoice list (RKANZ): a paid amount, a payment date and a subject typed into the
    ' row of a new invoice are checked and written to the invoice in KABRKO, the amount also as
    ' the number the list sorts by; the row of a booked invoice is not changed and says so. Both
    ' invoices are made in KABRK300, the second printed in KAL380 and booked in KABBU300.
    <Fact>
    Public Sub Invoicing_list_writes_what_is_typed_into_it_and_keeps_booked_invoices()
        OhneEinstellungen()
        Dim nummern As New List(Of String)
        Dim vorher As New B03Tests.Lauf
        vorher.Dann(Sub() B03Tests.Teil(vorher.Haupt, "H_NUMMER").Value = "B0708")
        vorher.Dann(Sub() CType(B03Tests.Teil(vorher.Haupt, "tsm_KABRK300"), ToolStripMenuItem).PerformClick())
        Rechnung(vorher, nummern, "1 St Mauerwerk 1000")
        Rechnung(vorher, nummern, "1 St Putz 1000")
        Drucke(vorher, nummern, 1)
        vorher.Dann(Sub() vorher.Offen("KAL380").Close())
        Buche(vorher, nummern, 1)
        vorher.Dann(Sub() vorher.Offen("KABRK300").Close())
        vorher.Starte("KABPR111")
        Dim zahlung As Object = Nothing, gesperrt As Boolean = False
        Dim l As B03Tests.Lauf = Faktura(Sub(lauf, rk)
                                             Dim g = CType(B03Tests.Teil(rk, "RKANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                                             Dim zeile = Function(nr As String) g.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("RENR").Value).Trim = nr)
                                             For Each sp In {({"ZSUM", "500"}), ({"ZDAT", "10.12.2026"}), ({"TE01", "Teilzahlung"})}
                                                 Tippe(g, zeile(nummern(0)).Cells(sp(0)), sp(1))
                                             Next
                                             zahlung = zeile(nummern(0)).Cells("ZSUN").Value
                                             gesperrt = Not Tippe(g, zeile(nummern(1)).Cells("ZSUM"), "700")
                                         End Sub)
        Dim dt As DataTable = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT NUMMER, ZSUMME, ZDATUM, TEXT_01 FROM KABRKO WHERE FIRMA = 1 AND NUMMER IN (?, ?) ORDER BY NUMMER", nummern(0), nummern(1))
        Assert.Equal({"500", "10.12.2026", "Teilzahlung"}, {CDec(dt.Rows(0)("ZSUMME")).ToString("0"), CDate(dt.Rows(0)("ZDATUM")).ToString("dd.MM.yyyy"), CStr(dt.Rows(0)("TEXT_01")).Trim})
        Assert.Equal(500D, CDec(zahlung))
        Assert.True(gesperrt)
        Assert.Equal(0D, CDec(dt.Rows(1)("ZSUMME")))
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Gebuchte oder stornierte Rechnungen"))
    End Sub

    ' An invoice made as a user does in the open KABRK300: F3 gives the next number of the range,
    ' the customer's name and place and the VAT key 1 (19 %) are typed and F8 saves the head; F2 (Bericht) opens its lines,
    ' where quantity, unit and price ("2 St Mauerwerk 100") are typed in the grid and the text
    ' through the text box below it, and F8 saves them. The number goes to nummern.
    Private Shared Sub Rechnung(ByVal l As B03Tests.Lauf, ByVal nummern As List(Of String), ByVal ParamArray zeilen() As String)
        Rechnung(l, nummern, 0, zeilen)
    End Sub

    ' The same for the customer number kd, typed first.
    Private Shared Sub Rechnung(ByVal l As B03Tests.Lauf, ByVal nummern As List(Of String), ByVal kd As Integer, ByVal ParamArray zeilen() As String)
        Rechnung(l, nummern, Sub(rk) If kd > 0 Then B03Tests.Teil(rk, "KD").Value = kd, zeilen)
    End Sub

    ' The same with the head fields that kopf types first.
    Private Shared Sub Rechnung(ByVal l As B03Tests.Lauf, ByVal nummern As List(Of String), ByVal kopf As Action(Of Form), ByVal ParamArray zeilen() As String)
        l.Dann(Sub() Klick(l.Offen("KABRK300"), "F3"))
        l.Dann(Sub()
                   Dim rk As Form = l.Offen("KABRK300")
                   nummern.Add(CStr(B03Tests.Teil(rk, "H_RNR").Text).Trim)
                   kopf(rk)
                   B03Tests.Teil(rk, "AG_NAME1").Value = "Kunde GmbH"
                   B03Tests.Teil(rk, "AG_ORT").Value = "Bonn"
                   B03Tests.Teil(rk, "USTNR").Value = "1"
                   Klick(rk, "F8")
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KABRK300"), "F2"))
        l.Dann(Sub()
                   Dim rk As Form = l.Offen("KABRK300")
                   Dim g = CType(B03Tests.Teil(rk, "RDANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                   For i = 0 To zeilen.Length - 1
                       Dim z() As String = zeilen(i).Split(" "c)
                       For Each sp In {({"MEN", z(0)}), ({"ME_", z(1)}), ({"FAK", z(3)})}
                           Tippe(g, g.Rows(i).Cells(sp(0)), sp(1))
                       Next
                       g.ActiveCell = g.Rows(i).Cells("BEZ")
                       B03Tests.Teil(rk, "RD_TEXT").Value = z(2)
                   Next
                   Klick(rk, "F8")
               End Sub)
    End Sub

    ' Types a value into a grid cell as the user does (activate, edit, leave); False where the cell
    ' takes no input.
    Private Shared Function Tippe(ByVal g As Infragistics.Win.UltraWinGrid.UltraGrid, ByVal zelle As Infragistics.Win.UltraWinGrid.UltraGridCell, ByVal wert As String) As Boolean
        g.ActiveCell = zelle
        g.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
        Dim feld As Control = g.Controls.OfType(Of DataGridView).First.EditingControl
        If feld IsNot Nothing Then feld.Text = wert
        g.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
        Return feld IsNot Nothing
    End Function

    ' KABRK300's field captions (menu "Maskentexte", the text boxes of KABRK300_Kalkulation): a
    ' caption typed there names its field when the box is left and is kept for all users (KAVOR
    ' KABRK300/MATEX), where the next start reads it.
    <Fact>
    Public Sub Invoicing_keeps_a_renamed_field_caption_for_the_next_start()
        Dim loeschen As String = "DELETE FROM KAVOR WHERE PROGRAMM = 'KABRK300' AND BENUTZER = 'MATEX'"
        Using cnn As New OdbcConnection(B03Tests.CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, loeschen)
        End Using
        OhneEinstellungen()
        Dim gleich As String = Nothing, danach As String = Nothing
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B0708")
        For Each lauf As Integer In {1, 2}
            Dim erster As Boolean = (lauf = 1)
            l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABRK300"), ToolStripMenuItem).PerformClick())
            l.Dann(Sub()
                       Dim rk As Form = l.Offen("KABRK300")
                       If erster Then
                           Dim feld As ToolStripTextBox = CType(B03Tests.Teil(rk, "tst_Typ"), ToolStripTextBox)
                           feld.Text = "Belegart"
                           GetType(ToolStripControlHost).GetMethod("OnLostFocus", Alle).Invoke(feld, {EventArgs.Empty})
                           gleich = CStr(B03Tests.Teil(rk, "LB_Typ").Text)
                       Else
                           danach = CStr(B03Tests.Teil(rk, "LB_Typ").Text)
                       End If
                       rk.Close()
                   End Sub)
        Next
        l.Starte("KABPR111")
        Dim drvor As String = CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = 'KABRK300' AND BENUTZER = 'MATEX'").Rows(0)(0))
        Using cnn As New OdbcConnection(B03Tests.CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, loeschen)
        End Using
        Assert.Equal("Belegart", gleich)
        Assert.Equal("Belegart", danach)
        Assert.Contains("LB_Typ=Belegart", drvor)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
    End Sub

    ' Project B08A for the offer print: VAT key 1, a title with two positions of type 1, Beton
    ' and Schalung with a target price, wage and material cost types; the user's KAL250 settings go.
    Private Shared Sub Angebot()
        Daten(False)
        Using cnn As New OdbcConnection(B03Tests.CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each t As String In {"KABPRO WHERE FIRMA = 1 AND NUMMER = 'B08A'", "KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B08A'", "KABPOA WHERE FIRMA = 1 AND PROJEKT = 'B08A'", "KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B08A'", "KABTL WHERE FIRMA = 1 AND PROJEKT = 'B08A'", "KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B08A'", "KAVOR WHERE PROGRAMM = 'KAL250' AND BENUTZER = 'IBS'"}
                Sql(cmd, "DELETE FROM " & t)
            Next
            Sql(cmd, "INSERT INTO KABPRO (FIRMA, NUMMER, KUERZEL, STATUS, KUBEZ1, USTNR, OZ_S1_STELLEN, OZ_PO_STELLEN) VALUES (1, 'B08A', 'TEST', 'A', 'Testbau', 1, 1, 2)")
            Sql(cmd, "INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NEP) VALUES (1, 'B08A', 1, 'N', 'Normalposition', 'F')")
            For Each ka As String() In {New String() {"1", "Lohn", "L"}, New String() {"2", "Stoffe", "M"}}
                Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, KFAK, ZFAK, BFAK) VALUES (1, 'B08A', 'A', ?, ?, ?, ?, ?, 'F', 1, 1, 1)", ka(0), ka(1), ka(1), ka(2), ka(2))
            Next
            For Each z As Object() In {New Object() {"   :   :   :   :  1:        :   ", "T", "Rohbau", 0D, 0D, 0D, DBNull.Value},
                                      New Object() {"   :   :   :   :  1:      10:   ", "F", "Beton", 12.5D, 80D, 0D, "1"},
                                      New Object() {"   :   :   :   :  1:      20:   ", "F", "Schalung", 3D, 40D, 45D, "1"}}
                Sql(cmd, "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE, VA_MENGE, EP_KAL, EP_ZIEL, POSART, SCHUETTELN) VALUES (1, 'B08A', ?, ?, ?, ?, 0, ?, ?, ?, 0)", z)
            Next
        End Using
    End Sub

    ' KAL250 opened from KABPR111's menu for project B08A, with the templates folder vorlagen, after
    ' Beton's cost element (material 10) was typed in KABEN220; schritte runs on the open screen. The start opens KAL250's options menu (CB_ABSEITE's click),
    ' which a click into the screen closes; under Mono it stays open and fails to paint once the
    ' screen is gone: it is closed first.
    Private Shared Function Angebotsdruck(ByVal tmp As String, ByVal schritte As Action(Of B03Tests.Lauf, Form)) As B03Tests.Lauf
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Glob("DRUCKVORLAGEN") = tmp & "DV"
                   B03Tests.Glob("TMPDIR") = tmp
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B08A"
               End Sub)
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "F4").PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABEN220"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   B06Tests.Erfasse(l.Offen("KABEN220"), "BEZ=Beton KA_=2 KOS=10")
                   Klick(l.Offen("KABEN220"), "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KABEN220").Close())
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KAL250"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KAL250")
                   CType(B03Tests.Teil(f, "tsm_OPTIONEN"), ToolStripMenuItem).HideDropDown()
                   schritte(l, f)
               End Sub)
        Return l
    End Function

    ' KAL250 (offer print), opened from KABPR111's menu for project B08A with the template
    ' KAL250_STD in the template folder, which it lists and takes: F8 with PDF chosen renumbers and
    ' recalculates the project, prints the offer with its positions to KAL250_<user>.PDF in TMPDIR
    ' and, the project not being an order, takes each position's unit price as its invoicing price
    ' EP_FAK: the target price where one is set, else the price calculated from its cost elements.
    <Fact>
    Public Sub Offer_print_F8_prints_the_offer_and_sets_the_invoicing_prices()
        Angebot()
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B08A_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp & "DV")
        IO.File.WriteAllText(tmp & "DV" & IO.Path.DirectorySeparatorChar & "KAL250_STD.LST", "")
        Dim vorlage As String = Nothing, text As String = ""
        Dim l As B03Tests.Lauf = Angebotsdruck(tmp, Sub(lauf, f)
                                                        vorlage = CStr(B03Tests.Teil(f, "DD_DV").Text)
                                                        B03Tests.Teil(f, "CB_PDF").Checked = True
                                                        Klick(f, "F8")
                                                    End Sub)
        l.Dann(Sub()
                   ' KABPR111 clears the temporary folder when it closes: the report is read before.
                   If IO.File.Exists(tmp & "KAL250_IBS.PDF") Then text = PdfText(tmp & "KAL250_IBS.PDF")
                   If l.Offen("KAL250") IsNot Nothing Then l.Offen("KAL250").Close()
               End Sub)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.Equal("KAL250_STD", vorlage)
        Assert.Contains("Beton", text)
        Assert.Contains("Schalung", text)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Dim dt As DataTable = B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT TEXT, EP_FAK FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B08A' AND KZ_STUFE = 'F' ORDER BY OZ")
        Assert.Equal({"Beton/10", "Schalung/45"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & "/" & CDec(r(1)).ToString("0")).ToArray)
    End Sub

    ' The offer print as above with the option "EP=0 überlesen" ticked in KAL250's options menu:
    ' F8 counts it among the notices, and OK (F1) writes them to TMPDIR\KAL250_<user>.txt and
    ' starts Notepad with it (the stand-in beside BAR.exe: its window shows the file's text on the
    ' display); the offer is printed to PDF after it.
    <Fact>
    Public Sub Offer_print_F8_shows_the_notices_in_Notepad_and_prints_the_offer()
        Angebot()
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B08H_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp & "DV")
        IO.File.WriteAllText(tmp & "DV" & IO.Path.DirectorySeparatorChar & "KAL250_STD.LST", "")
        Dim hinweise As String = Nothing, pdf As Boolean = False
        Dim l As B03Tests.Lauf = Angebotsdruck(tmp, Sub(lauf, f)
                                                        CType(B03Tests.Teil(f, "tsm_EP0"), ToolStripMenuItem).PerformClick()
                                                        B03Tests.Teil(f, "CB_PDF").Checked = True
                                                        Klick(f, "F8")
                                                    End Sub)
        ' KABPR111 clears the temporary folder when it closes: the files are read before. A tick may
        ' come while KAL250 still recalculates (in a dialog of its own): the step then waits for the
        ' PDF, up to 40 ticks.
        Dim warten As Integer = 0
        Dim lesen As Action = Nothing
        lesen = Sub()
                    warten += 1
                    If Not IO.File.Exists(tmp & "KAL250_IBS.PDF") AndAlso warten < 40 Then l.Dann(lesen) : Return
                    pdf = IO.File.Exists(tmp & "KAL250_IBS.PDF")
                    hinweise = IO.File.ReadAllText(tmp & "KAL250_IBS.txt")
                    If l.Offen("KAL250") IsNot Nothing Then l.Offen("KAL250").Close()
                End Sub
        l.Dann(lesen)
        l.Starte("KABPR111")
        Dim namen As New List(Of String)
        For i As Integer = 1 To 40
            namen = Fensternamen(XOpenDisplay(IntPtr.Zero), IntPtr.Zero)
            If namen.Contains(hinweise) Then Exit For
            Threading.Thread.Sleep(250)
        Next
        For Each p As String In IO.Directory.GetDirectories("/proc").Select(Function(d) IO.Path.GetFileName(d)).Where(Function(d) d.All(AddressOf Char.IsDigit))
            Try
                If IO.File.ReadAllText("/proc/" & p & "/cmdline").Contains(tmp) Then Process.GetProcessById(CInt(p)).Kill()
            Catch ex As Exception
            End Try
        Next
        IO.Directory.Delete(tmp, True)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Hinweise aufgelistet worden!"))
        Assert.Contains("Die Option 'EP = 0 überlesen' ist aktiviert!", hinweise)
        Assert.True(pdf)
        Assert.Contains(hinweise, namen)
    End Sub

    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(ByVal name As IntPtr) As IntPtr
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XDefaultRootWindow(ByVal d As IntPtr) As IntPtr
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XQueryTree(ByVal d As IntPtr, ByVal w As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef children As IntPtr, ByRef n As Integer) As Integer
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XFetchName(ByVal d As IntPtr, ByVal w As IntPtr, ByRef name As IntPtr) As Integer
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XCloseDisplay(ByVal d As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' The names of all windows on the display below w (the root window for Zero), the display
    ''' closed at the end: Mono's Windows Forms name each control's window with its text.
    ''' </summary>
    Private Shared Function Fensternamen(ByVal dpy As IntPtr, ByVal w As IntPtr) As List(Of String)
        Dim namen As New List(Of String), r, p, kinder, name As IntPtr, n As Integer
        XQueryTree(dpy, If(w = IntPtr.Zero, XDefaultRootWindow(dpy), w), r, p, kinder, n)
        For i As Integer = 0 To n - 1
            Dim k As IntPtr = Runtime.InteropServices.Marshal.ReadIntPtr(kinder, i * IntPtr.Size)
            If XFetchName(dpy, k, name) <> 0 AndAlso name <> IntPtr.Zero Then namen.Add(Runtime.InteropServices.Marshal.PtrToStringAnsi(name))
            namen.AddRange(Fensternamen(dpy, k))
        Next
        If w = IntPtr.Zero Then XCloseDisplay(dpy)
        Return namen
    End Function

    ' KAL250TX (text modules), opened with B_ANFANG in KAL250: it lists the text modules of all
    ' firms (KASTEX, firm 0) with number and keyword; F8 takes the chosen one, whose text KAL250
    ' puts into the offer's opening text.
    <Fact>
    Public Sub Offer_print_takes_the_chosen_text_module_as_opening_text()
        Angebot()
        Using cnn As New OdbcConnection(B03Tests.CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM KASTEX WHERE FIRMA = 0 AND NUMMER IN ('B8T1', 'B8T2')")
            Sql(cmd, "INSERT INTO KASTEX (FIRMA, NUMMER, STICH, TEXT) VALUES (0, 'B8T1', 'Gruss', 'Mit freundlichen Gruessen')")
            Sql(cmd, "INSERT INTO KASTEX (FIRMA, NUMMER, STICH, TEXT) VALUES (0, 'B8T2', 'Anrede', 'Sehr geehrte Damen und Herren')")
        End Using
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B08T_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp & "DV")
        IO.File.WriteAllText(tmp & "DV" & IO.Path.DirectorySeparatorChar & "KAL250_STD.LST", "")
        Dim liste As New List(Of String)
        Dim anfang As String = Nothing
        Dim l As B03Tests.Lauf = Angebotsdruck(tmp, Sub(lauf, f) Klick(f, "B_ANFANG"))
        l.Dann(Sub()
                   Dim tx As Form = l.Offen("KAL250TX")
                   Dim grid As Infragistics.Win.UltraWinGrid.UltraGrid = CType(B03Tests.Teil(tx, "TXANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In grid.Rows
                       liste.Add(CStr(r.Cells("TNR").Value) & "/" & CStr(r.Cells("STI").Value))
                       If CStr(r.Cells("TNR").Value) = "B8T2" Then grid.ActiveRow = r
                   Next
                   Klick(tx, "F8")
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KAL250")
                   anfang = CStr(B03Tests.Teil(f, "H_ANFANG").Text)
                   f.Close()
               End Sub)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.Contains("B8T1/Gruss", liste)
        Assert.Contains("B8T2/Anrede", liste)
        Assert.Equal("Sehr geehrte Damen und Herren", anfang)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
    End Sub

    ' The text a report stand-in wrote into the PDF, all pages joined.
    Friend Shared Function PdfText(ByVal datei As String) As String
        Using pdf = PdfSharp.Pdf.IO.PdfReader.Open(datei, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
            Return String.Join(vbLf, pdf.Pages.Cast(Of PdfSharp.Pdf.PdfPage).Select(AddressOf DorvoNoTests.PageStrings))
        End Using
    End Function

    ' A firm without VAT rates of its own gets the rates kept under firm 0, not those of other
    ' firms.
    <Fact>
    Public Sub Invoicing_falls_back_to_the_VAT_rates_of_firm_0()
        Daten(False)
        Setze("BAR.BAR_Global", "US_FIRMA", 98)
        Dim dv As DataView
        Using frm As New BAR.KABRK300
            frm.cnnPGMDBIBS.ConnectionString = CnnDBIBS
            frm.cnnPGMDBIBS.Open()
            frm.L_HOLE_MW()
            frm.cnnPGMDBIBS.Close()
            dv = CType(GetType(BAR.KABRK300).GetProperty("MWANZ", Alle).GetValue(frm).DataSource, DataView)
        End Using
        Setze("BAR.BAR_Global", "US_FIRMA", 1)
        Assert.Equal({"3Steuerfrei"}, dv.Cast(Of DataRowView).Select(Function(r) r("ALL").ToString).ToArray)
    End Sub

    ' Löschen (B_LOESCH, for administrators) on an invoice marked in the list of the range 0.0, both
    ' questions answered OK, deletes it with its lines, and not the invoice with the same number in
    ' another year.
    <Fact>
    Public Sub Invoicing_delete_keeps_the_same_number_of_another_year()
        Using cnn As New OdbcConnection(B03Tests.CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM KABRKO WHERE FIRMA = 1 AND NUMMER = '908020'")
            Sql(cmd, "DELETE FROM KABRDA WHERE FIRMA = 1 AND NUMMER = '908020'")
            For Each jahr As Integer In {0, 1}
                Sql(cmd, "INSERT INTO KABRKO (FIRMA, TYP, JAHR, BKR, NUMMER, KZ) VALUES (1, 'R', ?, '0', '908020', 'N')", jahr)
                Sql(cmd, "INSERT INTO KABRDA (FIRMA, TYP, JAHR, BKR, NUMMER, ZEILE) VALUES (1, 'R', ?, '0', '908020', 1)", jahr)
            Next
        End Using
        Dim app As New BAR.AppVariable
        app.ADMINISTRATOR = True
        Dim l As B03Tests.Lauf = Nothing
        Using antwort As New Timer With {.Interval = 100}
            AddHandler antwort.Tick, Sub() If l IsNot Nothing Then l.Antwort = If({"gelöscht werden?", "wirklich sicher", "Basisrechnungsnummer"}.Any(Function(t) CStr(B03Tests.Glob("ASKText")).Contains(t)), "F2", "F1")
            antwort.Start()
            Try
                l = Faktura(Sub(lauf, rk)
                                l = lauf
                                Dim g = CType(B03Tests.Teil(rk, "RKANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                                g.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("RENR").Value).Trim = "908020").Cells("MARK").Value = True
                                Klick(rk, "B_LOESCH")
                            End Sub)
            Finally
                app.ADMINISTRATOR = False
            End Try
        End Using
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Es wurden '1' Rechnungen gelöscht!"))
        For Each tabelle As String In {"KABRKO", "KABRDA"}
            Assert.Equal({"1"}, B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT JAHR FROM " & tabelle & " WHERE FIRMA = 1 AND NUMMER = '908020'").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray)
        Next
    End Sub

    ' Einzelpostennachweis (Funktionen) with only an article typed in and the cost-centre fields
    ' cleared lists the lines of that article in this month's invoices of any cost centre.
    <Fact>
    Public Sub Single_item_list_takes_an_article_without_cost_centres()
        Using cnn As New OdbcConnection(B03Tests.CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each tabelle As String In {"KABRKO", "KABRDA"}
                Sql(cmd, "DELETE FROM " & tabelle & " WHERE FIRMA = 1 AND NUMMER = '908030'")
            Next
            Sql(cmd, "DELETE FROM KASMAT WHERE NUMMER = 'B08A'")
            Sql(cmd, "INSERT INTO KABRKO (FIRMA, TYP, JAHR, BKR, NUMMER, KZ, KOST, RDATUM) VALUES (1, 'R', 0, '0', '908030', 'N', 4711, ?)", Date.Today)
            Sql(cmd, "INSERT INTO KABRDA (FIRMA, TYP, JAHR, BKR, NUMMER, ZEILE, ARTIKEL, MENGE, FAKTOR) VALUES (1, 'R', 0, '0', '908030', 1, 'B08A', 2, 10)")
            Sql(cmd, "INSERT INTO KASMAT (FIRMA, KATALOG, NUMMER, KBEZ) VALUES (1, 'B08', 'B08A', 'Stein')")
        End Using
        Dim artikel As New List(Of String)
        Faktura(Sub(lauf, rk)
                    CType(B03Tests.Teil(rk, "tsm_EINZEL"), ToolStripMenuItem).PerformClick()
                    For Each feld In {({"AR_VON", "B08A"}), ({"AR_BIS", ""}), ({"KS_VON", ""}), ({"KS_BIS", ""})}
                        B03Tests.Teil(rk, feld(0)).Value = feld(1)
                    Next
                    Klick(rk, "B_OK")
                    Dim g = CType(B03Tests.Teil(rk, "EPANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                    artikel.AddRange(g.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Select(Function(r) CStr(r.Cells("ANR").Value).Trim))
                End Sub)
        Assert.Contains("B08A", artikel)
    End Sub

    ' A "#" line deducts a payment made before: the net sum is made gross once (1000 at 19 % gives
    ' 1190) and its amount taken off (119), so the invoice holds 1071 and its list row shows 1071 as
    ' the gross total. The invoice is made in KABRK300, its second line stored as a "#" line (the
    ' list of marks that sets it stays empty here); opened again (F8 on its number), its lines are
    ' worked out, and a quantity typed in them works them out once more, alike.
    <Fact>
    Public Sub Invoicing_takes_a_payment_line_off_again_on_each_recalculation()
        OhneEinstellungen()
        Dim nummern As New List(Of String)
        Dim vorher As New B03Tests.Lauf
        vorher.Dann(Sub() B03Tests.Teil(vorher.Haupt, "H_NUMMER").Value = "B0708")
        vorher.Dann(Sub() CType(B03Tests.Teil(vorher.Haupt, "tsm_KABRK300"), ToolStripMenuItem).PerformClick())
        Rechnung(vorher, nummern, "1 St Mauerwerk 1000", "1 St Anzahlung 119")
        vorher.Dann(Sub() vorher.Offen("KABRK300").Close())
        vorher.Starte("KABPR111")
        Using cnn As New OdbcConnection(B03Tests.CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "UPDATE KABRDA SET KZ = '#' WHERE FIRMA = 1 AND NUMMER = ? AND ZEILE = 20", nummern(0))
        End Using
        Dim l As New B03Tests.Lauf
        Dim rsum As Object = Nothing
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABRK300"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KABRK300"), "H_RNR").Value = nummern(0)
                   Klick(l.Offen("KABRK300"), "F8")
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KABRK300"), "F2"))
        l.Dann(Sub()
                   Dim g = CType(B03Tests.Teil(l.Offen("KABRK300"), "RDANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                   Tippe(g, g.Rows(0).Cells("MEN"), "1")
                   g = CType(B03Tests.Teil(l.Offen("KABRK300"), "RKANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                   rsum = g.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("RENR").Value).Trim = nummern(0)).Cells("RSUM").Value
                   l.Offen("KABRK300").Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal(1071D, CDec(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT RSUMME FROM KABRKO WHERE FIRMA = 1 AND NUMMER = ?", nummern(0)).Rows(0)(0)))
        Assert.Equal("1.071,00", CStr(rsum))
    End Sub

    ' KAL250 shows the offer's closing text from its stored closing texts: on first use the entry
    ' is stored with the default closing text of an offer (type F), which the screen then shows.
    <Fact>
    Public Sub Offer_print_shows_the_stored_closing_text()
        Angebot()
        Using cnn As New OdbcConnection(B03Tests.CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM KAVOR WHERE PROGRAMM = 'KAL250' AND BENUTZER IN ('KAL250_END', 'KAL250_ALLE')")
        End Using
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B08E_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp & "DV")
        IO.File.WriteAllText(tmp & "DV" & IO.Path.DirectorySeparatorChar & "KAL250_STD.LST", "")
        Dim ende As String = Nothing
        Dim l As B03Tests.Lauf = Angebotsdruck(tmp, Sub(lauf, f)
                                                        ende = CStr(B03Tests.Teil(f, "H_ENDE").Text)
                                                        f.Close()
                                                    End Sub)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.StartsWith("Ich/Wir erkenne(n)", ende)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
    End Sub

End Class
