Imports System.Data.Odbc
Imports System.Reflection
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

' BAR chunk B05: position print and price comparison, on the sample database.
Public Class B05Tests

    Private Const CnnKAIBS As String = "uid=KAIBS;dsn=KAIBS;pwd=ibs"
    Private Const Alle As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    Private Shared ReadOnly Teil As Assembly = GetType(BAR.KAX285).Assembly

    Private Shared Sub SetzeGlobal(ByVal name As String, ByVal wert As Object)
        Teil.GetType("BAR.BAR_Global").GetField(name, Alle).SetValue(Nothing, wert)
    End Sub

    ' KAL285 (tender print, "Excel" ticked) writes the price comparison to a file and opens
    ' KAX285 on it: headings, one line per position with the own price and each bidder's price,
    ' section totals. KAX285 shows each total as quantity x price, none for a position with a
    ' position type, and closes with the totals it edits against.
    <Fact>
    Public Sub Price_comparison_sheet_totals_the_own_and_each_bidders_prices()
        Dim datei As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(datei, String.Join(vbCrLf, {
            "U;Preisspiegel vom 14.12.2026",
            "U;Projekt: B05T",
            "U;Gewerk: 01 / Rohbau",
            "U;Ordnungszahl;Kurztext;LV-Menge;ME;Po-Art;EP;Bau Meier;Huber GmbH;Niedrigster Bieter",
            "P;01.0010;""Beton; C25/30"";10,000;m3;;100,00;90,00;110,00;90,00",
            "P;01.0020;""Bewehrung"";2,000;t;N;500,00;450,00;520,00;450,00",
            "S;01;Rohbau;1.000,00;900,00;1.100,00;900,00"}) & vbCrLf)
        SetzeGlobal("VerbindungsOffizier", datei)
        Try
            Using frm As New BAR.KAX285
                GetType(BAR.KAX285).GetMethod("L_LESE_SE", Alle).Invoke(frm, Nothing)
                Dim dt As DataTable = CType(GetType(BAR.KAX285).GetField("dtEX", Alle).GetValue(frm), DataTable)

                Assert.Equal("Bau Meier", GetType(BAR.KAX285).GetField("Bieter_01", Alle).GetValue(frm))
                Assert.Equal("Huber GmbH", GetType(BAR.KAX285).GetField("Bieter_02", Alle).GetValue(frm))
                Assert.Equal("", GetType(BAR.KAX285).GetField("Bieter_03", Alle).GetValue(frm))
                Assert.Equal(10, dt.Rows.Count)

                Dim beton As DataRow = dt.Rows(4)
                Assert.Equal("01.0010 Beton; C25/30", beton("POS"))
                Assert.Equal(1000D, Decimal.Parse(CStr(beton("GPE"))))
                Assert.Equal(900D, Decimal.Parse(CStr(beton("GP1"))))
                Assert.Equal(1100D, Decimal.Parse(CStr(beton("GP2"))))
                Assert.Equal(0D, Decimal.Parse(CStr(dt.Rows(5)("GPE"))))

                Assert.Equal("S G N D", String.Join(" ", dt.Rows(6)("ART"), dt.Rows(7)("ART"), dt.Rows(8)("ART"), dt.Rows(9)("ART")))
                Assert.Equal(1000D, Decimal.Parse(CStr(dt.Rows(8)("GPE"))))
                Assert.Equal(900D, Decimal.Parse(CStr(dt.Rows(8)("GP1"))))
            End Using
        Finally
            IO.File.Delete(datei)
        End Try
    End Sub

    ''' <summary>
    ''' Project nr (see Projekt) with its position 01.0010 (10 m3 at 100) in trade 01 (sub 0) and the
    ''' offers of two bidders (subs 95051 and 95052, addresses of those idents) at 90 and 110.
    ''' </summary>
    Private Shared Sub Angebote(nr As String)
        Projekt(nr)
        B03Tests.Abfrage(CnnKAIBS, "UPDATE KABPOS SET EP_KAL = 100, LV_MENGE = 10, POSART = '1', DIM = 'm3' WHERE FIRMA = 1 AND PROJEKT = ? AND KZ_STUFE = 'F'", nr)
        For Each gebot As String In {"0,NULL", "95051,90", "95052,110"}
            B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABGOZ (FIRMA, PROJEKT, OZ, GEWERK, SUB, EP) VALUES (1, ?, '   :   :   :   :  1:      10:   ', '01', " & gebot & ")", nr)
        Next
        B03Tests.Abfrage(B03Tests.CnnDBIBS, "DELETE FROM GLADRES WHERE IDENT IN (95051, 95052)")
        B03Tests.Abfrage(B03Tests.CnnDBIBS, "INSERT INTO GLADRES (IDENT, FIRMA, NAME1) VALUES (95051, 1, 'Bau Meier'), (95052, 1, 'Huber GmbH')")
    End Sub

    ' KAL285 (285 Druck Preisspiegel) opened from KABPR111's menu for a project with one trade,
    ' two bidders and their prices: F8 with "Excel" and KAX285 ticked writes the price comparison
    ' (position line with the own and each bidder's price, section line with each one's total)
    ' and opens KAX285 on it, whose F8 exports the sheet with the totals to <file>.xls.
    <Fact>
    Public Sub Price_comparison_F8_exports_each_bidders_prices_and_section_totals()
        Angebote("B05K")
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B05K_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp & "DV")
        IO.File.WriteAllText(tmp & "DV" & IO.Path.DirectorySeparatorChar & "KAL285.LST", "")
        Dim datei As New List(Of String)
        Dim blatt As New List(Of String)
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Glob("DRUCKVORLAGEN") = tmp & "DV"
                   B03Tests.Glob("TMPDIR") = tmp
                   B03Tests.Glob("GEWERK_NR") = ""
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B05K"
                   Klick(B03Tests.Teil(l.Haupt, "F4"))
               End Sub)
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KAL285")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KAL285")
                   CType(B03Tests.Teil(f, "GWANZ"), UltraGrid).Rows(0).Cells("DRU").Value = True
                   B03Tests.Teil(f, "CB_EXL").Checked = True
                   B03Tests.Teil(f, "CB_KAX285").Checked = True
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KAX285"), "F8")))
        l.Dann(Sub()
                   ' KABPR111 clears the user's files when it ends: both are read before.
                   datei.AddRange(IO.File.ReadAllLines(tmp & "KAL285IBS").Skip(3))
                   Dim ws = Infragistics.Documents.Excel.Workbook.Load(tmp & "KAL285IBS.xls").Worksheets(0)
                   For z As Integer = 5 To 6
                       blatt.Add(String.Join("|", Enumerable.Range(0, 10).Select(Function(sp) CStr(ws.Rows(z).Cells(sp).Value))))
                   Next
               End Sub)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.Equal({"U;Ordnungszahl;Kurztext;LV-Menge;ME;Po-Art;EP;Bau Meier;Huber GmbH;Niedrigster Bieter",
                      "P;01.0010;""Aushub"";10,000;m3;;100,00;90,00;110,00;90,00",
                      "S;01;Erdbau;1.000,00;900,00;1.100,00;900,00"}, datei)
        Assert.Equal({"01.0010 Aushub|10,000|m3||100,00|1.000,00|90,00|900,00|110,00|1.100,00",
                      "01 Erdbau|||||1.000,00||900,00||1.100,00"}, blatt)
    End Sub

    ' KAL285's export of a position that both bidders left at 0: the lowest bidder's column is
    ' 0,00, as no bid was counted.
    <Fact>
    Public Sub Price_comparison_F8_exports_no_lowest_price_for_a_position_without_bids()
        Angebote("B05N")
        B03Tests.Abfrage(CnnKAIBS, "UPDATE KABGOZ SET EP = 0 WHERE FIRMA = 1 AND PROJEKT = 'B05N' AND SUB > 0")
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B05N_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp & "DV")
        IO.File.WriteAllText(tmp & "DV" & IO.Path.DirectorySeparatorChar & "KAL285.LST", "")
        Dim datei As New List(Of String)
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Glob("DRUCKVORLAGEN") = tmp & "DV"
                   B03Tests.Glob("TMPDIR") = tmp
                   B03Tests.Glob("GEWERK_NR") = ""
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B05N"
                   Klick(B03Tests.Teil(l.Haupt, "F4"))
               End Sub)
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KAL285")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KAL285")
                   CType(B03Tests.Teil(f, "GWANZ"), UltraGrid).Rows(0).Cells("DRU").Value = True
                   B03Tests.Teil(f, "CB_EXL").Checked = True
                   B03Tests.Teil(f, "CB_KAX285").Checked = True
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub()
                   datei.AddRange(IO.File.ReadAllLines(tmp & "KAL285IBS").Skip(4))
                   l.Offen("KAX285").Close()
               End Sub)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.Equal("P;01.0010;""Aushub"";10,000;m3;;100,00;0,00;0,00;0,00", datei(0))
    End Sub

    ' KAL285 for a user who is no administrator and has no LL_MitDesigner: L_START disables F5,
    ' and a right click on F8 opens no designer, so the template gets no comment.
    <Fact>
    Public Sub Price_comparison_right_click_on_F8_opens_no_designer_without_the_right()
        Angebote("B05D")
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B05D_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        Dim vorlage As String = tmp & "DV" & IO.Path.DirectorySeparatorChar & "KAL285.LST"
        IO.Directory.CreateDirectory(tmp & "DV")
        IO.File.WriteAllText(vorlage, "")
        Dim app As New BAR.AppVariable
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   app.ADMINISTRATOR = False
                   B03Tests.Glob("DRUCKVORLAGEN") = tmp & "DV"
                   B03Tests.Glob("TMPDIR") = tmp
                   B03Tests.Glob("GEWERK_NR") = ""
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B05D"
                   Klick(B03Tests.Teil(l.Haupt, "F4"))
               End Sub)
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KAL285")))
        l.Dann(Sub() GetType(Control).GetMethod("OnMouseDown", Alle).Invoke(B03Tests.Teil(l.Offen("KAL285"), "F8"), {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)}))
        l.Dann(Sub() l.Offen("KAL285").Close())
        l.Starte("KABPR111")
        Dim text As String = IO.File.ReadAllText(vorlage)
        IO.Directory.Delete(tmp, True)
        Assert.Equal("", text)
    End Sub

    ' KABPS115 (Preisspiegel) opened from KABPR111's menu for a project with one trade and two
    ' bidders: choosing the trade lists each position with the own price and each bidder's unit
    ' price, total and share of the lowest price, the sums and the bidders' ranks; the Excel entry
    ' exports that list to TMPDIR\<user>.xls.
    <Fact>
    Public Sub Price_comparison_screen_exports_the_bidders_prices_and_ranks()
        Angebote("B05V")
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B05V_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        Dim blatt As New List(Of String)
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Glob("TMPDIR") = tmp
                   B03Tests.Glob("GEWERK_NR") = ""
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B05V"
                   Klick(B03Tests.Teil(l.Haupt, "F4"))
               End Sub)
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABPS115")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABPS115")
                   B03Tests.Teil(f, "DD_GW").Value = "01"
                   CType(B03Tests.Teil(f, "tsm_EXCEL"), ToolStripMenuItem).PerformClick()
                   ' KABPR111 clears the user's files when it ends: the sheet is read before.
                   Dim ws = Infragistics.Documents.Excel.Workbook.Load(tmp & "IBS.xls").Worksheets(0)
                   For z As Integer = 0 To 3
                       blatt.Add(String.Join("|", Enumerable.Range(0, 7).Select(Function(sp) (ws.Rows(z).Cells(sp).Value & "").Replace(vbCrLf, "/").Replace(vbLf, "/"))))
                   Next
                   f.Close()
               End Sub)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.Equal("Position|Kurztext|Menge ME|EP €|Idealer Bieter|Bau Meier|Huber GmbH", blatt(0))
        Assert.Equal("01.0010|Aushub|10,000 m3|100,00/1.000,00/111,1 %|90,00/900,00/111,1 %|90,00/900,00/100,0 %|110,00/1.100,00/122,2 %", blatt(1))
        Assert.Equal("|Abgabesummen: Rohbau/Summe Fehlpreise:/Gesamtsummen:||1.000,00|900,00|900,00/0,00/900,00|1.100,00/0,00/1.100,00", blatt(2))
        Assert.Equal("|Rang: //||||1//|2//", blatt(3))
    End Sub

    ' KAL113 (print positions, opened from KABTP113) lists the project's positions with their
    ' print mark, quantity and price (the target price where one is set), and offers the range
    ' from the first to the last position.
    <Fact>
    Public Sub Position_print_lists_the_positions_and_offers_first_to_last()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            cmd.CommandText = "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B05T'"
            cmd.ExecuteNonQuery()
            For Each z As Object() In {New Object() {"   :   :   :   :  1:        :   ", "T", "Rohbau", 0D, 0D, 0D},
                                      New Object() {"   :   :   :   :  1:      10:   ", "F", "Beton", 12.5D, 80D, 0D},
                                      New Object() {"   :   :   :   :  1:      20:   ", "F", "Schalung", 3D, 40D, 45D}}
                cmd.CommandText = "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE, EP_KAL, EP_ZIEL) VALUES (1, 'B05T', ?, ?, ?, ?, ?, ?)"
                cmd.Parameters.Clear()
                For Each wert As Object In z
                    cmd.Parameters.AddWithValue("P" & cmd.Parameters.Count, wert)
                Next
                cmd.ExecuteNonQuery()
            Next
        End Using
        SetzeGlobal("PR_FIRMA", 1)
        SetzeGlobal("PROJEKT_NR", "B05T")
        For Each st As String In {"G_OZST5", "G_OZST4", "G_OZST3", "G_OZST2", "G_OZIND"}
            SetzeGlobal(st, 0)
        Next
        SetzeGlobal("G_OZST1", 2)
        SetzeGlobal("G_OZPOS", 4)

        Using frm As New BAR.KAL113
            Dim cnn As OdbcConnection = CType(GetType(BAR.KAL113).GetField("cnnPGMKAIBS", Alle).GetValue(frm), OdbcConnection)
            cnn.ConnectionString = CnnKAIBS
            cnn.Open()
            GetType(BAR.KAL113).GetMethod("L_OZ_LIST", Alle).Invoke(frm, Nothing)
            cnn.Close()
            Dim dt As DataTable = CType(GetType(BAR.KAL113).GetField("dtKABPOS", Alle).GetValue(frm), DataTable)

            Assert.Equal(3, dt.Rows.Count)
            Assert.Equal("01 01.0010 01.0020", String.Join(" ", dt.Rows(0)("DROZ"), dt.Rows(1)("DROZ"), dt.Rows(2)("DROZ")))
            Assert.False(CBool(dt.Rows(1)("MARK")))
            Assert.True(IsDBNull(dt.Rows(0)("EP__")))
            Assert.Equal(80D, Decimal.Parse(CStr(dt.Rows(1)("EP__"))))
            Assert.Equal(45D, Decimal.Parse(CStr(dt.Rows(2)("EP__"))))
            Assert.Equal("0010", CStr(CallByName(GetType(BAR.KAL113).GetProperty("POS_VON", Alle).GetValue(frm), "Value", CallType.Get)))
            Assert.Equal("0020", CStr(CallByName(GetType(BAR.KAL113).GetProperty("POS_BIS", Alle).GetValue(frm), "Value", CallType.Get)))
        End Using
    End Sub

    ' KAL113 (print positions), opened from KABPR111's menu for B0708 after its OZ mask was typed
    ' in KABOZ111 (2-digit stage, 4-digit position): the range 01.0010 to 01.0040 with a
    ' template and PDF ticked writes TMPDIR\KAL113_<user>.PDF holding the positions' texts.
    <Fact>
    Public Sub Position_print_F8_writes_the_positions_of_the_range_to_the_PDF()
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B05P_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp & "DV")
        IO.File.WriteAllText(tmp & "DV" & IO.Path.DirectorySeparatorChar & "KAL113.LST", "")
        Dim text As String = ""
        Dim l As New B03Tests.Lauf
        OzMaske(l, "B0708")
        l.Dann(Sub()
                   B03Tests.Glob("DRUCKVORLAGEN") = tmp & "DV"
                   B03Tests.Glob("TMPDIR") = tmp
                   Klick(B03Tests.Teil(l.Haupt, "tsm_KAL113"))
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KAL113")
                   B03Tests.Teil(f, "ST1_VON").Value = "01"
                   B03Tests.Teil(f, "POS_VON").Value = "0010"
                   B03Tests.Teil(f, "ST1_BIS").Value = "01"
                   B03Tests.Teil(f, "POS_BIS").Value = "0040"
                   B03Tests.Teil(f, "CB_PDF").Checked = True
                   B03Tests.Teil(f, "CB_KT").Checked = True
                   B03Tests.Teil(f, "CB_LT").Checked = True
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub()
                   ' KABPR111 clears the user's files when it ends: the PDF is read before.
                   If IO.File.Exists(tmp & "KAL113_IBS.PDF") Then text = PdfText(tmp & "KAL113_IBS.PDF")
                   If l.Offen("KAL113") IsNot Nothing Then l.Offen("KAL113").Close()
               End Sub)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.DoesNotContain(l.Meldungen, Function(m) m.Contains("keine Positionen") OrElse m.Contains("'0' Stellen"))
        Assert.Contains("Beton C25/30", text)
        Assert.Contains("Schalung", text)
        Assert.Empty(l.Fehler)
    End Sub

    ' KAL113 on fresh sample data, opened twice in a row from KABPR111's menu for B0708: it offers
    ' the sample template KAL113 (db/ka_home/DRUCKVORLAGEN), and F8 with PDF and short texts ticked
    ' prints the positions and closes it. F8's print loop lets the timer go on (DoEvents): the PDF
    ' is read when the print has ended.
    <Fact>
    Public Sub Position_print_prints_twice_with_the_sample_template()
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B05Z_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        Dim texte As New List(Of String)
        Dim fertig As Boolean = False
        Dim l As New B03Tests.Lauf
        Dim oeffne As Action = Sub()
                                   fertig = False
                                   Klick(B03Tests.Teil(l.Haupt, "tsm_KAL113"))
                               End Sub
        Dim drucke As Action = Nothing
        drucke = Sub()
                     If l.Offen("KAL113") Is Nothing OrElse Not l.Offen("KAL113").Visible Then l.Dann(drucke) : Exit Sub
                     B03Tests.Teil(l.Offen("KAL113"), "CB_PDF").Checked = True
                     B03Tests.Teil(l.Offen("KAL113"), "CB_KT").Checked = True
                     Klick(B03Tests.Teil(l.Offen("KAL113"), "F8"))
                     fertig = True
                 End Sub
        Dim lies As Action = Nothing
        lies = Sub()
                   If Not fertig Then l.Dann(lies) : Exit Sub
                   texte.Add(If(IO.File.Exists(tmp & "KAL113_IBS.PDF"), PdfText(tmp & "KAL113_IBS.PDF"), ""))
                   IO.File.Delete(tmp & "KAL113_IBS.PDF")
                   If l.Offen("KAL113") IsNot Nothing Then l.Offen("KAL113").Close()
                   If texte.Count < 2 AndAlso texte(0) <> "" Then l.Dann(oeffne).Dann(drucke).Dann(lies)
               End Sub
        l.Dann(Sub() B03Tests.Glob("TMPDIR") = tmp)
        B03Tests.Aktuell(l, "B0708")
        l.Dann(oeffne).Dann(drucke).Dann(lies)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.DoesNotContain(l.Meldungen, Function(m) m.Contains("keine Druckvorlage"))
        Assert.Equal(2, texte.Where(Function(t) t.Contains("Beton C25/30")).Count)
    End Sub

    ' KAL113 with "Wie in Rechnung" and sums, for B0708 given VAT key 2 (7 %) in KABPR111 (F8
    ' saves it) and the invoice price 80 for 01.0010 (12,5 m3) in KABPO113: the total line and
    ' the header sums carry the project's rate, its VAT and the net.
    <Fact>
    Public Sub Position_print_sums_carry_the_projects_VAT_rate()
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B05M_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp & "DV")
        IO.File.WriteAllText(tmp & "DV" & IO.Path.DirectorySeparatorChar & "KAL113.LST", "")
        Dim f As Form = Nothing
        Dim l As New B03Tests.Lauf
        OzMaske(l, "B0708")
        B10Tests.Preis(l, "1", "10", 80D)
        l.Dann(Sub()
                   CType(B03Tests.Teil(l.Haupt, "DD_UST"), Control).Focus()
                   B03Tests.Teil(l.Haupt, "DD_UST").Value = "2"
                   Klick(B03Tests.Teil(l.Haupt, "F8"))
               End Sub)
        l.Dann(Sub()
                   B03Tests.Glob("DRUCKVORLAGEN") = tmp & "DV"
                   B03Tests.Glob("TMPDIR") = tmp
                   Klick(B03Tests.Teil(l.Haupt, "tsm_KAL113"))
               End Sub)
        l.Dann(Sub()
                   f = l.Offen("KAL113")
                   For Each cb In {"CB_PDF", "CB_FAK", "CB_SUM"}
                       B03Tests.Teil(f, cb).Checked = True
                   Next
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen("KAL113") IsNot Nothing Then l.Offen("KAL113").Close())
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Dim druck As DataSet = CType(B03Tests.Teil(f, "LLDRUCK"), DataSet)
        Dim kopf As DataRow = druck.Tables("KOPF").Rows(0)
        Assert.Equal({"1.000,00 €", "70,00 €", "1.070,00 €", "7,00 %"}, {kopf("Summe_Netto"), kopf("Summe_MWST"), kopf("Summe_Brutto"), kopf("Summe_MWST_Prozent")})
        Assert.Contains(druck.Tables("KABPOS").Rows.Cast(Of DataRow), Function(r) CStr(r("A_KURZTEXT")) = "Gesamtsumme [+7,00 %]")
    End Sub

    ' KABGL113 (Globaländerung), opened from KABPR111's menu for B0708: the discount button with
    ' no position marked is refused; F2 marks every row, and the button, answered with the first
    ' choice, writes the percentage typed into each marked position (KABPOS PROZENT).
    <Fact>
    Public Sub Global_change_writes_the_percentage_into_the_marked_positions()
        Dim l As New B03Tests.Lauf
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABGL113")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABGL113"), "B_NL")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABGL113")
                   Klick(B03Tests.Teil(f, "F2"))
                   B03Tests.Teil(f, "PROZENT").Value = -5D
                   Klick(B03Tests.Teil(f, "B_NL"))
               End Sub)
        l.Dann(Sub() l.Offen("KABGL113").Close())
        l.Starte("KABPR111")
        Dim pos = B03Tests.Abfrage(CnnKAIBS, "SELECT OZ, PROZENT FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B0708' AND KZ_STUFE = 'F' ORDER BY OZ").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Split(":"c)(5).Trim & " " & CDec(r(1)).ToString("0.##"))
        Assert.Contains(l.Meldungen, Function(m) m.Contains("keine Positionen markiert"))
        Assert.Equal("10 -5|20 -5", String.Join("|", pos))
        Assert.Empty(l.Fehler)
    End Sub

    ' KABGL113's trade button with positions marked (F2) and no trade chosen says so.
    <Fact>
    Public Sub Global_change_trade_button_without_a_trade_says_so()
        Dim l As New B03Tests.Lauf
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABGL113")))
        l.Dann(Sub()
                   Klick(B03Tests.Teil(l.Offen("KABGL113"), "F2"))
                   Klick(B03Tests.Teil(l.Offen("KABGL113"), "B_GEWERK"))
               End Sub)
        l.Dann(Sub() l.Offen("KABGL113").Close())
        l.Starte("KABPR111")
        Assert.Contains(l.Meldungen, Function(m) m.Contains("kein Gewerk gewählt"))
    End Sub

    ' KABGL113's "Wiederherstellung nach Neunummerierung" moves the positions parked under company
    ' 268 back to the project's company and counts each restored record once.
    <Fact>
    Public Sub Global_change_restore_counts_each_parked_position_once()
        Projekt("B05W")
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABPOS WHERE FIRMA = 268 AND PROJEKT = 'B05W'")
        For Each oz In {"   :   :   :   :  1:      20:   ", "   :   :   :   :  1:      30:   "}
            B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE) VALUES (268, 'B05W', ?, 'F', 'Verfuellen', 1)", oz)
        Next
        Dim l As New B03Tests.Lauf
        B03Tests.Aktuell(l, "B05W")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABGL113")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABGL113"), "tsm_F268")))
        l.Dann(Sub() l.Offen("KABGL113").Close())
        l.Starte("KABPR111")
        Assert.Contains(l.Meldungen, Function(m) m.Contains("'2' Sätze wieder hergestellt"))
        Assert.Equal(3, B03Tests.Abfrage(CnnKAIBS, "SELECT OZ FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B05W' AND KZ_STUFE = 'F'").Rows.Count)
    End Sub

    ' KABSA113 (Sammeländerung), opened from KABPR111's menu for B0708: choosing "LV Mengen" in
    ' its list of kinds opens the positions on their quantity, and a quantity typed into a
    ' position's cell is written to KABPOS when the cell is left.
    <Fact>
    Public Sub Collective_change_writes_the_quantity_typed_into_the_position()
        Dim l As New B03Tests.Lauf
        Dim zeilen As New List(Of String)
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABSA113")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABSA113")
                   Dim sa As UltraGrid = CType(B03Tests.Teil(f, "SAANZ"), UltraGrid)
                   sa.ActiveCell = sa.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("S1").Value) = "01").Cells("ART")
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABSA113")
                   Dim oz As UltraGrid = CType(B03Tests.Teil(f, "OZANZ"), UltraGrid)
                   For Each r As UltraGridRow In oz.Rows
                       zeilen.Add(CStr(r.Cells("OZ").Value).Split(":"c)(5).Trim & " " & CStr(r.Cells("LVME").Value))
                   Next
                   Dim zeile = oz.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value).Contains("  20:"))
                   oz.ActiveCell = zeile.Cells("LVME")
                   oz.PerformAction(UltraGridAction.EnterEditMode)
                   zeile.Cells("LVME").Value = "7,25"
                   oz.PerformAction(UltraGridAction.ExitEditMode)
               End Sub)
        l.Dann(Sub() l.Offen("KABSA113").Close())
        l.Starte("KABPR111")
        Dim menge = B03Tests.Abfrage(CnnKAIBS, "SELECT LV_MENGE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B0708' AND OZ = '   :   :   :   :  1:      20:   '").Rows(0)(0)
        Assert.Equal("10 12,500|20 3,000", String.Join("|", zeilen))
        Assert.Equal(7.25D, CDec(menge))
        Assert.Empty(l.Fehler)
    End Sub

    ' KABPO113 (positions), opened from KABPR111's menu for B05P, made new in Kennung (template
    ' '0'), after its OZ mask was typed in KABOZ111 (2-digit stage, 4-digit position): each stage
    ' and position is keyed in its number fields (left with the index field), given its short
    ' text, quantity, unit and long text, and saved with F8; a stage number longer than the mask
    ' allows is refused.
    <Fact>
    Public Sub Positions_F8_saves_the_stages_and_positions_typed()
        For Each tabelle In {"KABPRO WHERE NUMMER", "KABPOS WHERE PROJEKT", "KABKOA WHERE PROJEKT", "KABPOA WHERE PROJEKT"}
            B03Tests.Abfrage(CnnKAIBS, "DELETE FROM " & tabelle & " = 'B05P' AND FIRMA = 1")
        Next
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Kennung(l, "B05P"))
        OzMaske(l, "B05P")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABPO113")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABPO113")
                   B03Tests.Teil(f, "H_ST1").Value = "123"
                   Verlasse(f, "H_ST1")
               End Sub)
        Positionen(l, New String() {"1", "", "Erdarbeiten", "", "", ""},
                   New String() {"1", "10", "Aushub Baugrube", "120,5", "m3", "Boden der Klasse 3 lösen und laden"},
                   New String() {"1", "20", "Verfüllen", "80", "m3", "Arbeitsraum lagenweise verfüllen"},
                   New String() {"2", "", "Mauerarbeiten", "", "", ""},
                   New String() {"2", "10", "Mauerwerk KS 24", "250", "m2", "Kalksandstein 24 cm, MG IIa"})
        l.Dann(Sub() l.Offen("KABPO113").Close())
        l.Starte("KABPR111")
        Dim pos = B03Tests.Abfrage(CnnKAIBS, "SELECT OZ, KZ_STUFE, TEXT, LV_MENGE, DIM, LANG FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B05P' ORDER BY OZ").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Split(":"c)(4).Trim & "." & CStr(r(0)).Split(":"c)(5).Trim & " " & CStr(r(1)) & " " & CStr(r(2)) & " " & CDec(r(3)).ToString("0.##") & " " & (r(4) & "").Trim & " " & (r(5) & "").Trim)
        Assert.Equal({"1. T Erdarbeiten 0", "1.10 F Aushub Baugrube 120,5 m3 Boden der Klasse 3 lösen und laden", "1.20 F Verfüllen 80 m3 Arbeitsraum lagenweise verfüllen",
                      "2. T Mauerarbeiten 0", "2.10 F Mauerwerk KS 24 250 m2 Kalksandstein 24 cm, MG IIa"}, pos.Select(Function(z) z.Trim))
        Assert.Contains(l.Meldungen, Function(m) m.Contains("genau '2' Stellen"))
        Assert.Empty(l.Fehler)
    End Sub

    ' KABPO113 opened from KABPR111's menu for the sample project B0708, on its position 01.0010
    ' (m3): Enter in the quantity puts the cursor into the unit field, the unit typed there is
    ' stored with F8, clicked with the mouse.
    <Fact>
    Public Sub Positions_F8_saves_the_unit_typed_after_the_quantity()
        Dim l As New B03Tests.Lauf
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABPO113")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABPO113")
                   CType(B03Tests.Teil(f, "LV_MENGE"), Control).Focus()
                   B07Tests.Taste(ScreenControlsTests.Fokus(f), Keys.Enter)
                   ScreenControlsTests.Schreibe(f, "m2")
                   B10Tests.Maus(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() l.Offen("KABPO113").Close())
        l.Starte("KABPR111")
        Assert.Equal("m2", B03Tests.Abfrage(CnnKAIBS, "SELECT DIM FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B0708' AND OZ = '   :   :   :   :  1:      10:   '").Rows(0)(0))
    End Sub

    Private Shared Sub Verlasse(f As Form, feld As String)
        GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(B03Tests.Teil(f, feld), {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Queues typing stages and positions in the open KABPO113 (stage, position, short text,
    ''' quantity, unit, long text): each keyed in its number fields (left with the index field),
    ''' given its texts, quantity and unit, and saved with F8.
    ''' </summary>
    Friend Shared Sub Positionen(l As B03Tests.Lauf, ParamArray eingaben As String()())
        For Each eingabe As String() In eingaben
            Dim e As String() = eingabe
            l.Dann(Sub()
                       Dim f As Form = l.Offen("KABPO113")
                       B03Tests.Teil(f, "H_ST1").Value = e(0)
                       B03Tests.Teil(f, "H_POS").Value = e(1)
                       B03Tests.Teil(f, "H_IND").Value = ""
                       Verlasse(f, "H_ST1")
                       Verlasse(f, "H_POS")
                       Verlasse(f, "H_IND")
                   End Sub)
            l.Dann(Sub()
                       Dim f As Form = l.Offen("KABPO113")
                       B03Tests.Teil(f, "H_TEXT").Value = e(2)
                       If e(1) <> "" Then
                           B03Tests.Teil(f, "LV_MENGE").Value = CDec(e(3))
                           B03Tests.Teil(f, "H_ME").Value = e(4)
                           B03Tests.Teil(f, "H_LANG").Value = e(5)
                       End If
                       Klick(B03Tests.Teil(f, "F8"))
                   End Sub)
        Next
    End Sub

    ''' <summary>
    ''' Queues making the project current (F4) and typing its OZ mask in KABOZ111 from KABPR111's
    ''' menu: a 2-digit stage and a 4-digit position, saved with F8.
    ''' </summary>
    Friend Shared Sub OzMaske(l As B03Tests.Lauf, projekt As String)
        B03Tests.Aktuell(l, projekt)
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABOZ111")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABOZ111")
                   B03Tests.Teil(f, "OZ_S1_STELLEN").Value = "2"
                   B03Tests.Teil(f, "OZ_PO_STELLEN").Value = "4"
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen("KABOZ111") IsNot Nothing Then l.Offen("KABOZ111").Close())
    End Sub

    ' The text a report stand-in wrote into the PDF, all pages joined.
    Private Shared Function PdfText(datei As String) As String
        Using pdf = PdfSharp.Pdf.IO.PdfReader.Open(datei, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
            Return String.Join(vbLf, pdf.Pages.Cast(Of PdfSharp.Pdf.PdfPage).Select(AddressOf DorvoNoTests.PageStrings))
        End Using
    End Function

    Private Shared Sub Klick(ctl As Object)
        ctl.GetType().GetMethod("PerformClick").Invoke(ctl, Nothing)
    End Sub

    ''' <summary>Project nr with one position type, stage 01 and its position 01.0010, no trade links.</summary>
    Private Shared Sub Projekt(nr As String)
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each sql As String In {"DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = ?", "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = ?", "DELETE FROM KABGOZ WHERE FIRMA = 1 AND PROJEKT = ?", "DELETE FROM KABPOA WHERE FIRMA = 1 AND PROJEKT = ?",
                                       "INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NURTEXT, NEP) VALUES (1, ?, 1, 'N', 'Normalposition', 'F', 'F')",
                                       "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, OZ_S1_STELLEN, OZ_PO_STELLEN, OZ_IX_STELLEN) VALUES (1, ?, 'Ausschreibung', 2, 4, 0)",
                                       "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE) VALUES (1, ?, '   :   :   :   :  1:        :   ', 'T', 'Erdbau', 0)",
                                       "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE) VALUES (1, ?, '   :   :   :   :  1:      10:   ', 'F', 'Aushub', 120)"}
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("P", nr)
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ' KABGO115 (115 Ausschreibung) opened from KABPR111's menu for project B05T: in assignment
    ' mode (tsm_EIZ) a click on a trade links the marked position to it (KABGOZ, sub 0) and shows
    ' the trade at the position; a second click takes the link away again.
    <Fact>
    Public Sub Tender_click_on_a_trade_links_and_unlinks_the_marked_position()
        Projekt("B05T")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each sql As String In {"DELETE FROM KASGEW WHERE FIRMA = 1 AND TYP = 'P' AND NUMMER = 'B5'", "INSERT INTO KASGEW (FIRMA, TYP, NUMMER, BEZ1) VALUES (1, 'P', 'B5', 'Erdbau B05T')"}
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
        End Using
        Dim l As New B03Tests.Lauf
        Dim gewa As New List(Of String)
        Dim zaehle = Function() CInt(B03Tests.Abfrage(CnnKAIBS, "SELECT COUNT(*) FROM KABGOZ WHERE FIRMA = 1 AND PROJEKT = 'B05T' AND GEWERK = 'B5' AND OZ = '   :   :   :   :  1:      10:   ' AND SUB = 0").Rows(0)(0))
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B05T")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "F4")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABGO115")))
        For i As Integer = 1 To 2
            l.Dann(Sub()
                       Dim f As Form = l.Offen("KABGO115")
                       CType(B03Tests.Teil(f, "tsm_EIZ"), ToolStripMenuItem).Checked = True
                       Dim oz As UltraGrid = CType(B03Tests.Teil(f, "OZANZ"), UltraGrid)
                       Dim sg As UltraGrid = CType(B03Tests.Teil(f, "SGANZ"), UltraGrid)
                       Dim pos As UltraGridRow = oz.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("OZ__").Value).Contains("10"))
                       pos.Cells("MARK").Value = True
                       sg.ActiveRow = sg.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("GNR").Value) = "B5")
                       f.GetType().GetMethod("SGANZ_ClickCell", Alle).Invoke(f, {sg, Nothing})
                       gewa.Add(pos.Cells("GEWA").Value & "/" & zaehle())
                   End Sub)
        Next
        l.Dann(Sub() l.Offen("KABGO115").Close())
        l.Starte("KABPR111")
        Assert.Equal("B5/1 /0", String.Join(" ", gewa))
    End Sub

    ' KABUP113 (rename positions) opened from KABPR111's menu: F8 gives the position 01.0010 the
    ' new number 01.0015, and the project keeps one row under the new number, none under the old;
    ' its tender text (OKABPOS) goes with it.
    <Fact>
    Public Sub Rename_F8_gives_the_position_its_new_number()
        Projekt("B05U")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("INSERT INTO OKABPOS (FIRMA, PROJEKT, OZ, SEGM, DATA) VALUES (1, 'B05U', '   :   :   :   :  1:      10:   ', '0001', 'Boden')", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
        End Using
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B05U")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "F4")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABUP113")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABUP113")
                   For Each feld In {"ST1_ALT=01", "POS_ALT=0010", "ST1_NEU=01", "POS_NEU=0015"}
                       B03Tests.Teil(f, feld.Split("="c)(0)).Value = feld.Split("="c)(1)
                   Next
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() l.Offen("KABUP113").Close())
        l.Starte("KABPR111")
        Dim oz = B03Tests.Abfrage(CnnKAIBS, "SELECT OZ FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B05U' AND KZ_STUFE = 'F'").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Split(":"c)(5).Trim)
        Assert.Equal("15", String.Join(" ", oz))
        Assert.Equal("   :   :   :   :  1:      15:   ", CStr(B03Tests.Abfrage(CnnKAIBS, "SELECT OZ FROM OKABPOS WHERE FIRMA = 1 AND PROJEKT = 'B05U'").Rows.Cast(Of DataRow).Single()(0)))
    End Sub

    ' KABUP113: F8 from 01.0020 to the existing 01.0010 is refused ("Zielposition existiert
    ' bereits", OK) and 01.0020 stays chosen, so the next F8, to 01.0030, renames it. F8 from
    ' 01.0030 to itself, answered "Zielposition löschen", keeps the position.
    <Fact>
    Public Sub Rename_F8_keeps_the_chosen_position_after_a_refused_target()
        Projekt("B05W")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE) VALUES (1, 'B05W', '   :   :   :   :  1:      20:   ', 'F', 'Verfuellen', 80)", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
        End Using
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B05W")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "F4")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABUP113")))
        For Each felder In {({"ST1_ALT=01", "POS_ALT=0020", "ST1_NEU=01", "POS_NEU=0010"}), ({"POS_NEU=0030"})}
            Dim fs() As String = felder
            l.Dann(Sub()
                       For Each feld In fs
                           B03Tests.Teil(l.Offen("KABUP113"), feld.Split("="c)(0)).Value = feld.Split("="c)(1)
                       Next
                   End Sub)
            ' F8 clicked with the mouse: it takes the focus first.
            l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABUP113"), "F8"), Control).Focus())
            l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABUP113"), "F8")))
        Next
        l.Dann(Sub()
                   l.Antwort = "F2"
                   For Each feld In {"ST1_ALT=01", "POS_ALT=0030", "ST1_NEU=01", "POS_NEU=0030"}
                       B03Tests.Teil(l.Offen("KABUP113"), feld.Split("="c)(0)).Value = feld.Split("="c)(1)
                   Next
                   CType(B03Tests.Teil(l.Offen("KABUP113"), "F8"), Control).Focus()
               End Sub)
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABUP113"), "F8")))
        l.Dann(Sub() l.Antwort = "F1")
        l.Dann(Sub() l.Offen("KABUP113").Close())
        l.Starte("KABPR111")
        Assert.Equal(2, l.Meldungen.Where(Function(m) m.Contains("Zielposition existiert bereits")).Count)
        Dim oz = B03Tests.Abfrage(CnnKAIBS, "SELECT OZ FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B05W' AND KZ_STUFE = 'F' ORDER BY OZ").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Split(":"c)(5).Trim)
        Assert.Equal("10 30", String.Join(" ", oz))
    End Sub

    ' KABGL113 (global change of positions) opened from KABPR111's menu: F8 exports its position
    ' list to TMPDIR\<user>.xls (KABPR111 clears the user's files when it ends), with the
    ' project's position text in it.
    <Fact>
    Public Sub Global_change_F8_exports_the_position_list_to_the_users_workbook()
        Projekt("B05G")
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "b05g") & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        IO.File.Delete(tmp & "IBS.xls")
        Dim texte As New List(Of String)
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B05G")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "F4")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABGL113")))
        l.Dann(Sub()
                   B03Tests.Glob("TMPDIR") = tmp
                   Klick(B03Tests.Teil(l.Offen("KABGL113"), "F8"))
                   Dim blatt = Infragistics.Documents.Excel.Workbook.Load(tmp & "IBS.xls").Worksheets(0)
                   For z As Integer = 0 To 5
                       For sp As Integer = 0 To 10
                           texte.Add(CStr(blatt.Rows(z).Cells(sp).Value))
                       Next
                   Next
               End Sub)
        l.Dann(Sub() l.Offen("KABGL113").Close())
        l.Starte("KABPR111")
        Assert.Contains("Aushub", texte)
    End Sub

    ' KABSA113 (collective change of positions) opened from KABPR111's menu: F5, confirmed, marks
    ' every position of the project as an EFB position (KZ_WIEVOR), and a second F5 takes the
    ' mark away again.
    <Fact>
    Public Sub Collective_change_F5_marks_and_unmarks_all_positions_as_EFB()
        Projekt("B05S")
        Dim marken As New List(Of String)
        Dim l As New B03Tests.Lauf
        Dim efb = Function() String.Join(",", B03Tests.Abfrage(CnnKAIBS, "SELECT KZ_WIEVOR FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B05S' ORDER BY OZ").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim))
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B05S")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "F4")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABSA113")))
        For i As Integer = 1 To 2
            l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABSA113"), "F5")))
            l.Dann(Sub() marken.Add(efb()))
        Next
        l.Dann(Sub() l.Offen("KABSA113").Close())
        l.Starte("KABPR111")
        Assert.Equal("T,T F,F", String.Join(" ", marken))
    End Sub

    ' KAL280 (280 Druck Ausschreibung) opened from KABPR111's menu for a project with a trade and
    ' without print data: opening creates the project's KABPRZ row, and F7 ends the screen and keeps the award
    ' procedure typed in there.
    <Fact>
    Public Sub Tender_print_keeps_the_award_procedure_in_the_projects_print_data()
        Projekt("B05P")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KABPRZ WHERE FIRMA = 1 AND PROJEKT = 'B05P'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
            cmd.CommandText = "INSERT INTO KABGOZ (FIRMA, PROJEKT, OZ, GEWERK, SUB) VALUES (1, 'B05P', '   :   :   :   :  1:      10:   ', '01', 0)"
            cmd.ExecuteNonQuery()
        End Using
        Dim zeilen As New List(Of Integer)
        Dim offen As Boolean = True
        Dim l As New B03Tests.Lauf
        Dim zaehle = Function() CInt(B03Tests.Abfrage(CnnKAIBS, "SELECT COUNT(*) FROM KABPRZ WHERE FIRMA = 1 AND PROJEKT = 'B05P'").Rows(0)(0))
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B05P")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "F4")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KAL280")))
        l.Dann(Sub()
                   zeilen.Add(zaehle())
                   B03Tests.Teil(l.Offen("KAL280"), "VERGABEART").Value = "Beschränkte Ausschreibung"
                   Klick(B03Tests.Teil(l.Offen("KAL280"), "F7"))
               End Sub)
        l.Dann(Sub() offen = l.Offen("KAL280") IsNot Nothing)
        l.Starte("KABPR111")
        Dim daten = B03Tests.Abfrage(CnnKAIBS, "SELECT DATEN FROM KABPRZ WHERE FIRMA = 1 AND PROJEKT = 'B05P'")
        Assert.Equal({1}, zeilen)
        Assert.False(offen)
        Assert.Equal(1, daten.Rows.Count)
        Assert.Equal("Beschränkte Ausschreibung", GL.UFModule.GetItemID(CStr(daten.Rows(0)(0)), "VERGABEART"))
    End Sub

    ' KABNL113 (Neustrukturierung LV) opened from KABPR111's menu lists the project's stages;
    ' F11 numbers them anew by the step set for the level (SW_1) and then offers F8.
    <Fact>
    Public Sub Restructure_F11_numbers_the_stages_by_the_step()
        Projekt("B05N")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE) VALUES (1, 'B05N', '   :   :   :   :  2:        :   ', 'T', 'Mauerwerk', 0)")
        Dim stufen As New List(Of String)
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B05N")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "F4")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABNL113")))
        Dim stufe As Action = Nothing
        stufe = Sub()
                    Dim f As Form = l.Offen("KABNL113")
                    If Not CType(B03Tests.Teil(f, "OZANZ"), Control).Visible Then
                        l.Dann(stufe)
                        Return
                    End If
                    B03Tests.Teil(f, "SW_1").Value = 10
                    Klick(B03Tests.Teil(f, "F11"))
                    For Each r As UltraGridRow In CType(B03Tests.Teil(f, "OZANZ"), UltraGrid).Rows
                        stufen.Add(r.Cells("O1").Value & ">" & r.Cells("S1").Value & " " & CStr(r.Cells("TX").Value))
                    Next
                    stufen.Add(CStr(CType(B03Tests.Teil(f, "F8"), Control).Enabled))
                    f.Close()
                End Sub
        l.Dann(stufe)
        l.Starte("KABPR111")
        Assert.Equal("01>10 Erdbau|02>20 Mauerwerk|True", String.Join("|", stufen))
    End Sub

    ' KABDD113 (Neunummerierung) opened from KABPR111's menu: a click on a title lists its
    ' positions, F11 numbers them by the step, and F8, confirmed, saves the new numbers, also
    ' where a new number is one another position holds until then.
    <Fact>
    Public Sub Renumber_F8_saves_the_new_position_numbers_of_the_title()
        Projekt("B05D")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE) VALUES (1, 'B05D', '   :   :   :   :  1:      20:   ', 'F', 'Verfüllen', 80)")
        Dim liste As New List(Of String)
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B05D")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "F4")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABDD113")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABDD113")
                   Dim s1 As UltraGrid = CType(B03Tests.Teil(f, "S1ANZ"), UltraGrid)
                   s1.ActiveRow = s1.Rows(0)
                   f.GetType().GetMethod("PRANZ_ClickCell", Alle).Invoke(f, {s1, Nothing})
                   Dim oz As UltraGrid = CType(B03Tests.Teil(f, "OZANZ"), UltraGrid)
                   For Each r As UltraGridRow In oz.Rows
                       liste.Add(CStr(r.Cells("KT").Value))
                   Next
                   B03Tests.Teil(f, "SCHRITTWEITE").Value = 20
                   Klick(B03Tests.Teil(f, "F11"))
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABDD113")
                   If f IsNot Nothing Then f.Close()
               End Sub)
        l.Starte("KABPR111")
        Dim pos = B03Tests.Abfrage(CnnKAIBS, "SELECT OZ, TEXT FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B05D' AND KZ_STUFE = 'F' ORDER BY OZ").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Split(":"c)(5).Trim & " " & CStr(r(1)))
        Assert.Equal("Aushub Verfüllen", String.Join(" ", liste))
        Assert.Equal("20 Aushub|40 Verfüllen", String.Join("|", pos))
    End Sub

    ' KABDD113 opened from KABPR111's menu: after a click on the title, its second position,
    ' dragged with the mouse by its row selector onto the first, goes before it; F11 numbers the
    ' positions in that order and F8, confirmed, stores them.
    <Fact>
    Public Sub Renumber_F8_saves_the_order_of_a_position_dragged_by_its_row_selector()
        Projekt("B05G")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE) VALUES (1, 'B05G', '   :   :   :   :  1:      20:   ', 'F', 'Verfüllen', 80)")
        Dim l As New B03Tests.Lauf
        Dim dd = Function() l.Offen("KABDD113")
        Dim ansicht = Function() CType(B03Tests.Teil(dd(), "OZANZ"), Control).Controls.OfType(Of DataGridView)().Single()
        ' A mouse message with the left button down, hoch pixels above the middle of the second row's selector.
        Dim maus = Sub(m As Integer, hoch As Integer)
                       Dim r As Drawing.Rectangle = ansicht().GetCellDisplayRectangle(-1, 1, False)
                       Dim lp As New IntPtr((r.Y + r.Height \ 2 - hoch) << 16 Or (r.X + r.Width \ 2))
                       GetType(Control).GetMethod("WndProc", Alle).Invoke(ansicht(), {Message.Create(ansicht().Handle, m, New IntPtr(1), lp)})
                   End Sub
        B03Tests.Aktuell(l, "B05G")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABDD113")))
        l.Dann(Sub() B07Tests.Klicke(B03Tests.Teil(dd(), "S1ANZ"), 0, "KT"))
        l.Dann(Sub()
                   ' The pointer waits over the first row; pressed on the second row's selector and moved, the drag begins.
                   Dim r As Drawing.Rectangle = ansicht().GetCellDisplayRectangle(-1, 0, False)
                   Cursor.Position = ansicht().PointToScreen(New Drawing.Point(r.X + r.Width \ 2, r.Y + r.Height \ 2))
                   maus(&H201, 0)      ' WM_LBUTTONDOWN
                   maus(&H200, 8)      ' WM_MOUSEMOVE
               End Sub)
        ' Let go over the first row: the button's release reaches the drag through the message queue.
        l.Dann(Sub()
                   Dim nachricht As Type = GetType(Control).Assembly.GetType("System.Windows.Forms.Msg")
                   GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUI").GetMethod("PostMessage", Alle, Nothing, {GetType(IntPtr), nachricht, GetType(IntPtr), GetType(IntPtr)}, Nothing).Invoke(Nothing, {ansicht().Handle, [Enum].ToObject(nachricht, &H202), IntPtr.Zero, IntPtr.Zero})
               End Sub)
        l.Dann(Sub()
                   B10Tests.Maus(B03Tests.Teil(dd(), "F11"))
                   B10Tests.Maus(B03Tests.Teil(dd(), "F8"))
               End Sub)
        l.Dann(Sub() If dd() IsNot Nothing Then dd().Close())
        l.Starte("KABPR111")
        Dim pos = B03Tests.Abfrage(CnnKAIBS, "SELECT OZ, TEXT FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B05G' AND KZ_STUFE = 'F' ORDER BY OZ").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Split(":"c)(5).Trim & " " & CStr(r(1)))
        Assert.Equal("1 Verfüllen|2 Aushub", String.Join("|", pos))
    End Sub

    ' KABDD113 opened from KABPR111's menu: F11 and F8, confirmed, before a title is chosen
    ' save no position and end with the count of saved positions.
    <Fact>
    Public Sub Renumber_F8_before_a_title_is_chosen_reports_no_saved_position()
        Projekt("B05N")
        Dim l As New B03Tests.Lauf
        Dim dd = Function() l.Offen("KABDD113")
        B03Tests.Aktuell(l, "B05N")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABDD113")))
        l.Dann(Sub()
                   Klick(B03Tests.Teil(dd(), "F11"))
                   Klick(B03Tests.Teil(dd(), "F8"))
               End Sub)
        l.Dann(Sub() If dd() IsNot Nothing Then dd().Close())
        l.Starte("KABPR111")
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Es wurden '0' Positionen gespeichert"))
    End Sub

    ' KABGO115's partner entry (tsm_I_Galdavel) hands the partner's address to the shell. Mono 6.8
    ' tries the address as a program first and, that failing, gives up before it runs any opener
    ' (xdg-open, gnome-open) found on PATH, so no opener can record it: the click ends in the
    ' shell's "file not found" (2), and no network call is made.
    <Fact>
    Public Sub Tender_partner_entry_hands_the_address_to_the_shell()
        Projekt("B05I")
        Dim l As New B03Tests.Lauf
        Dim fehler As Integer = 0
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B05I")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "F4")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABGO115")))
        l.Dann(Sub()
                   Try
                       CType(B03Tests.Teil(l.Offen("KABGO115"), "tsm_I_Galdavel"), ToolStripMenuItem).PerformClick()
                   Catch ex As System.ComponentModel.Win32Exception
                       fehler = ex.NativeErrorCode
                   End Try
               End Sub)
        l.Dann(Sub() l.Offen("KABGO115").Close())
        l.Starte("KABPR111")
        Assert.Equal(2, fehler)
    End Sub

    ''' <summary>
    ''' Queues the opening of KABKO113 from KABPR111's menu on the target project ziel (made
    ''' current with F4) and, where quelle is given, makes it the source (a click on it in PRANZ,
    ''' answered "Quellprojekt").
    ''' </summary>
    Private Shared Sub Oeffne(l As B03Tests.Lauf, ziel As String, quelle As String)
        B03Tests.Aktuell(l, ziel)
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABKO113")))
        If quelle Is Nothing Then Return
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABKO113")
                   Dim pr As UltraGrid = CType(B03Tests.Teil(f, "PRANZ"), UltraGrid)
                   pr.ActiveRow = pr.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("NUMMER").Value).Trim = quelle)
                   f.GetType().GetMethod("PRANZ_ClickCell", Alle).Invoke(f, {pr, Nothing})
               End Sub)
    End Sub

    ''' <summary>
    ''' Opens KABKO113 on the target project ziel with the source quelle (Oeffne), hands the
    ''' source rows whose OZ holds stufe to the target list (F5), numbers the list by step 10
    ''' (F12), lets vorher act on the screen and copies (F8, confirmed). Returns the numbered
    ''' target list.
    ''' </summary>
    Private Shared Function Kopiere(ziel As String, quelle As String, stufe As String, vorher As Action(Of Form)) As List(Of String)
        Dim l As New B03Tests.Lauf
        Dim liste As New List(Of String)
        Oeffne(l, ziel, quelle)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABKO113")
                   For Each r As UltraGridRow In CType(B03Tests.Teil(f, "QUANZ"), UltraGrid).Rows
                       r.Cells("MARK").Value = CStr(r.Cells("OZ").Value).Contains(stufe)
                   Next
                   Klick(B03Tests.Teil(f, "F5"))
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABKO113")
                   B03Tests.Teil(f, "SCHRITTWEITE").Value = 10
                   Klick(B03Tests.Teil(f, "F12"))
                   For Each r As UltraGridRow In CType(B03Tests.Teil(f, "ZIANZ"), UltraGrid).Rows
                       liste.Add(r.Cells("ST1").Value & "." & r.Cells("POS").Value & " " & r.Cells("KURZ").Value)
                   Next
                   vorher(f)
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() l.Offen("KABKO113").Close())
        l.Starte("KABPR111")
        Return liste
    End Function

    ' KABKO113 (Kopieren von Positionen) opened from KABPR111's menu on the target project B05Z:
    ' the marked stage 02 of the source B05Q and its position 02.0030 go to the target list, F12
    ' numbers the position 02.0010 under that stage, and F8 writes both into the target's KABPOS
    ' with the source's text, quantity and unit; the target's own positions stay as they were.
    <Fact>
    Public Sub Copy_F8_writes_the_marked_stage_and_position_into_the_target_project()
        Projekt("B05Z")
        Projekt("B05Q")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE, DIM) VALUES (1, 'B05Q', '   :   :   :   :  2:        :   ', 'T', 'Mauerwerk', 0, NULL), (1, 'B05Q', '   :   :   :   :  2:      30:   ', 'F', 'Mauern', 50, 'm2')")
        Dim ziel = Kopiere("B05Z", "B05Q", " 2:", Sub(f)
                                                  End Sub)
        Dim pos = B03Tests.Abfrage(CnnKAIBS, "SELECT OZ, KZ_STUFE, TEXT, LV_MENGE, DIM FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B05Z' ORDER BY OZ").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Split(":"c)(4).Trim & "." & CStr(r(0)).Split(":"c)(5).Trim & " " & CStr(r(1)) & " " & CStr(r(2)) & " " & CInt(r(3)) & " " & (r(4) & "").Trim)
        Assert.Equal("01. Erdbau|01.0010 Aushub|02. Mauerwerk|02.0010 Mauern", String.Join("|", ziel))
        Assert.Equal("1. T Erdbau 0 |1.10 F Aushub 120 |2. T Mauerwerk 0 |2.10 F Mauern 50 m2", String.Join("|", pos))
    End Sub

    ' A supplement number typed in KABKO113's tool bar (tstb_NNE), confirmed, goes into each
    ' copy (NACH_NR) with the target project's supplement position type (KABPOA NACHTRAG = 'T')
    ' as its POSART; the target's own position keeps neither.
    <Fact>
    Public Sub Copy_with_a_supplement_number_marks_the_copies_as_supplement_positions()
        Projekt("B05Y")
        Projekt("B05W")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NACHTRAG) VALUES (1, 'B05Y', 7, 'NA', 'Nachtragsposition', 'T')")
        Dim ziel = Kopiere("B05Y", "B05W", "  10:", Sub(f) CType(B03Tests.Teil(f, "tstb_NNE"), ToolStripTextBox).Text = "3")
        Dim pos = B03Tests.Abfrage(CnnKAIBS, "SELECT OZ, NACH_NR, POSART FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B05Y' AND KZ_STUFE = 'F' ORDER BY OZ").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Split(":"c)(5).Trim & " " & (r(1) & "") & " " & (r(2) & "").Trim)
        Assert.Equal("01. Erdbau|01.0010 Aushub|01.0020 Aushub", String.Join("|", ziel))
        Assert.Equal("10  |20 3 7", String.Join("|", pos))
    End Sub

    ' F12 numbers KABKO113's target list in the target's position width (4), not the source's (3).
    <Fact>
    Public Sub Copy_numbers_the_positions_in_the_target_projects_width()
        Projekt("B5K1")
        Projekt("B5K2")
        B03Tests.Abfrage(CnnKAIBS, "UPDATE KABPRO SET OZ_PO_STELLEN = 3 WHERE FIRMA = 1 AND NUMMER = 'B5K2'")
        Dim ziel = Kopiere("B5K1", "B5K2", "  10:", Sub(f)
                                                   End Sub)
        Assert.Equal("01. Erdbau|01.0010 Aushub|01.0020 Aushub", String.Join("|", ziel))
    End Sub

    ' A copy given the number of a position the target already holds is not saved, and brings
    ' none of its source's tables to that position: it gets no note (KABPON) of the source's.
    <Fact>
    Public Sub Copy_onto_an_existing_position_number_leaves_that_position_alone()
        Projekt("B5K3")
        Projekt("B5K4")
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABPON WHERE FIRMA = 1 AND PROJEKT IN ('B5K3', 'B5K4')")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPON (FIRMA, PROJEKT, OZ, NOTIZ) VALUES (1, 'B5K4', '   :   :   :   :  1:      10:   ', 'Notiz')")
        Kopiere("B5K3", "B5K4", "  10:", Sub(f) CType(B03Tests.Teil(f, "ZIANZ"), UltraGrid).Rows(2).Cells("POS").Value = "0010")
        Assert.Empty(B03Tests.Abfrage(CnnKAIBS, "SELECT NOTIZ FROM KABPON WHERE FIRMA = 1 AND PROJEKT = 'B5K3'").Rows)
    End Sub

    ' KABKO113's Excel entry (tsm_EXCEL), opened from KABPR111's menu on the target project B05E,
    ' exports the target list to TMPDIR\<user>.xls: each stage and position with its number,
    ' quantity, unit and text.
    <Fact>
    Public Sub Copy_screen_exports_the_target_list_to_the_users_workbook()
        Projekt("B05E")
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B05E_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        Dim texte As New List(Of String)
        Dim l As New B03Tests.Lauf
        Oeffne(l, "B05E", Nothing)
        l.Dann(Sub()
                   B03Tests.Glob("TMPDIR") = tmp
                   Dim f As Form = l.Offen("KABKO113")
                   CType(B03Tests.Teil(f, "tsm_EXCEL"), ToolStripMenuItem).PerformClick()
                   ' KABPR111 clears the user's files when it ends: the sheet is read before.
                   Dim ws = Infragistics.Documents.Excel.Workbook.Load(tmp & "IBS.xls").Worksheets(0)
                   For z As Integer = 0 To 2
                       texte.Add(String.Join("|", Enumerable.Range(0, 30).Select(Function(sp) ws.Rows(z).Cells(sp).Value & "").Where(Function(t) t <> "")))
                   Next
                   f.Close()
               End Sub)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.Equal({"St 1|Po-Nr|LV Menge|ME|Kurztext", "01|Erdbau", "01|0010|120,000|•|Aushub"}, texte)
    End Sub

    ' KABKO113's cost reconciliation (tsb_KOAB_PR), opened from KABPR111's menu on the target
    ' project B05C with the source B05R: each target position takes the sub-items (KABTL) and
    ' cost records (KABEKT) of the source position with its number in place of its own, and the
    ' log is written to TMPDIR and shown in Notepad (the stand-in) before KABZG220 opens.
    <Fact>
    Public Sub Cost_reconciliation_replaces_the_target_positions_sub_items_by_the_sources()
        Projekt("B05C")
        Projekt("B05R")
        Dim oz As String = "   :   :   :   :  1:      10:   "
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABTL WHERE FIRMA = 1 AND PROJEKT IN ('B05C', 'B05R')")
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABEKT WHERE FIRMA = 1 AND PROJEKT IN ('B05C', 'B05R')")
        For Each sql As String In {"INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, STAMM, BEZ, ME, FAK, LEI, KOS, STD) VALUES (1, 'B05C', ?, 5, '999', 'Alt', 'h', 1, 1, 1, 1)",
                                   "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, STAMM, BEZ, ME, FAK, LEI, KOS, STD) VALUES (1, 'B05R', ?, 1, '100', 'Bagger', 'h', 2, 5, 80, 0.4)",
                                   "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, ART, STAMM, KOS, STD) VALUES (1, 'B05R', ?, 1, 1, 'G', 'G', '100', 80, 0.4)"}
            B03Tests.Abfrage(CnnKAIBS, sql, oz)
        Next
        ' The target's cost types, which KABZG220 shows after the log.
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B05C'")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS) VALUES (1, 'B05C', 'A', '1', 'Lohnkosten', 'Lohn', 'L', 'S', 'F')")
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B05C_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        Dim protokoll As String = ""
        Dim l As New B03Tests.Lauf
        Oeffne(l, "B05C", "B05R")
        l.Dann(Sub()
                   B03Tests.Glob("TMPDIR") = tmp
                   CType(B03Tests.Teil(l.Offen("KABKO113"), "tsb_KOAB_PR"), ToolStripButton).PerformClick()
               End Sub)
        l.Dann(Sub()
                   protokoll = IO.File.ReadAllText(IO.Directory.GetFiles(tmp, "*Protokoll_Kostenabgleich_IBS.txt").Single)
                   l.Offen("KABZG220").Close()
               End Sub)
        l.Dann(Sub() l.Offen("KABKO113").Close())
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Dim zeilen = Function(sql As String) B03Tests.Abfrage(CnnKAIBS, sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(w) CStr(If(TypeOf w Is Decimal, CDec(w).ToString("0.##"), w)))))
        Dim tl = zeilen("SELECT NR, STAMM, BEZ, FAK, LEI, KOS FROM KABTL WHERE FIRMA = 1 AND PROJEKT = 'B05C' ORDER BY NR")
        Dim ekt = zeilen("SELECT TL, NR, KA, STAMM, KOS FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B05C'")
        Assert.Equal({"1 100 Bagger 2 5 80"}, tl)
        Assert.Equal({"1 1 G 100 80"}, ekt)
        Assert.Contains("Projekt: B05C", protokoll)
    End Sub

    ' KABNL113 with three stage levels: F11 gives the lower stages the new number of their top
    ' stage as well, so they stay below it.
    <Fact>
    Public Sub Restructure_F11_gives_the_lower_stages_the_new_top_number()
        Projekt("B05L")
        For Each befehl In {"DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B05L'", "UPDATE KABPRO SET OZ_S3_STELLEN = 2, OZ_S2_STELLEN = 2 WHERE FIRMA = 1 AND NUMMER = 'B05L'"}
            B03Tests.Abfrage(CnnKAIBS, befehl)
        Next
        For Each oz In {"   :   :  1:   :   ", "   :   :  1:  1:   ", "   :   :  1:  1:  1"}
            B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE) VALUES (1, 'B05L', '" & oz & ":        :   ', 'T', 'Stufe', 0)")
        Next
        Dim stufen As New List(Of String)
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B05L")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "F4")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABNL113")))
        Dim stufe As Action = Nothing
        stufe = Sub()
                    Dim f As Form = l.Offen("KABNL113")
                    If Not CType(B03Tests.Teil(f, "OZANZ"), Control).Visible Then
                        l.Dann(stufe)
                        Return
                    End If
                    B03Tests.Teil(f, "SW_3").Value = 10
                    Klick(B03Tests.Teil(f, "F11"))
                    For Each r As UltraGridRow In CType(B03Tests.Teil(f, "OZANZ"), UltraGrid).Rows
                        stufen.Add(CStr(r.Cells("S3").Value))
                    Next
                    f.Close()
                End Sub
        l.Dann(stufe)
        l.Starte("KABPR111")
        Assert.Equal("10|10|10", String.Join("|", stufen))
    End Sub

    ' KABPO113 opened from KABPR111's menu for B0708, on its position 01.0010: a long text of
    ' 8000 characters typed after the short text and saved with F8 keeps every character past
    ' the 7422 that LANG holds in OKABPOS, the last one included.
    <Fact>
    Public Sub Positions_F8_stores_a_long_text_to_its_last_character()
        Dim text As String = New String("x"c, 7999) & "Z"
        Dim l As New B03Tests.Lauf
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABPO113")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABPO113")
                   CType(B03Tests.Teil(f, "H_TEXT"), Control).Focus()
                   B03Tests.Teil(f, "H_LANG").Value = text
                   B10Tests.Maus(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() l.Offen("KABPO113").Close())
        l.Starte("KABPR111")
        Dim rest = B03Tests.Abfrage(CnnKAIBS, "SELECT DATA FROM OKABPOS WHERE FIRMA = 1 AND PROJEKT = 'B0708' AND OZ = '   :   :   :   :  1:      10:   '")
        Assert.Equal(Mid(text, 7423), CStr(rest.Rows.Cast(Of DataRow).Single()(0)))
    End Sub

    ' KABPO113 opened from KABPR111's menu for a project with four stage levels whose level-1
    ' stage follows its level-4 stage directly: the position tree is built with the missing
    ' levels filled in, without the message that the OZ structure is faulty.
    <Fact>
    Public Sub Positions_tree_fills_the_levels_missing_between_a_level_4_and_a_level_1_stage()
        Projekt("B05T")
        For Each befehl In {"DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B05T'", "UPDATE KABPRO SET OZ_S4_STELLEN = 2, OZ_S3_STELLEN = 2, OZ_S2_STELLEN = 2 WHERE FIRMA = 1 AND NUMMER = 'B05T'"}
            B03Tests.Abfrage(CnnKAIBS, befehl)
        Next
        For Each oz In {"   :  1:   :   :   :        :   ", "   :  1:  1:  1:  1:        :   ", "   :  1:  1:  1:  1:      10:   "}
            B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE) VALUES (1, 'B05T', '" & oz & "', '" & If(oz.EndsWith("10:   "), "F", "T") & "', 'Stufe', 0)")
        Next
        Dim l As New B03Tests.Lauf
        B03Tests.Aktuell(l, "B05T")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABPO113")))
        l.Dann(Sub() l.Offen("KABPO113").Close())
        l.Starte("KABPR111")
        Assert.DoesNotContain(l.Meldungen, Function(m) m.Contains("OZ Struktur"))
    End Sub

    ' KABPS115's F4 (ideal bidder) for a project whose first bidder (Bau Meier, 90) is the
    ' cheapest: the F4 caption totals the ideal bidder's 900, and the position's cost item is
    ' written at 90 under Bau Meier's name, with no message on the way ("Nein" to recalculating).
    <Fact>
    Public Sub Price_comparison_F4_adopts_the_cheapest_bidder_also_when_it_comes_first()
        Angebote("B05I")
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B05I_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        Dim titel As String = ""
        Dim l As New B03Tests.Lauf
        Dim antwort As New Timer With {.Interval = 100}
        AddHandler antwort.Tick, Sub() l.Antwort = If(CStr(B03Tests.Glob("ASKText")).Contains("neu berechnet"), "F2", "F1")
        antwort.Start()
        l.Dann(Sub()
                   B03Tests.Glob("TMPDIR") = tmp
                   B03Tests.Glob("GEWERK_NR") = ""
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B05I"
                   Klick(B03Tests.Teil(l.Haupt, "F4"))
               End Sub)
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABPS115")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABPS115")
                   B03Tests.Teil(f, "DD_GW").Value = "01"
                   titel = B03Tests.Teil(f, "F4").Text
                   Klick(B03Tests.Teil(f, "F4"))
               End Sub)
        l.Dann(Sub() l.Offen("KABPS115").Close())
        l.Starte("KABPR111")
        antwort.Dispose()
        IO.Directory.Delete(tmp, True)
        Dim tl As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT BEZ, KOS FROM KABTL WHERE FIRMA = 1 AND PROJEKT = 'B05I' AND NR = 99")
        Assert.Equal({"F4: Idealer Bieter [900,00 €]", "Bau Meier", "90", "False"},
                     {titel, CStr(tl.Rows(0)("BEZ")).Split("["c)(0).Trim, CDec(tl.Rows(0)("KOS")).ToString("0"), l.Meldungen.Any(Function(m) m.Contains("nicht vorhanden")).ToString})
    End Sub

    ' KABSA113 opened from KABPR111's menu for B0708 and closed: each kind of its list is saved in
    ' its own slot of the user's settings (KAVOR KABSA113), in the order shown.
    <Fact>
    Public Sub Collective_change_saves_each_kind_of_its_list_when_closed()
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'KABSA113' AND BENUTZER = 'IBS'")
        Dim l As New B03Tests.Lauf
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABSA113")))
        l.Dann(Sub() l.Offen("KABSA113").Close())
        l.Starte("KABPR111")
        Dim drvor = CStr(B03Tests.Abfrage(CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = 'KABSA113' AND BENUTZER = 'IBS'").Rows(0)(0))
        Assert.Equal("01 02 03 05 10 11 20 21 25", String.Join(" ", Enumerable.Range(1, 9).Select(Function(i) GL.UFModule.GetItemID(drvor, "SAANZ_" & i.ToString("00")))))
    End Sub

    ' KABUP113 opened from KABPR111's menu for a four-stage project whose stage-1 heading follows
    ' its stage-4 heading directly: the tree stands the missing stages 3 and 2 in as placeholders,
    ' with no message that the project's outline is faulty.
    <Fact>
    Public Sub Rename_shows_a_stage_1_heading_below_a_stage_4_heading_as_a_tree()
        Projekt("B05H")
        B03Tests.Abfrage(CnnKAIBS, "UPDATE KABPRO SET OZ_S4_STELLEN = 2, OZ_S3_STELLEN = 2, OZ_S2_STELLEN = 2 WHERE FIRMA = 1 AND NUMMER = 'B05H'")
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B05H'")
        For Each oz In {"   :  1:   :   :   :        :   T", "   :  1:  1:  1:  1:        :   T", "   :  1:  1:  1:  1:      10:   F"}
            B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE) VALUES (1, 'B05H', ?, ?, 'Aushub', 1)", oz.Substring(0, 32), oz.Substring(32))
        Next
        Dim baum As Boolean = False
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B05H")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "F4")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABUP113")))
        l.Dann(Sub() baum = TypeOf CType(B03Tests.Teil(l.Offen("KABUP113"), "OZANZ"), UltraGrid).DataSource Is DataSet)
        l.Dann(Sub() l.Offen("KABUP113").Close())
        l.Starte("KABPR111")
        Assert.DoesNotContain(l.Meldungen, Function(m) m.Contains("fehlerhaft"))
        Assert.True(baum)
    End Sub

    ' KAL113 opened for B0708 (OZ mask without stage 2) checks every position against the mask,
    ' not only the first: a stage-2 value on a later position is named.
    <Fact>
    Public Sub Position_print_checks_every_position_against_the_OZ_mask()
        Const Oz As String = "   :   :   :  9:  1:      30:   "
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT) VALUES (1, 'B0708', ?, 'F', 'Alt')", cnn)
            cnn.Open()
            cmd.Parameters.AddWithValue("OZ", Oz)
            cmd.ExecuteNonQuery()
            Dim l As New B03Tests.Lauf
            Try
                OzMaske(l, "B0708")
                l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KAL113")))
                l.Dann(Sub() If l.Offen("KAL113") IsNot Nothing Then l.Offen("KAL113").Close())
                l.Starte("KABPR111")
            Finally
                cmd.CommandText = "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B0708' AND OZ = ?"
                cmd.ExecuteNonQuery()
            End Try
            Assert.Contains(l.Meldungen, Function(m) m.Contains("'Stufe 2' mit '0' Stellen"))
        End Using
    End Sub

End Class
