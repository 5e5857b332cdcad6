Imports System.Data.Odbc
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

' The steps of the screens that rest on how their grids and editors behave: a click into a
' check-box cell, the first row active after binding, the cell activation events and what the
' editors' Value gives.
Public Class ScreenControlsTests
    Implements IDisposable

    Private Const Alle As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance

    ' The closed screens are finalized after each test, while their fonts still live.
    Public Sub Dispose() Implements IDisposable.Dispose
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    ''' <summary>Clicks a button or menu entry; what its handler throws is kept in Ausnahmen.</summary>
    Private Sub Klick(ctl As Object)
        Try
            ctl.GetType().GetMethod("PerformClick").Invoke(ctl, Nothing)
        Catch ex As TargetInvocationException
            Ausnahmen.Add(ex.InnerException.Message)
        End Try
    End Sub

    Private Shared Sub Sql(ParamArray befehle() As String)
        SqlIn(B03Tests.CnnKAIBS, befehle)
    End Sub

    Private Shared Sub SqlIn(verbindung As String, ParamArray befehle() As String)
        Using cnn As New OdbcConnection(verbindung)
            cnn.Open()
            For Each befehl As String In befehle
                Using cmd As New OdbcCommand(befehl, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>What the screen's code threw in a step (a step run by Lauf hides it).</summary>
    Private ReadOnly Ausnahmen As New List(Of String)

    ''' <summary>Clicks a cell of the grid as the mouse does: pressed and let go on the cell.</summary>
    Private Sub Klicke(grid As Object, zeile As Integer, spalte As String)
        Dim view As DataGridView = CType(grid, Control).Controls.OfType(Of DataGridView)().Single()
        Dim r As Rectangle = view.GetCellDisplayRectangle(view.Columns(spalte).Index, zeile, False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
        Try
            For Each m In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
                GetType(DataGridView).GetMethod(m, Alle).Invoke(view, {e})
            Next
            GetType(DataGridView).GetMethod("OnClick", Alle).Invoke(view, {EventArgs.Empty})
        Catch ex As TargetInvocationException
            Ausnahmen.Add(ex.InnerException.Message)
        End Try
    End Sub

    ' KAL280 (tender print), opened from KABPR111's menu for project B0708 with trades 01 and 02
    ' on its positions: a click into a trade's print tick (a check-box cell) turns it, a second
    ' click turns it back, and the tick stays when the user goes on to the next trade.
    <Fact>
    Public Sub KAL280_click_on_a_trades_tick_turns_it()
        Sql("DELETE FROM KASGEW WHERE FIRMA = 1 AND TYP = 'P' AND NUMMER = '02'",
            "INSERT INTO KASGEW (FIRMA, TYP, NUMMER, BEZ1) VALUES (1, 'P', '02', 'Ausbau')",
            "DELETE FROM KABGOZ WHERE FIRMA = 1 AND PROJEKT = 'B0708'",
            "INSERT INTO KABGOZ (FIRMA, PROJEKT, OZ, GEWERK, SUB) VALUES (1, 'B0708', '   :   :   :   :  1:      10:   ', '01', '0'), (1, 'B0708', '   :   :   :   :  1:      20:   ', '02', '0')")
        Dim l As New B03Tests.Lauf
        Dim ticks As New List(Of Boolean)
        Dim gw = Function() CType(B03Tests.Teil(l.Offen("KAL280"), "GWANZ"), UltraGrid)
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KAL280")))
        For Each zeile In {0, 0, 1}
            Dim z As Integer = zeile
            l.Dann(Sub() Klicke(gw(), z, "DRU"))
        Next
        l.Dann(Sub()
                   ticks.AddRange(gw().Rows.Cast(Of UltraGridRow).Select(Function(r) CBool(r.Cells("DRU").Value)))
                   l.Offen("KAL280").Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Empty(Ausnahmen)
        ' The trades start ticked (menu option tsm_GW_VOR).
        Assert.Equal({True, False}, ticks)
    End Sub

    ' KABEX215 (takeover from the reference project), opened with KABEN220's F2 for project B38X
    ' with reference project B38Y: its list of the reference positions starts with the first row
    ' active, as shown, so F8 ("Alle TL kopieren") without a click works on that position (which
    ' has no sub-items to copy).
    <Fact>
    Public Sub KABEX215_F8_works_on_the_first_row_shown_active()
        For Each nr In {"B38X", "B38Y"}
            Sql("DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = '" & nr & "'", "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = '" & nr & "'",
                "DELETE FROM KABPOA WHERE FIRMA = 1 AND PROJEKT = '" & nr & "'", "DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = '" & nr & "'",
                "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, ML, KFAK, ZFAK, BFAK) VALUES (1, '" & nr & "', 'A', '1', 'Lohn', 'Lohn', 'L', 'S', 'F', 45, 1, 1, 1)",
                "INSERT INTO KABPRO (FIRMA, NUMMER, KUERZEL, STATUS, KUBEZ1, REFERENZ) VALUES (1, '" & nr & "', 'TEST', 'A', 'Testbau', 'B38Y')",
                "INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NEP) VALUES (1, '" & nr & "', 1, 'N', 'Normalposition', 'F')",
                "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE, VA_MENGE, EP_KAL, EP_ZIEL, POSART, SCHUETTELN) VALUES " &
                "(1, '" & nr & "', '   :   :   :   :  1:        :   ', 'T', 'Rohbau', 0, 0, 0, 0, NULL, 0), (1, '" & nr & "', '   :   :   :   :  1:      10:   ', 'F', 'Beton', 12.5, 0, 80, 0, '1', 0)")
        Next
        Dim aktiv As String = Nothing
        Dim l As New B03Tests.Lauf
        B03Tests.Aktuell(l, "B38X")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABEN220")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABEN220"), "F2")))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABEX215")
                   Dim ro As UltraGrid = CType(B03Tests.Teil(f, "ROANZ"), UltraGrid)
                   aktiv = If(ro.ActiveRow Is Nothing, Nothing, CStr(ro.ActiveRow.Cells("OZ").Value))
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        For Each n In {"KABEX215", "KABEN220"}
            Dim maske As String = n
            l.Dann(Sub()
                       If l.Offen(maske) IsNot Nothing Then l.Offen(maske).Close()
                   End Sub)
        Next
        Try
            l.Starte("KABPR111")
        Finally
            B03Tests.Glob("PROJEKT_REF") = ""
        End Try
        Assert.Equal("   :   :   :   :  1:      10:   ", aktiv)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Keine TL in der Position vorhanden!"))
    End Sub

    ''' <summary>Presses a key in a control as the message loop hands it on (the form's and the grid's key handling first).</summary>
    Private Shared Sub Taste(ctl As Control, taste As Keys)
        Dim m As Message = Message.Create(ctl.Handle, &H100, New IntPtr(taste), IntPtr.Zero)      ' WM_KEYDOWN
        If Not ctl.PreProcessMessage(m) Then GetType(Control).GetMethod("WndProc", Alle).Invoke(ctl, {m})
    End Sub

    ' KABGO115 (trades and bidders), opened from KABPR111's menu for project B0708 whose trade 01
    ' has bidder 7 with a price on position 10 and none on 20: in price entry (tsm_PREIN) a click
    ' on the bidder opens its prices with the unit price of the first position ready to type (the
    ' screen's own AfterCellActivate moves through the row and back to that cell); a price typed
    ' there is taken with Enter, which the screen's KeyDown turns into a step to the next
    ' position's unit price, and priced (12,5 x 90,00).
    <Fact>
    Public Sub KABGO115_click_on_a_bidder_opens_its_price_entry()
        Sql("DELETE FROM KABGOZ WHERE FIRMA = 1 AND PROJEKT = 'B0708'",
            "INSERT INTO KABGOZ (FIRMA, PROJEKT, OZ, GEWERK, SUB, EP) VALUES (1, 'B0708', '   :   :   :   :  1:      10:   ', '01', '0', 0), (1, 'B0708', '   :   :   :   :  1:      10:   ', '01', '7', 85), " &
            "(1, 'B0708', '   :   :   :   :  1:      20:   ', '01', '0', 0), (1, 'B0708', '   :   :   :   :  1:      20:   ', '01', '7', 0)")
        Dim l As New B03Tests.Lauf
        Dim zelle As String = Nothing, weiter As String = Nothing, preis As String = Nothing, gesamt As String = Nothing
        Dim go = Function() l.Offen("KABGO115")
        Dim prein = Function() CType(B03Tests.Teil(go(), "PREIN"), UltraGrid)
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABGO115")))
        l.Dann(Sub() Klicke(B03Tests.Teil(go(), "PGANZ"), 0, "BEZ"))
        l.Dann(Sub()
                   B03Tests.Teil(go(), "tsm_PREIN").Checked = True
                   Klicke(B03Tests.Teil(go(), "BIANZ"), 0, "NAM")
               End Sub)
        l.Dann(Sub()
                   zelle = If(prein().ActiveCell Is Nothing, Nothing, prein().ActiveCell.Column.Key)
                   Dim feld As Control = prein().Controls.OfType(Of DataGridView).Single().EditingControl
                   feld.Text = "90"
                   Try
                       Taste(feld, Keys.Enter)
                   Catch ex As TargetInvocationException
                       Ausnahmen.Add(ex.InnerException.Message)
                   End Try
               End Sub)
        l.Dann(Sub()
                   weiter = prein().ActiveRow.Index & " " & prein().ActiveCell.Column.Key & " " & prein().IsInEditMode
                   preis = CStr(prein().Rows(0).Cells("EP1").Value)
                   gesamt = CStr(prein().Rows(0).Cells("GP_").Value)
                   go().Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Empty(Ausnahmen)
        Assert.Empty(l.Fehler)
        Assert.Equal("EP1", zelle)
        Assert.Equal({"90,00", "1.125,00", "1 EP1 True"}, {preis, gesamt, weiter})
    End Sub

    ' KABEN220 (detail costing) for project B38E, whose cost type 100 is priced in hours (40 EUR/h,
    ' factor 1,25): in the cost-element grid Enter, which the screen's KeyDown turns into a step by
    ' Tab, leads from the type to the cost type; 100 and Enter lead to the hours, as the cost type
    ' wants; 0,8 hours and Enter price the element (40,00) and step on past the amount, which an
    ' hourly cost type disables, to the factor. PageDown starts the next element, whose cost type
    ' cell proposes the last one, shown with its name ("100-Lohn"): Enter takes it as 100.
    <Fact>
    Public Sub KABEN220_Enter_steps_from_cell_to_cell_past_disabled_ones()
        Sql("DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B38E'", "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B38E'",
            "DELETE FROM KABPOA WHERE FIRMA = 1 AND PROJEKT = 'B38E'", "DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B38E'",
            "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, ML, ZFAK, BFAK, MIT_FAK, MIT_LEI) VALUES (1, 'B38E', 'A', '100', 'Lohn', 'Lohn', 'L', 'S', 'F', 40, 1, 1.25, 'T', 'T'), " &
            "(1, 'B38E', 'A', '200', 'Material', 'Mat.', 'M', 'B', 'F', 0, 1, 1.1, 'T', 'T'), (1, 'B38E', 'A', '300', 'Geräte', 'Ger.', 'G', 'B', 'F', 0, 1, 1.15, 'T', 'T')",
            "INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NURTEXT, NEP) VALUES (1, 'B38E', 1, 'N', 'Normalposition', 'F', 'F')",
            "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, OZ_S1_STELLEN, OZ_PO_STELLEN, OZ_IX_STELLEN) VALUES (1, 'B38E', 'Kalkulation', 2, 4, 0)",
            "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE, EP_KAL, EP_ZIEL, POSART) VALUES " &
            "(1, 'B38E', '   :   :   :   :  1:        :   ', 'T', 'Rohbau', 0, 0, 0, NULL), (1, 'B38E', '   :   :   :   :  1:      10:   ', 'F', 'Beton', 12.5, 0, 0, '1')")
        Dim l As New B03Tests.Lauf
        Dim schritte As New List(Of String)
        Dim ek = Function() CType(B03Tests.Teil(l.Offen("KABEN220"), "EKEIN"), UltraGrid)
        Dim tippe = Sub(text As String, taste As Keys)
                        Dim feld As Control = ek().Controls.OfType(Of DataGridView).Single().EditingControl
                        If text IsNot Nothing Then feld.Text = text
                        Me.Taste(feld, taste)
                        schritte.Add(ek().ActiveCell.Column.Key & If(ek().IsInEditMode, "", " (no edit)"))
                    End Sub
        B03Tests.Aktuell(l, "B38E")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABEN220")))
        l.Dann(Sub()
                   ek().ActiveCell = ek().Rows(0).Cells("ART")
                   ek().PerformAction(UltraGridAction.EnterEditMode)
               End Sub)
        l.Dann(Sub()
                   For i As Integer = 1 To 4
                       tippe("", Keys.Enter)
                   Next
                   tippe("100", Keys.Enter)
                   tippe("0,8", Keys.Enter)
                   schritte.Add(CStr(ek().Rows(0).Cells("EP_").Value))
                   tippe(Nothing, Keys.PageDown)
                   For i As Integer = 1 To 5
                       tippe(Nothing, Keys.Enter)
                   Next
                   schritte.Add(CStr(ek().Rows(1).Cells("KA_").Value))
                   l.Offen("KABEN220").Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Empty(l.Fehler)
        Assert.DoesNotContain(l.Meldungen, Function(m) m.Contains("nicht vorhanden"))
        Assert.Equal({"SNR", "BEZ", "ME_", "KA_", "STD", "KOF", "40,00", "ART", "SNR", "BEZ", "ME_", "KA_", "STD", "100"}, schritte)
    End Sub

    ' GLADRESSEN (addresses): with an address shown (found by F8 and chosen in the list), "Neuer
    ' Satz" empties the fields for a new address without an error: the emptied number (a
    ' nullable numeric editor) reads as Nothing, which the field checks take for 0.
    <Fact>
    Public Sub GLADRESSEN_new_record_while_an_address_is_shown()
        SqlIn(B03Tests.CnnDBIBS, "DELETE FROM GLADRES WHERE IDENT = 990381", "INSERT INTO GLADRES (IDENT, NAME1, STATUS) VALUES (990381, 'Testbau Neu', 'A')")
        B03Tests.Anmelden()
        Dim l As New B03Tests.Lauf
        Dim gezeigt As Object, ident As Object
        Using frm As New GL.GLADRESSEN
            frm.Show()
            Application.DoEvents()
            Klick(B03Tests.Teil(frm, "btnSpeichern"))
            Application.DoEvents()
            Dim liste As UltraGrid = CType(B03Tests.Teil(frm, "ugAnzeige"), UltraGrid)
            liste.ActiveRow = liste.Rows.Cast(Of UltraGridRow).Single(Function(r) CLng(r.Cells("IDENT").Value) = 990381)
            Application.DoEvents()
            gezeigt = B03Tests.Teil(frm, "uneIDENT").Value
            Klick(B03Tests.Teil(frm, "btnNeu"))
            Application.DoEvents()
            ident = B03Tests.Teil(frm, "uneIDENT").Value
        End Using
        Assert.Equal(990381L, CLng(gezeigt))
        Assert.Empty(l.Fehler)
        Assert.Null(ident)
    End Sub

    ' KAL350 (invoice print) for project B0708 on a range of measurement numbers (BEREICH B):
    ' F3 proposes the range's next number in H_BNR, and F8 then checks that number (a text field
    ' reads back the number as its text) and prints to PDF.
    <Fact>
    Public Sub KAL350_F8_after_F3_checks_the_proposed_number_and_prints()
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "SC38_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp & "DV")
        IO.File.WriteAllText(tmp & "DV" & IO.Path.DirectorySeparatorChar & "KAL350_STD.LST", "")
        Sql("DELETE FROM KASBKR WHERE FIRMA = 1", "INSERT INTO KASBKR (FIRMA, JAHR, BKR, RNR, BEZ, BEREICH) VALUES (1, " & Date.Today.Year & ", 96, 40, 'Aufmaß 2026', 'B')")
        Dim l As New B03Tests.Lauf
        Dim nummer As Object = Nothing, pdf As Boolean
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub()
                   B03Tests.Glob("DRUCKVORLAGEN") = tmp & "DV"
                   B03Tests.Glob("TMPDIR") = tmp
                   Klick(B03Tests.Teil(l.Haupt, "tsm_KAL350"))
               End Sub)
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KAL350"), "F3")))
        l.Dann(Sub()
                   nummer = B03Tests.Teil(l.Offen("KAL350"), "H_BNR").Value
                   B03Tests.Teil(l.Offen("KAL350"), "CB_PDF").Checked = True
                   Klick(B03Tests.Teil(l.Offen("KAL350"), "F8"))
               End Sub)
        l.Dann(Sub()
                   pdf = IO.File.Exists(tmp & "KAL350_IBS.PDF")
                   If l.Offen("KAL350") IsNot Nothing Then l.Offen("KAL350").Close()
               End Sub)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.Empty(Ausnahmen)
        Assert.Equal("41", nummer)
        Assert.True(pdf)
    End Sub

    ' KABBL310 (measurement sheets), opened with KABME310's F3 for project B38M: sheet 07, which
    ' has no cost unit, is read with Enter (its cost unit combo gets no value) and F8 saves its
    ' new text without offering a cost unit to copy.
    <Fact>
    Public Sub KABBL310_F8_saves_a_sheet_without_cost_unit()
        Sql("DELETE FROM KAVOR WHERE BENUTZER = 'IBS' AND PROGRAMM IN ('KABME310', 'KABBL310')",
            "DELETE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = 'B38M'", "DELETE FROM KABMEK WHERE FIRMA = 1 AND PROJEKT = 'B38M'",
            "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B38M'", "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B38M'",
            "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1) VALUES (1, 'B38M', 'Aufmass B38')",
            "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, DRUCK_OZ, TEXT, DIM) VALUES (1, 'B38M', '010010', '01.0010', 'Mauerwerk', 'm2')",
            "INSERT INTO KABMEK (FIRMA, PROJEKT, BLATT, TEXT_01) VALUES (1, 'B38M', '07', 'Erdgeschoss')",
            "INSERT INTO KABMED (FIRMA, PROJEKT, ADRESSE, OZ, BLATT, TERM, ERG, MKZ) VALUES (1, 'B38M', '0001A1', '010010', '07', '2*2,5', 5, 3)")
        Dim l As New B03Tests.Lauf
        Dim bl = Function() l.Offen("KABBL310")
        B03Tests.Aktuell(l, "B38M")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABME310")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABME310"), "F3")))
        l.Dann(Sub()
                   B03Tests.Teil(bl(), "H_BLATT").Value = "07"
                   GetType(Control).GetMethod("OnKeyDown", Alle).Invoke(B03Tests.Teil(bl(), "H_BLATT"), {New KeyEventArgs(Keys.Return)})
               End Sub)
        l.Dann(Sub()
                   B03Tests.Teil(bl(), "TEXT_01").Value = "Kellergeschoss"
                   Klick(B03Tests.Teil(bl(), "F8"))
               End Sub)
        l.Dann(Sub() bl().Close())
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Empty(Ausnahmen)
        Assert.Equal("Kellergeschoss", CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT TEXT_01 FROM KABMEK WHERE FIRMA = 1 AND PROJEKT = 'B38M' AND BLATT = '07'").Rows(0)(0)))
    End Sub

    ' KABBL310 for project B38M, whose sheet 08 holds invoicing quantities (FA) and sheet 07 none:
    ' the sheet list shows FA for 08 and no code for 07.
    <Fact>
    Public Sub KABBL310_lists_each_sheet_with_its_own_quantity_code()
        Sql("DELETE FROM KAVOR WHERE BENUTZER = 'IBS' AND PROGRAMM IN ('KABME310', 'KABBL310')",
            "DELETE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = 'B38M'", "DELETE FROM KABMEK WHERE FIRMA = 1 AND PROJEKT = 'B38M'",
            "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B38M'", "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B38M'",
            "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1) VALUES (1, 'B38M', 'Aufmass B38')",
            "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, DRUCK_OZ, TEXT, DIM) VALUES (1, 'B38M', '010010', '01.0010', 'Mauerwerk', 'm2')",
            "INSERT INTO KABMEK (FIRMA, PROJEKT, BLATT, TEXT_01, FA_MENGE) VALUES (1, 'B38M', '08', 'Dach', 'T')",
            "INSERT INTO KABMEK (FIRMA, PROJEKT, BLATT, TEXT_01) VALUES (1, 'B38M', '07', 'Erdgeschoss')")
        Dim l As New B03Tests.Lauf
        Dim kz As New Dictionary(Of String, String)
        B03Tests.Aktuell(l, "B38M")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABME310")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABME310"), "F3")))
        l.Dann(Sub()
                   For Each r As DataRowView In CType(CType(B03Tests.Teil(l.Offen("KABBL310"), "BLANZ"), UltraGrid).DataSource, DataView)
                       kz(CStr(r("BNR"))) = CStr(r("BKZ"))
                   Next
                   l.Offen("KABBL310").Close()
               End Sub)
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Equal("FA", kz("08"))
        Assert.Equal("", kz("07"))
    End Sub

    ' KABBL310 for project B38M without sheets: Space and Enter in the empty sheet list, where no
    ' row is active, do nothing.
    <Fact>
    Public Sub KABBL310_keys_in_an_empty_sheet_list_do_nothing()
        Sql("DELETE FROM KAVOR WHERE BENUTZER = 'IBS' AND PROGRAMM IN ('KABME310', 'KABBL310')",
            "DELETE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = 'B38M'", "DELETE FROM KABMEK WHERE FIRMA = 1 AND PROJEKT = 'B38M'",
            "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B38M'", "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B38M'",
            "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1) VALUES (1, 'B38M', 'Aufmass B38')",
            "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, DRUCK_OZ, TEXT, DIM) VALUES (1, 'B38M', '010010', '01.0010', 'Mauerwerk', 'm2')")
        Dim l As New B03Tests.Lauf
        B03Tests.Aktuell(l, "B38M")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABME310")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABME310"), "F3")))
        l.Dann(Sub()
                   For Each k In {Keys.Space, Keys.Return}
                       Try
                           Taste(CType(B03Tests.Teil(l.Offen("KABBL310"), "BLANZ"), Control), k)
                       Catch ex As TargetInvocationException
                           Ausnahmen.Add(ex.InnerException.Message)
                       End Try
                   Next
                   l.Offen("KABBL310").Close()
               End Sub)
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Contains("KABBL310", l.Masken)
        Assert.Empty(Ausnahmen)
    End Sub

    ' KABPO113 (positions), opened from KABPR111's menu for project B0708, whose position 10 has a
    ' note with an LV take-off ("#" lines): the sheet box in Funktionen > LV
    ' Mengenermittlungsübernahme shows at the width its designer gives it (100), a click into it
    ' and 002 typed there name the sheet, and a click on the entry copies the take-off into sheet
    ' 002 (a comment and two formulas).
    <Fact>
    Public Sub KABPO113_LV_takeoff_goes_into_the_sheet_typed_into_its_box()
        Sql("DELETE FROM KABPON WHERE FIRMA = 1 AND PROJEKT = 'B0708'",
            "INSERT INTO KABPON (FIRMA, PROJEKT, OZ, NOTIZ) VALUES (1, 'B0708', '   :   :   :   :  1:      10:   ', 'Fundament" & vbCrLf & "#2*3=6" & vbCrLf & "#4*0,5')")
        Dim l As New B03Tests.Lauf
        Dim breite As Integer
        Dim po = Function() l.Offen("KABPO113")
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABPO113")))
        l.Dann(Sub()
                   B03Tests.Teil(po(), "tsm_FUNKTIONEN").ShowDropDown()
                   B03Tests.Teil(po(), "tsm_MAS").ShowDropDown()
               End Sub)
        l.Dann(Sub()
                   Dim feld As ToolStripTextBox = B03Tests.Teil(po(), "tst_BNR")
                   breite = feld.TextBox.Width
                   B10Tests.Maus(feld.TextBox)
                   Schreibe(feld.GetCurrentParent(), "002")
               End Sub)
        l.Dann(Sub()
                   B03Tests.Teil(po(), "tsm_FUNKTIONEN").HideDropDown()
                   Klick(B03Tests.Teil(po(), "tsm_MAS"))
               End Sub)
        l.Dann(Sub() po().Close())
        l.Starte("KABPR111")
        Assert.Empty(Ausnahmen)
        Assert.Equal(100, breite)
        Assert.Equal({"002 Fundament 0", "002 2*3 6", "002 4*0,5 2"}, B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT BLATT, NVL(KOM, TERM), ERG FROM KABMED WHERE FIRMA = 1 AND PROJEKT = 'B0708' ORDER BY ADRESSE").Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1) & " " & CDbl(r(2))).ToArray)
    End Sub

    ' KABAD310 (address list), opened from KABME310's menu for project B38A: its grid fits its
    ' columns to its width (ResizeAllColumns), so a click into the last column, Neu, and Tab on to
    ' the next line leave every column where it was shown.
    <Fact>
    Public Sub KABAD310_columns_stay_in_place_when_the_last_one_is_entered()
        Dim lagen As New List(Of String)
        Sql("DELETE FROM KAVOR WHERE BENUTZER = 'IBS' AND PROGRAMM = 'KABME310'",
            "DELETE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = 'B38A'", "DELETE FROM KABMEK WHERE FIRMA = 1 AND PROJEKT = 'B38A'",
            "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B38A'", "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B38A'",
            "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1) VALUES (1, 'B38A', 'Aufmass B38')",
            "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, DRUCK_OZ, TEXT, DIM) VALUES (1, 'B38A', '010010', '01.0010', 'Mauerwerk', 'm2')",
            "INSERT INTO KABMEK (FIRMA, PROJEKT, BLATT, TEXT_01) VALUES (1, 'B38A', '07', 'Erdgeschoss')",
            "INSERT INTO KABMED (FIRMA, PROJEKT, ADRESSE, OZ, BLATT, TERM, ERG, MKZ) VALUES (1, 'B38A', '0001A1', '010010', '07', '2*2,5', 5, 3), (1, 'B38A', '0002A1', '010010', '07', '3*2,5', 7.5, 3)")
        Dim l As New B03Tests.Lauf
        Dim ad = Function() CType(B03Tests.Teil(l.Offen("KABAD310"), "ADANZ"), UltraGrid)
        Dim lage = Sub()
                       Dim view As DataGridView = ad().Controls.OfType(Of DataGridView)().Single()
                       lagen.Add(String.Join(" ", view.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.Name & "=" & view.GetColumnDisplayRectangle(c.Index, False).X)))
                   End Sub
        B03Tests.Aktuell(l, "B38A")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KABME310")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Offen("KABME310"), "tsm_KABAD310")))
        l.Dann(Sub()
                   lage()
                   Klicke(ad(), 0, "NAD")
               End Sub)
        l.Dann(Sub()
                   lage()
                   Taste(ad().Controls.OfType(Of DataGridView)().Single(), Keys.Tab)
               End Sub)
        l.Dann(Sub()
                   lage()
                   l.Offen("KABAD310").Close()
               End Sub)
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Empty(Ausnahmen)
        Assert.Equal(lagen(0), lagen(1))
        Assert.Equal(lagen(0), lagen(2))
    End Sub

    ''' <summary>The innermost control that has the keyboard focus.</summary>
    Friend Shared Function Fokus(ctl As Control) As Control
        For Each k As Control In ctl.Controls
            Dim f As Control = Fokus(k)
            If f IsNot Nothing Then Return f
        Next
        Return If(ctl.Focused, ctl, Nothing)
    End Function

    ''' <summary>Types text into the control that has the focus, as the keyboard does.</summary>
    Friend Shared Sub Schreibe(frm As Control, text As String)
        Dim ziel As Control = Fokus(frm)
        For Each c As Char In text
            GetType(Control).GetMethod("WndProc", Alle).Invoke(ziel, {Message.Create(ziel.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)})      ' WM_CHAR
        Next
    End Sub

    ' KASSA012 (master data types), opened from KABPR111's menu: a new number typed into Nummer
    ' and Enter make the type and put the cursor into Bezeichnung, while the number field is
    ' locked; the name typed next goes there, and F8 stores it.
    <Fact>
    Public Sub KASSA012_name_typed_after_a_new_number_goes_into_its_field()
        Sql("DELETE FROM KASSDA WHERE FIRMA = 1 AND NUMMER = 7")
        Dim l As New B03Tests.Lauf
        Dim sa = Function() l.Offen("KASSA012")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KASSA012")))
        l.Dann(Sub()
                   CType(B03Tests.Teil(sa(), "H_NUMMER"), Control).Focus()
                   Schreibe(sa(), "7")
                   Taste(Fokus(sa()), Keys.Enter)
               End Sub)
        l.Dann(Sub() Schreibe(sa(), "Nachunternehmer"))
        l.Dann(Sub() Klick(B03Tests.Teil(sa(), "F8")))
        l.Dann(Sub() sa().Close())
        l.Starte("KABPR111")
        Assert.Equal({"Nachunternehmer"}, B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT BEZ FROM KASSDA WHERE FIRMA = 1 AND NUMMER = 7").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray)
    End Sub

    ' KASSA012 on a device type (table G): Down in Berechnungsgrundlage goes on to the device's
    ' wage field, as Enter does.
    <Fact>
    Public Sub KASSA012_down_from_the_calculation_basis_of_a_device_type_reaches_its_wage_field()
        Dim l As New B03Tests.Lauf
        Dim sa = Function() l.Offen("KASSA012")
        Dim erreicht As Boolean
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_KASSA012")))
        l.Dann(Sub()
                   CType(B03Tests.Teil(sa(), "H_NUMMER"), Control).Focus()
                   Schreibe(sa(), "G")
                   Taste(Fokus(sa()), Keys.Enter)
               End Sub)
        l.Dann(Sub() CType(B03Tests.Teil(sa(), "DD_RART"), Control).Focus())
        l.Dann(Sub() Taste(Fokus(sa()), Keys.Down))
        l.Dann(Sub()
                   erreicht = CType(B03Tests.Teil(sa(), "DD_GER_LOHN"), Control).ContainsFocus
                   sa().Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.True(erreicht)
    End Sub

End Class
