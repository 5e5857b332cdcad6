Imports System.Data.Odbc
Imports System.Reflection
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

' BAR chunk B09: the quantity take-off (KABME310 and its sheets), on the sample database.
Public Class B09Tests
    Implements IDisposable

    Private Const CnnKAIBS As String = "uid=KAIBS;dsn=KAIBS;pwd=ibs"

    ' The closed screens (and the menus KABGR310's test opens) are finalized after each test,
    ' while their fonts still live: left to the end of the run, Mono finalizes the fonts first and
    ' a tool strip text box's finalizer then throws and ends the runner.
    Public Sub Dispose() Implements IDisposable.Dispose
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Private Shared Sub Zeile(cmd As OdbcCommand, adresse As String, erg As Decimal, zsu As Decimal)
        cmd.CommandText = "INSERT INTO KABMED (FIRMA, PROJEKT, ADRESSE, OZ, BLATT, ERG, ZSU) VALUES (?, ?, ?, ?, ?, ?, ?)"
        cmd.Parameters.Clear()
        cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = 1
        cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = "B09T"
        cmd.Parameters.Add("ADRESSE", OdbcType.Char).Value = adresse
        cmd.Parameters.Add("OZ", OdbcType.Char).Value = "01.0010"
        cmd.Parameters.Add("BLATT", OdbcType.Int).Value = 1
        cmd.Parameters.Add("ERG", OdbcType.Decimal).Value = erg
        cmd.Parameters.Add("ZSU", OdbcType.Decimal).Value = zsu
        cmd.ExecuteNonQuery()
    End Sub

    ' KABME310 L_ME_AW: a line reference in a term (digits, a capital letter, one digit; "12A3"
    ' is line 0012A3 of the project) is replaced by that line's subtotal ZSU, or by its result
    ' ERG where ZSU is 0; the rest of the term stays around it.
    <Fact>
    Public Sub Line_reference_in_a_term_takes_the_lines_subtotal_else_its_result()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = 'B09T'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
            Zeile(cmd, "0012A3", 5D, 0D)
            Zeile(cmd, "0007B1", 4D, 2.5D)
        End Using
        BAR.BAR_Global.PR_FIRMA = 1
        BAR.BAR_Global.PROJEKT_NR = "B09T"

        Using frm As New BAR.KABME310
            frm.cnnPGMKAIBS.ConnectionString = CnnKAIBS
            frm.cnnPGMKAIBS.Open()
            Dim lMeAw As MethodInfo = GetType(BAR.KABME310).GetMethod("L_ME_AW", BindingFlags.NonPublic Or BindingFlags.Instance)

            Dim args() As Object = {"2*12A3+1"}
            lMeAw.Invoke(frm, args)
            Assert.Equal("2*5,000+1", args(0))

            args = New Object() {"7B1/2"}
            lMeAw.Invoke(frm, args)
            Assert.Equal("2,500/2", args(0))
            frm.cnnPGMKAIBS.Close()
        End Using
    End Sub

    ' KABME310's F3 opens the sheets KABBL310: a new sheet number entered with Enter makes the
    ' sheet, F8 saves its text and quantity column (VA) and marks the sheet's lines with that
    ' column's code (MKZ 2), and KABME310 shows the new sheet when the dialog closes.
    <Fact>
    Public Sub New_sheet_from_KABME310_is_saved_and_marks_its_lines()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = 'B09T'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
            For Each befehl In {"DELETE FROM KAVOR WHERE BENUTZER = 'IBS' AND PROGRAMM IN ('KABME310', 'KABBL310')", "DELETE FROM KABMEK WHERE FIRMA = 1 AND PROJEKT = 'B09T'", "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B09T'", "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B09T'",
                             "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1) VALUES (1, 'B09T', 'Aufmass B09')",
                             "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, DRUCK_OZ, TEXT, DIM) VALUES (1, 'B09T', '010010', '01.0010', 'Mauerwerk', 'm2')",
                             "INSERT INTO KABMED (FIRMA, PROJEKT, ADRESSE, OZ, BLATT, TERM, ERG, MKZ) VALUES (1, 'B09T', '0001A1', '010010', '07', '2*2,5', 5, 3)"}
                cmd.CommandText = befehl
                cmd.ExecuteNonQuery()
            Next
        End Using
        Dim l As New B03Tests.Lauf
        Dim blatt As String = ""
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub() Klick(l.Offen("KABME310"), "F3"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KABBL310"), "H_BLATT").Value = "07"
                   Taste(B03Tests.Teil(l.Offen("KABBL310"), "H_BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABBL310")
                   B03Tests.Teil(f, "TEXT_01").Value = "Kellergeschoss"
                   CType(B03Tests.Teil(f, "DD_MKZ"), ComboBox).SelectedIndex = 2
                   Klick(f, "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KABBL310").Close())
        l.Dann(Sub()
                   blatt = CStr(B03Tests.Teil(l.Offen("KABME310"), "BLATT").Value)
                   l.Offen("KABME310").Close()
               End Sub)
        l.Starte("KABPR111")
        Dim kopf As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT TEXT_01, VA_MENGE, FA_MENGE FROM KABMEK WHERE FIRMA = 1 AND PROJEKT = ? AND BLATT = ?", "B09T", "07")
        Assert.Equal("Kellergeschoss", CStr(kopf.Rows(0)("TEXT_01")))
        Assert.True(GL.GLModule.iBSBool(kopf.Rows(0)("VA_MENGE")))
        Assert.False(GL.GLModule.iBSBool(kopf.Rows(0)("FA_MENGE")))
        Assert.Equal(2, CInt(B03Tests.Abfrage(CnnKAIBS, "SELECT MKZ FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ?", "B09T").Rows(0)(0)))
        Assert.Equal("07", blatt.Trim)
    End Sub

    ' KABME310 quantity line: with sheet 02 (column LV) and the position chosen in the position
    ' list, the term "2*3,5" entered at address 0002A1 and F8 write the line to KABMED with its
    ' result 7 and the sheet's column code (MKZ 1); the entry fields stand side by side.
    <Fact>
    Public Sub Quantity_line_is_computed_and_written_to_its_sheet()
        Dim felder As List(Of Drawing.Rectangle) = Nothing
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = 'B09T'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
            For Each befehl In {"DELETE FROM KAVOR WHERE BENUTZER = 'IBS' AND PROGRAMM IN ('KABME310', 'KABBL310')", "DELETE FROM KABMEK WHERE FIRMA = 1 AND PROJEKT = 'B09T'", "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B09T'", "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B09T'",
                                "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, OZ_S1_STELLEN, OZ_PO_STELLEN) VALUES (1, 'B09T', 'Aufmass B09', 2, 4)",
                                "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, DRUCK_OZ, TEXT, DIM) VALUES (1, 'B09T', '::::01:0010:', 'F', '01.0010', 'Mauerwerk', 'm2')",
                                "INSERT INTO KABMEK (FIRMA, PROJEKT, BLATT, TEXT_01, AKTIV_KZ, ERL_KZ, LV_MENGE, FA_MENGE) VALUES (1, 'B09T', '02', 'Erdgeschoss', 'T', 'F', 'T', 'F')"}
                cmd.CommandText = befehl
                cmd.ExecuteNonQuery()
            Next
        End Using
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   B03Tests.Teil(f, "BLATT").Value = "02"
                   Taste(B03Tests.Teil(f, "BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   Dim oz = CType(B03Tests.Teil(f, "OZANZ"), UltraGrid)
                   oz.ActiveRow = oz.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value).Trim = "::::01:0010:")
                   felder = {"BLATT", "KOM_9", "FAKTOR", "KZ", "TERM", "ADRESSE"}.Select(Function(n) CType(B03Tests.Teil(f, n), Control).Bounds).ToList
                   B03Tests.Teil(f, "ADRESSE").Value = "0002A1"
                   B03Tests.Teil(f, "TERM").Value = "2*3,5"
                   Klick(f, "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        ' The entry line: each field on BLATT's line, right of the one before it in the tab order.
        For i = 1 To felder.Count - 1
            Assert.Equal(felder(0).Y, felder(i).Y)
            Assert.True(felder(i).X >= felder(i - 1).Right, String.Join(" ", felder))
        Next
        Dim zeile As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT OZ, BLATT, ERG, MKZ FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND ADRESSE = ?", "B09T", "0002A1")
        Assert.Equal("::::01:0010:", CStr(zeile.Rows(0)("OZ")).Trim)
        Assert.Equal(2, CInt(zeile.Rows(0)("BLATT")))
        Assert.Equal(7D, CDec(zeile.Rows(0)("ERG")))
        Assert.Equal(1, CInt(zeile.Rows(0)("MKZ")))
    End Sub

    ' Position 01.0010 as the program writes it (stages and position right-aligned).
    Private Const Position As String = "   :   :   :   :  1:      10:   "

    ' Project B09T with position 01.0010 (its unit price 10 typed in KABPO113 by the tests that
    ' need it, B10Tests.Preis), its active sheet 02 and line 0002A1 with the term 2*3,5 whose
    ' stored result is still 0.
    Private Shared Sub Aufmass(daten As String)
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = 'B09T'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
            For Each befehl In {"DELETE FROM KAVOR WHERE BENUTZER = 'IBS' AND PROGRAMM IN ('KABME310', 'KABBL310', 'KABNR310', 'KABAZ111', 'KAB21310', 'KABGR310')", "DELETE FROM KABMEK WHERE FIRMA = 1 AND PROJEKT = 'B09T'", "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B09T'", "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B09T'",
                                "DELETE FROM KABPRZ WHERE FIRMA = 1 AND PROJEKT = 'B09T'", "INSERT INTO KABPRZ (FIRMA, PROJEKT, DATEN) VALUES (1, 'B09T', '" & daten & "')",
                                "INSERT INTO KABPRO (FIRMA, NUMMER, KUBEZ1, OZ_S1_STELLEN, OZ_PO_STELLEN) VALUES (1, 'B09T', 'Aufmass B09', 2, 4)",
                                "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, DRUCK_OZ, TEXT, DIM, PROZENT) VALUES (1, 'B09T', '   :   :   :   :  1:      10:   ', 'F', '01.0010', 'Mauerwerk', 'm2', 0)",
                                "INSERT INTO KABMEK (FIRMA, PROJEKT, BLATT, TEXT_01, AKTIV_KZ, ERL_KZ, LV_MENGE, FA_MENGE) VALUES (1, 'B09T', '02', 'Erdgeschoss', 'T', 'F', 'T', 'F')",
                                "INSERT INTO KABMED (FIRMA, PROJEKT, ADRESSE, OZ, BLATT, FORMEL, TERM, ERG, MKZ) VALUES (1, 'B09T', '0002A1', '   :   :   :   :  1:      10:   ', '02', 91, '2*3,5', 0, 3)"}
                cmd.CommandText = befehl
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ' KABME310: a line's stored graphic that is no picture (a PDF) clicked and shown (Anzeigen)
    ' fails to load; the lines' grid comes back and the picture box goes.
    <Fact>
    Public Sub Stored_graphic_that_cannot_be_shown_brings_the_lines_back()
        Aufmass("NK2_RUND=F")
        Dim datei As String = IO.Path.Combine(IO.Path.GetTempPath(), "B09_plan.pdf")
        IO.File.WriteAllText(datei, "%PDF-1.4")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("UPDATE KABMED SET GRAFIK = ? WHERE FIRMA = 1 AND PROJEKT = 'B09T'", cnn)
            cnn.Open()
            cmd.Parameters.Add("GRAFIK", OdbcType.VarChar).Value = datei
            cmd.ExecuteNonQuery()
        End Using
        Dim l As New B03Tests.Lauf
        Dim zeilen As Integer = -1, sichtbar As Boolean = False, bild As Boolean = True
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   B03Tests.Teil(f, "BLATT").Value = "02"
                   Taste(B03Tests.Teil(f, "BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim oz = CType(B03Tests.Teil(l.Offen("KABME310"), "OZANZ"), UltraGrid)
                   oz.ActiveRow = oz.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value) = Position)
               End Sub)
        l.Dann(Sub()
                   Dim me_ = CType(B03Tests.Teil(l.Offen("KABME310"), "MEANZ"), UltraGrid)
                   zeilen = me_.Rows.Count
                   B07Tests.Klicke(me_, me_.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("GRA").Value) = datei).Index, "GRA")
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   sichtbar = CType(B03Tests.Teil(f, "MEANZ"), Control).Visible
                   bild = CType(B03Tests.Teil(f, "PIBOX"), Control).Visible
                   f.Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.True(zeilen > 0)
        Assert.True(sichtbar)
        Assert.False(bild)
    End Sub

    ' KABME310's recalculation (Funktionen > Nachrechnung, KABNR310) with the performance total
    ' switched on: each line of an active sheet is computed again from its term and saved, and the
    ' total (result times unit price) is reported.
    <Fact>
    Public Sub Recalculation_from_KABME310_computes_the_lines_again_and_reports_the_total()
        Aufmass("NK2_RUND=F")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        B10Tests.Preis(l, "1", "10", 10D)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   CType(B03Tests.Teil(f, "tsm_SUMME"), ToolStripMenuItem).Checked = True
                   Klick(f, "tsm_KABNR310")
               End Sub)
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Equal(7D, CDec(B03Tests.Abfrage(CnnKAIBS, "SELECT ERG FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND ADRESSE = ?", "B09T", "0002A1").Rows(0)(0)))
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Leistungsstand = '70,00"))
        Assert.DoesNotContain(l.Fehler, Function(f) f.StartsWith("System.ObjectDisposedException"))
    End Sub

    ' The invoices screen KABAZ111 (Optionen > Leistungsstand) runs the recalculation quietly
    ' and takes its total back: with P13 set in the project's settings the amount stays net.
    <Fact>
    Public Sub Invoices_screen_takes_the_performance_total_from_the_recalculation()
        Aufmass("P13=T")
        Dim l As New B03Tests.Lauf
        Dim summe As Decimal = -1
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        B10Tests.Preis(l, "1", "10", 10D)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABAZ111"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABAZ111")
                   If Not CType(B03Tests.Teil(f, "tsm_LEISTUNG"), ToolStripMenuItem).Checked Then Klick(f, "tsm_LEISTUNG")
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABAZ111")
                   summe = CDec(B03Tests.Teil(f, "SUM_L"))
                   f.Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal(70D, summe)
        Assert.DoesNotContain(l.Fehler, Function(f) f.StartsWith("System.ObjectDisposedException"))
        Assert.Equal(7D, CDec(B03Tests.Abfrage(CnnKAIBS, "SELECT ERG FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND ADRESSE = ?", "B09T", "0002A1").Rows(0)(0)))
    End Sub

    ' KABME310's tabular take-off (Funktionen > KABTA315): a row typed into the table with its
    ' position and term is computed, and F8 writes the invoicing sheet (05, made in KABBL310)
    ' anew with that line from the start address on.
    <Fact>
    Public Sub Tabular_take_off_writes_the_typed_rows_to_the_sheet()
        Dim l As New B03Tests.Lauf
        Tabelle(l)
        l.Dann(Sub()
                   CType(B03Tests.Teil(l.Offen("KABTA315"), "MEEIN"), UltraGrid).Rows(0).Cells("EIN").Value = "2*3,5+1"
                   Klick(l.Offen("KABTA315"), "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Dim zeilen As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT ADRESSE, OZ, ERG, FORMEL, MKZ FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND BLATT = ?", "B09T", "05")
        Assert.Equal(1, zeilen.Rows.Count)
        Assert.Equal("0001A1", CStr(zeilen.Rows(0)("ADRESSE")))
        Assert.Equal(Position, CStr(zeilen.Rows(0)("OZ")))
        Assert.Equal(8D, CDec(zeilen.Rows(0)("ERG")))
        Assert.True(GL.GLModule.iBSBool(B03Tests.Abfrage(CnnKAIBS, "SELECT FA_MENGE FROM KABMEK WHERE FIRMA = 1 AND PROJEKT = ? AND BLATT = ?", "B09T", "05").Rows(0)(0)))
    End Sub

    ' KABTA315 from KABME310's menu on project B09T: its sheet 05 (made in KABBL310) chosen, the
    ' start address 0001A1 and the first row's position 01.0010 typed.
    Private Shared Sub Tabelle(l As B03Tests.Lauf)
        Menue(l, "tsm_KABTA315", "05")
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABTA315")
                   B03Tests.Teil(f, "BLATT").Value = "05"
                   Taste(B03Tests.Teil(f, "BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABTA315")
                   B03Tests.Teil(f, "START_ADR").Value = "0001A1"
                   Dim zeile As UltraGridRow = CType(B03Tests.Teil(f, "MEEIN"), UltraGrid).Rows(0)
                   zeile.Cells("ST1").Value = "01"
                   zeile.Cells("POS").Value = "0010"
               End Sub)
    End Sub

    ' KABTA315 as above: a term that cannot be evaluated ("2*(3"), left with Tab, gets the code's
    ' message alone and its cell stays in edit with the text; the right term typed there next is
    ' computed and written by F8.
    <Fact>
    Public Sub Tabular_take_off_keeps_a_wrong_term_in_its_cell_until_it_is_corrected()
        Dim l As New B03Tests.Lauf
        Dim zelle As String = Nothing
        Tabelle(l)
        l.Dann(Sub() Tippe(B03Tests.Teil(l.Offen("KABTA315"), "MEEIN"), 0, "EIN", "2*(3"))
        l.Dann(Sub()
                   Dim view = CType(B03Tests.Teil(l.Offen("KABTA315"), "MEEIN"), Control).Controls.OfType(Of DataGridView)().Single()
                   zelle = l.Meldungen.Last.Split(Chr(27))(0) & " " & view.CurrentCell.RowIndex & " " & view.CurrentCell.OwningColumn.Name & " " & If(view.EditingControl Is Nothing, "", view.EditingControl.Text)
                   If view.EditingControl Is Nothing Then Exit Sub
                   view.EditingControl.Text = "2*3,5+1"
                   B07Tests.Taste(view.EditingControl, Keys.Tab)
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KABTA315"), "F8"))
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Equal("T0=Fehler bei der Auswertung von: 0 EIN 2*(3", zelle)
        Assert.Single(l.Meldungen, Function(m) m.Contains("Fehler bei der Auswertung"))
        Assert.DoesNotContain(l.Fehler, Function(f) f.Contains("NullReferenceException"))
        Assert.Equal(8D, CDec(B03Tests.Abfrage(CnnKAIBS, "SELECT ERG FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND BLATT = ? AND ADRESSE = ?", "B09T", "05", "0001A1").Rows(0)(0)))
    End Sub

    ' The total quantity invoicing KABGM300 (program menu of KABPR111) lists the positions; a
    ' quantity typed into a position's invoiced-quantity cell is saved to the position and its
    ' line total (quantity times unit price) shown.
    <Fact>
    Public Sub Total_quantity_invoicing_saves_the_typed_quantity_to_the_position()
        Aufmass("NK2_RUND=F")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("UPDATE KABPOS SET EP_ZIEL = 0, LV_MENGE = 100 WHERE FIRMA = 1 AND PROJEKT = 'B09T'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
        End Using
        Dim l As New B03Tests.Lauf
        Dim gesamt As Object = Nothing
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        B10Tests.Preis(l, "1", "10", 10D)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABGM300"))
        l.Dann(Sub()
                   Dim liste = CType(B03Tests.Teil(l.Offen("KABGM300"), "OZANZ"), UltraGrid)
                   liste.ActiveRow = liste.Rows(0)
                   liste.ActiveCell = liste.Rows(0).Cells("SFME")
                   liste.PerformAction(UltraGridAction.EnterEditMode)
                   liste.Controls.OfType(Of DataGridView).First.EditingControl.Text = "12,5"
                   liste.PerformAction(UltraGridAction.ExitEditMode)
                   gesamt = liste.Rows(0).Cells("GPFN").Value
               End Sub)
        l.Dann(Sub() l.Offen("KABGM300").Close())
        l.Starte("KABPR111")
        Assert.Equal(12.5D, CDec(B03Tests.Abfrage(CnnKAIBS, "SELECT SF_MENGE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = ?", "B09T").Rows(0)(0)))
        Assert.Equal(125D, CDec(gesamt))
    End Sub

    ' The partial quantity invoicing KABTM305 (program menu of KABPR111): for the invoice number
    ' typed (7 becomes 007) it lists the positions; a new quantity typed for a position is kept in
    ' KABKTM for that invoice and added to the quantity so far.
    <Fact>
    Public Sub Partial_quantity_invoicing_keeps_the_new_quantity_for_the_invoice()
        Aufmass("NK2_RUND=F")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KABKTM WHERE FIRMA = 1 AND PROJEKT = 'B09T'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
        End Using
        Dim l As New B03Tests.Lauf
        Dim gesamt As Object = Nothing
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        B10Tests.Preis(l, "1", "10", 10D)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABTM305"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KABTM305"), "CE_ANR").Value = "7"
                   Klick(l.Offen("KABTM305"), "B_ANR")
               End Sub)
        l.Dann(Sub()
                   Dim liste = CType(B03Tests.Teil(l.Offen("KABTM305"), "OZANZ"), UltraGrid)
                   liste.ActiveRow = liste.Rows(0)
                   liste.ActiveCell = liste.Rows(0).Cells("NEU_")
                   liste.PerformAction(UltraGridAction.EnterEditMode)
                   liste.Controls.OfType(Of DataGridView).First.EditingControl.Text = "2,5"
                   liste.PerformAction(UltraGridAction.ExitEditMode)
                   gesamt = liste.Rows(0).Cells("GPFN").Value
               End Sub)
        l.Dann(Sub() l.Offen("KABTM305").Close())
        l.Starte("KABPR111")
        Dim satz As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT BLATT, NEU FROM KABKTM WHERE FIRMA = 1 AND PROJEKT = ?", "B09T")
        Assert.Equal("007", CStr(satz.Rows(0)("BLATT")).Trim)
        Assert.Equal(2.5D, CDec(satz.Rows(0)("NEU")))
        Assert.Equal(25D, CDec(gesamt))
    End Sub

    ' KABTM305: the cost unit left for another control (the filter box CB_M0) leaves the focus
    ' there.
    <Fact>
    Public Sub Partial_quantity_invoicing_lets_the_cost_unit_be_left_for_another_control()
        Aufmass("NK2_RUND=F")
        Dim l As New B03Tests.Lauf
        Dim aktiv As String = Nothing
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABTM305"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABTM305")
                   CType(B03Tests.Teil(f, "DD_KTR"), Control).Focus()
                   CType(B03Tests.Teil(f, "CB_M0"), Control).Focus()
               End Sub)
        l.Dann(Sub()
                   aktiv = l.Offen("KABTM305").ActiveControl.Name
                   l.Offen("KABTM305").Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal("CB_M0", aktiv)
    End Sub

    ' KABME310's formula 21 (term "#21", KAB21310 "Geraden aus Koordinaten"): a line from (0|0)
    ' to (3|4) typed into the formula table and closed in its end point is measured (length 5);
    ' F8 writes the rows to the sheet as formula-21 lines of the chosen position, the closing row
    ' with the result.
    <Fact>
    Public Sub Formula_21_measures_a_line_from_its_coordinates_and_writes_it()
        Aufmass("NK2_RUND=F")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   B03Tests.Teil(f, "BLATT").Value = "02"
                   Taste(B03Tests.Teil(f, "BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   Dim oz = CType(B03Tests.Teil(f, "OZANZ"), UltraGrid)
                   oz.ActiveRow = oz.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value) = Position)
                   B03Tests.Teil(f, "TERM").Value = "#21"
                   Taste(B03Tests.Teil(f, "TERM"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KAB21310")
                   Dim zeile As UltraGridRow = CType(B03Tests.Teil(f, "FOEIN"), UltraGrid).Rows(0)
                   zeile.Cells("WE2").Value = "0"
                   zeile.Cells("WE3").Value = "0"
                   zeile.Cells("WE4").Value = "3"
                   zeile.Cells("WE5").Value = "4"
                   zeile = CType(B03Tests.Teil(f, "FOEIN"), UltraGrid).Rows(1)
                   zeile.Cells("WE2").Value = "3"
                   zeile.Cells("WE3").Value = "4"
                   Klick(f, "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Dim zeilen As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT OZ, ERG, WERT5, RZ3 FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND FORMEL = 21 ORDER BY ADRESSE", "B09T")
        Assert.Equal(2, zeilen.Rows.Count)
        Assert.Equal(Position, CStr(zeilen.Rows(1)("OZ")))
        Assert.Equal(4D, CDec(zeilen.Rows(0)("WERT5")))
        Assert.Equal("=", CStr(zeilen.Rows(1)("RZ3")))
        Assert.Equal(5D, CDec(zeilen.Rows(1)("ERG")))
    End Sub

    ' Formula 21 with two decimals set for the project (NK2_RUND): each leg of the polyline (0|0)
    ' (1|1) (2|2) (3|3) is rounded to two places, so the length written with the closing line is
    ' 3 * 1,41.
    <Fact>
    Public Sub Formula_21_rounds_each_leg_of_a_polyline_to_the_projects_decimals()
        Aufmass("NK2_RUND=T")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   B03Tests.Teil(f, "BLATT").Value = "02"
                   Taste(B03Tests.Teil(f, "BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   Dim oz = CType(B03Tests.Teil(f, "OZANZ"), UltraGrid)
                   oz.ActiveRow = oz.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value) = Position)
                   B03Tests.Teil(f, "TERM").Value = "#21"
                   Taste(B03Tests.Teil(f, "TERM"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KAB21310")
                   Dim zeilen = CType(B03Tests.Teil(f, "FOEIN"), UltraGrid).Rows
                   For Each z In {({0, "0", "0", "1", "1"}), ({1, "2", "2", "3", "3"}), ({2, "3", "3", "", ""})}
                       For w = 1 To 4
                           zeilen(CInt(z(0))).Cells("WE" & (w + 1)).Value = z(w)
                       Next
                   Next
                   Klick(f, "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Dim satz As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT ERG, RZ3 FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND FORMEL = 21 ORDER BY ADRESSE", "B09T")
        Assert.Equal(3, satz.Rows.Count)
        Assert.Equal("=", CStr(satz.Rows(2)("RZ3")))
        Assert.Equal(4.23D, CDec(satz.Rows(2)("ERG")))
    End Sub

    ' KAB21310's address column: a one-digit address typed into a line ("5") is not plausible; the
    ' code's message comes and the line keeps its address.
    <Fact>
    Public Sub Formula_entry_refuses_a_one_digit_address_and_keeps_the_lines_address()
        Aufmass("NK2_RUND=F")
        Dim l As New B03Tests.Lauf
        Dim vorher As String = "", nachher As String = "", fehler As String = ""
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   B03Tests.Teil(f, "BLATT").Value = "02"
                   Taste(B03Tests.Teil(f, "BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   Dim oz = CType(B03Tests.Teil(f, "OZANZ"), UltraGrid)
                   oz.ActiveRow = oz.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value) = Position)
                   B03Tests.Teil(f, "TERM").Value = "#21"
                   Taste(B03Tests.Teil(f, "TERM"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim foein = CType(B03Tests.Teil(l.Offen("KAB21310"), "FOEIN"), UltraGrid)
                   foein.ActiveRow = foein.Rows(0)
                   foein.ActiveCell = foein.Rows(0).Cells("ADR")
                   vorher = CStr(foein.Rows(0).Cells("ADR").Value)
                   foein.PerformAction(UltraGridAction.EnterEditMode)
                   foein.Controls.OfType(Of DataGridView).First.EditingControl.Text = "5"
                   Try
                       foein.PerformAction(UltraGridAction.ExitEditMode)
                   Catch ex As Exception
                       fehler = ex.Message
                   End Try
                   nachher = CStr(foein.Rows(0).Cells("ADR").Value)
               End Sub)
        l.Dann(Sub() l.Offen("KAB21310").Close())
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Equal("", fehler)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Die eingegebene Adresse '5' ist nicht plausibel!"))
        Assert.NotEqual("", vorher)
        Assert.Equal(vorher, nachher)
    End Sub

    ' Formula 22 (cross section from coordinates, KAB21310): the outline (0|12) (0|16) (2|16) (2|12)
    ' back to (0|12) gives the area 8 with F5; the graphics button opens KABGR310, which at once
    ' draws the figure above the Bezugshöhe 11 (the lowest Y less 1), names that area and, with
    ' Optionen > Grafik ausfüllen clicked on, draws it filled (beige by default, light blue once
    ' that colour is chosen in Optionen > Füllfarbe).
    <Fact>
    Public Sub Formula_22_computes_the_cross_section_and_KABGR310_draws_it()
        Aufmass("NK2_RUND=F")
        Dim l As New B03Tests.Lauf
        Dim text As String = ""
        Dim bhoehe As String = ""
        Dim gezeichnet As Boolean = False
        Dim farben As New List(Of Boolean())
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   B03Tests.Teil(f, "BLATT").Value = "02"
                   Taste(B03Tests.Teil(f, "BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   Dim oz = CType(B03Tests.Teil(f, "OZANZ"), UltraGrid)
                   oz.ActiveRow = oz.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value) = Position)
                   B03Tests.Teil(f, "TERM").Value = "#22"
                   Taste(B03Tests.Teil(f, "TERM"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KAB21310")
                   Dim zeilen = CType(B03Tests.Teil(f, "FOEIN"), UltraGrid).Rows
                   For Each z In {({0, "0", "12", "0", "16"}), ({1, "2", "16", "2", "12"}), ({2, "0", "12", "", ""})}
                       For w = 1 To 4
                           zeilen(CInt(z(0))).Cells("WE" & (w + 1)).Value = z(w)
                       Next
                   Next
                   Klick(f, "F5")
                   Klick(f, "tsb_GRAFIK")
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABGR310")
                   text = CStr(B03Tests.Teil(f, "KOMMENTAR").Value)
                   bhoehe = CStr(B03Tests.Teil(f, "BHOEHE").Value)
                   gezeichnet = CType(B03Tests.Teil(f, "PiBo"), PictureBox).Image IsNot Nothing
                   Klick(f, "tsm_FUELL")
                   farben.Add(Flaeche(f))
                   CType(B03Tests.Teil(f, "tsm_OPTIONEN"), ToolStripMenuItem).ShowDropDown()
                   CType(B03Tests.Teil(f, "tsm_FUELL"), ToolStripMenuItem).ShowDropDown()
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KABGR310"), "tsm_FUELL_01"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABGR310")
                   Dim optionen = CType(B03Tests.Teil(f, "tsm_OPTIONEN"), ToolStripMenuItem)
                   optionen.HideDropDown()
                   farben.Add(Flaeche(f))
                   f.Close()
                   ' Mono leaves a menu that was shown (with its text box tsb_ANI) to the finalizer.
                   optionen.DropDown.Dispose()
               End Sub)
        l.Dann(Sub() l.Offen("KAB21310").Close())
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Equal("Fläche = 8,000 Qm", text)
        Assert.Equal("11", bhoehe)
        Assert.True(gezeichnet)
        Assert.Equal({True, False}, farben(0))
        Assert.Equal({False, True}, farben(1))
    End Sub

    ' Whether KABGR310's drawing shows the beige (default) and the light blue fill.
    Private Shared Function Flaeche(f As Form) As Boolean()
        Dim bild = CType(CType(B03Tests.Teil(f, "PiBo"), PictureBox).Image, Drawing.Bitmap)
        Dim gefunden = {False, False}
        For x = 0 To bild.Width - 1 Step 2
            For y = 0 To bild.Height - 1 Step 2
                Dim farbe As Integer = bild.GetPixel(x, y).ToArgb
                If farbe = Drawing.Color.Beige.ToArgb Then gefunden(0) = True
                If farbe = Drawing.Color.LightBlue.ToArgb Then gefunden(1) = True
            Next
        Next
        Return gefunden
    End Function

    ' KABME310's address list (Funktionen > KABAD310): a marked line is moved to the sheet number
    ' typed in (Funktionen > Aufmaßblatt); a sheet that does not exist yet is made on the way.
    <Fact>
    Public Sub Address_list_moves_the_marked_lines_to_another_sheet()
        Dim l As New B03Tests.Lauf
        Menue(l, "tsm_KABAD310")
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABAD310")
                   Dim liste = CType(B03Tests.Teil(f, "ADANZ"), UltraGrid)
                   liste.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("ADR").Value).Trim = "0002A1").Cells("MAR").Value = True
                   CType(B03Tests.Teil(f, "tstb_BNR"), ToolStripTextBox).Text = "05"
                   Klick(f, "tsm_BLATT")
               End Sub)
        l.Dann(Sub() l.Offen("KABAD310").Close())
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Equal("05", CStr(B03Tests.Abfrage(CnnKAIBS, "SELECT BLATT FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND ADRESSE = ?", "B09T", "0002A1").Rows(0)(0)))
        Assert.True(GL.GLModule.iBSBool(B03Tests.Abfrage(CnnKAIBS, "SELECT AKTIV_KZ FROM KABMEK WHERE FIRMA = 1 AND PROJEKT = ? AND BLATT = ?", "B09T", "05").Rows(0)(0)))
    End Sub

    ' An entry of KABME310's Funktionen menu opened on project B09T, made current (after the sheet
    ' blatt is made, where one is named).
    Private Shared Sub Menue(l As B03Tests.Lauf, eintrag As String, Optional blatt As String = Nothing)
        Aufmass("NK2_RUND=F")
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        If blatt IsNot Nothing Then Erfasse(l, blatt)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub() Klick(l.Offen("KABME310"), eintrag))
    End Sub

    ' KABME310's address list (KABAD310): a new address typed into a line's column Neu and left
    ' with Tab is checked as the edit ends: a wrong one ("A1") gets the code's message, and
    ' "12C" the question whether it replaces the line's address; answered Ja, the line is renamed.
    <Fact>
    Public Sub Address_list_renames_a_line_to_the_new_address_typed()
        Dim l As New B03Tests.Lauf
        Dim liste = Function() B03Tests.Teil(l.Offen("KABAD310"), "ADANZ")
        Menue(l, "tsm_KABAD310")
        l.Dann(Sub() Tippe(liste(), CType(liste(), UltraGrid).Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("ADR").Value).Trim = "0002A1").Index, "NAD", "A1"))
        l.Dann(Sub() Tippe(liste(), CType(liste(), UltraGrid).Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("ADR").Value).Trim = "0002A1").Index, "NAD", "12C"))
        l.Dann(Sub() l.Offen("KABAD310").Close())
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Die eingegebene Adresse 'A1' ist nicht plausibel!"))
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Soll die Adresse '0002A1' durch die Adresse '0012C0' ersetzt werden?"))
        Assert.Equal(1, B03Tests.Abfrage(CnnKAIBS, "SELECT ADRESSE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND ADRESSE = ?", "B09T", "0012C0").Rows.Count)
    End Sub

    ' KABME310's address list (KABAD310): a next address typed into a line's column ADN and left with
    ' Tab (after a look at another line's term) gets the question whether it replaces the line's one;
    ' answered Nein, every window stays, Tab goes on to the next column (Neu), and the line keeps its
    ' next address.
    <Fact>
    Public Sub Address_list_keeps_the_next_address_when_its_replacement_is_refused()
        Dim l As New B03Tests.Lauf
        Dim liste = Function() CType(B03Tests.Teil(l.Offen("KABAD310"), "ADANZ"), UltraGrid)
        Dim spalte As String = Nothing
        Menue(l, "tsm_KABAD310")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABMED (FIRMA, PROJEKT, ADRESSE, OZ, BLATT, FORMEL, TERM, ERG, MKZ) VALUES (1, 'B09T', '0001A1', '   :   :   :   :  1:      10:   ', '02', 91, '4', 0, 3)")
        l.Dann(Sub()
                   l.Antwort = "F2"
                   Dim view = liste().Controls.OfType(Of DataGridView)().Single()
                   view.CurrentCell = view("TEX", liste().Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("ADR").Value).Trim = "0001A1").Index)
                   Tippe(liste(), liste().Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("ADR").Value).Trim = "0002A1").Index, "ADN", "0003A1")
               End Sub)
        l.Dann(Sub()
                   l.Antwort = "F1"
                   spalte = liste().ActiveCell.Column.Key
               End Sub)
        l.Dann(Sub() l.Offen("KABAD310").Close())
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Contains(l.Meldungen, Function(m) m.Contains("durch die Adresse '0003A1' ersetzt werden?"))
        Assert.Equal("NAD", spalte)
        Assert.Empty(l.Fehler)
        Assert.Equal(0, B03Tests.Abfrage(CnnKAIBS, "SELECT ADRESSE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND ADRNAE = ?", "B09T", "0003A1").Rows.Count)
    End Sub

    ' KABME310's address list (KABAD310) shows each line's result with three decimals, as
    ' KABME310 writes it (1234,5 as "1.234,500"), and a result of 0 blank.
    <Fact>
    Public Sub Address_list_shows_the_lines_results_with_three_decimals()
        Dim l As New B03Tests.Lauf
        Dim erg As New List(Of String)
        Menue(l, "tsm_KABAD310")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABMED (FIRMA, PROJEKT, ADRESSE, OZ, BLATT, FORMEL, TERM, ERG, MKZ) VALUES (1, 'B09T', '0001A1', '   :   :   :   :  1:      10:   ', '02', 91, '1234,5', 1234.5, 3)")
        l.Dann(Sub()
                   Dim liste = CType(B03Tests.Teil(l.Offen("KABAD310"), "ADANZ"), UltraGrid)
                   For Each adresse In {"0001A1", "0002A1"}
                       erg.Add(CStr(liste.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("ADR").Value).Trim = adresse).Cells("ERG").Value))
                   Next
               End Sub)
        l.Dann(Sub() l.Offen("KABAD310").Close())
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Equal({"1.234,500", ""}, erg)
    End Sub

    ' A second position (01.0020 Putz) with a line 0003A1 on sheet 02, for the address list's
    ' hand-back to KABME310.
    Private Shared Sub Putz()
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, DRUCK_OZ, TEXT, DIM, PROZENT) VALUES (1, 'B09T', '   :   :   :   :  1:      20:   ', 'F', '01.0020', 'Putz', 'm2', 0)")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABMED (FIRMA, PROJEKT, ADRESSE, OZ, BLATT, FORMEL, TERM, ERG, MKZ) VALUES (1, 'B09T', '0003A1', '   :   :   :   :  1:      20:   ', '02', 91, '4', 0, 3)")
    End Sub

    ' KABME310's address list (KABAD310): a double-click on a line closes the list and hands the
    ' line's position back, which KABME310 then shows; every other window stays open.
    <Fact>
    Public Sub Address_list_double_click_shows_the_lines_position_in_KABME310()
        Const F As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim l As New B03Tests.Lauf
        Dim kurz As String = Nothing, fehler As String = ""
        Menue(l, "tsm_KABAD310")
        Putz()
        l.Dann(Sub()
                   Dim liste = CType(B03Tests.Teil(l.Offen("KABAD310"), "ADANZ"), UltraGrid)
                   liste.ActiveRow = liste.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("ADR").Value).Trim = "0003A1")
                   ' Double-clicked in the grid's view, where the mouse's double-click arrives.
                   Try
                       GetType(Control).GetMethod("OnDoubleClick", F).Invoke(GetType(UltraGridBase).GetField("View", F).GetValue(liste), {EventArgs.Empty})
                   Catch ex As TargetInvocationException
                       fehler = ex.InnerException.Message
                   End Try
               End Sub)
        l.Dann(Sub() kurz = CStr(B03Tests.Teil(l.Offen("KABME310"), "KURZ").Value))
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Equal("", fehler)
        Assert.Equal("Putz", kurz)
    End Sub

    ' KABME310's address list (KABAD310) left with F7 hands nothing back: KABME310 keeps the
    ' position it showed, and F6 moves on to the next one.
    <Fact>
    Public Sub Address_list_left_with_F7_keeps_the_position_and_F6_moves_on()
        Dim l As New B03Tests.Lauf
        Dim kurz As New List(Of String)
        Menue(l, "tsm_KABAD310")
        Putz()
        l.Dann(Sub() Klick(l.Offen("KABAD310"), "F7"))
        l.Dann(Sub()
                   kurz.Add(CStr(B03Tests.Teil(l.Offen("KABME310"), "KURZ").Value))
                   Klick(l.Offen("KABME310"), "F6")
               End Sub)
        l.Dann(Sub() kurz.Add(CStr(B03Tests.Teil(l.Offen("KABME310"), "KURZ").Value)))
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Equal({"Mauerwerk", "Putz"}, kurz)
    End Sub

    ' KABME310's formula list (F4, KABFO310): an own formula "L*B" chosen by its number takes the
    ' values typed for its variables, and the term built from them goes back to KABME310, which
    ' writes the line with its result.
    <Fact>
    Public Sub Own_formula_from_the_formula_list_is_filled_in_and_written()
        Aufmass("NK2_RUND=F")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KASFOR WHERE NUMMER = '77'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
            cmd.CommandText = "INSERT INTO KASFOR (NUMMER, BEZ, HFOR, VAR01, VAR02) VALUES ('77', 'Rechteck B09', 'L*B', 'L', 'B')"
            cmd.ExecuteNonQuery()
        End Using
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   B03Tests.Teil(f, "BLATT").Value = "02"
                   Taste(B03Tests.Teil(f, "BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   Dim oz = CType(B03Tests.Teil(f, "OZANZ"), UltraGrid)
                   oz.ActiveRow = oz.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value) = Position)
                   B03Tests.Teil(f, "ADRESSE").Value = "0003A1"
                   Klick(f, "F4")
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABFO310")
                   B03Tests.Teil(f, "FNR").Value = "77"
                   GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(B03Tests.Teil(f, "FNR"), {EventArgs.Empty})
                   B03Tests.Teil(f, "E01").Value = "2"
                   Taste(B03Tests.Teil(f, "E01"), Keys.Return)
                   B03Tests.Teil(f, "E02").Value = "3,5"
                   Taste(B03Tests.Teil(f, "E02"), Keys.Return)
               End Sub)
        l.Dann(Sub() l.Offen("KABFO310").Close())
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Dim zeilen As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT ADRESSE, TERM, ERG FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND ADRESSE <> '0002A1'", "B09T")
        Assert.Equal(1, zeilen.Rows.Count)
        Assert.Equal("0003A1", CStr(zeilen.Rows(0)("ADRESSE")))
        Assert.Equal("2,000*3,500=", CStr(zeilen.Rows(0)("TERM")))
        Assert.Equal(7D, CDec(zeilen.Rows(0)("ERG")))
    End Sub

    ' KABME310's formula list (KABFO310) for line 0003A1 of position 01.0010 on sheet 02, after
    ' the given formulas (KASFOR NUMMER, BEZ, HFOR, VAR01, VAR02, P01) are stored.
    Private Shared Function Formelaufruf(ParamArray formeln() As String) As B03Tests.Lauf
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KASFOR WHERE NUMMER IN ('77', '78')", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
            For Each formel In formeln
                cmd.CommandText = "INSERT INTO KASFOR (NUMMER, BEZ, HFOR, VAR01, VAR02, P01) VALUES " & formel
                cmd.ExecuteNonQuery()
            Next
        End Using
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KABME310"), "BLATT").Value = "02"
                   Taste(B03Tests.Teil(l.Offen("KABME310"), "BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   Dim oz = CType(B03Tests.Teil(f, "OZANZ"), UltraGrid)
                   oz.ActiveRow = oz.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value) = Position)
                   B03Tests.Teil(f, "ADRESSE").Value = "0003A1"
                   Klick(f, "F4")
               End Sub)
        Return l
    End Function

    Private Shared Sub Verlasse(f As Form, feld As String, wert As String)
        B03Tests.Teil(f, feld).Value = wert
        GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(B03Tests.Teil(f, feld), {EventArgs.Empty})
    End Sub

    ' A text formula (P01 "K") chosen after a formula with variables, which leaves F8 off, still
    ' hands its text back: KABME310 writes it as a comment line.
    <Fact>
    Public Sub Text_formula_chosen_after_a_formula_with_variables_is_written_as_a_comment()
        Aufmass("NK2_RUND=F")
        Dim l = Formelaufruf("('77', 'Rechteck B09', 'L*B', 'L', 'B', NULL)", "('78', 'Putz innen', NULL, NULL, NULL, 'K')")
        l.Dann(Sub()
                   Verlasse(l.Offen("KABFO310"), "FNR", "77")
                   Verlasse(l.Offen("KABFO310"), "FNR", "78")
               End Sub)
        l.Dann(Sub() l.Offen("KABFO310").Close())
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Dim zeilen As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT KZ, TERM, KOM FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND ADRESSE = '0003A1'", "B09T")
        Assert.Equal(1, zeilen.Rows.Count)
        Assert.Equal("*", CStr(zeilen.Rows(0)("KZ")))
        Assert.Contains("Putz innen", zeilen.Rows(0)("TERM").ToString & zeilen.Rows(0)("KOM").ToString)
    End Sub

    ' With the project's estimates switched on (SCHME), a formula line with the code H keeps the
    ' position's estimate lines (KZ S): only a firm quantity turns them into comments.
    <Fact>
    Public Sub Formula_line_with_code_H_keeps_the_estimate_lines_of_its_position()
        Aufmass("SCHME=T")
        Dim l = Formelaufruf("('77', 'Rechteck B09', 'L*B', 'L', 'B', NULL)")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("UPDATE KABMED SET KZ = 'S' WHERE FIRMA = 1 AND PROJEKT = 'B09T'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
        End Using
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABFO310")
                   Verlasse(f, "KZ", "H")
                   Verlasse(f, "FNR", "77")
                   B03Tests.Teil(f, "E01").Value = "2"
                   Taste(B03Tests.Teil(f, "E01"), Keys.Return)
                   B03Tests.Teil(f, "E02").Value = "3"
                   Taste(B03Tests.Teil(f, "E02"), Keys.Return)
               End Sub)
        l.Dann(Sub() l.Offen("KABFO310").Close())
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Dim zeilen As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT ADRESSE, KZ FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? ORDER BY ADRESSE", "B09T")
        Assert.Equal({"0002A1 S", "0003A1 H"}, zeilen.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)) & " " & CStr(r(1))))
    End Sub

    ' KABME310's F2 (KABEX310), switched to the sheets of the reference project (here the project
    ' itself): the marked sheet is copied under the new sheet number with its lines.
    <Fact>
    Public Sub Sheet_copy_makes_the_sheet_anew_under_its_new_number_with_its_lines()
        Aufmass("NK2_RUND=F")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   B03Tests.Teil(f, "BLATT").Value = "02"
                   Taste(B03Tests.Teil(f, "BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KABME310"), "F2"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABEX310")
                   Klick(f, "tsb_BUM")
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABEX310")
                   Dim blaetter = CType(B03Tests.Teil(f, "BLANZ"), UltraGrid)
                   blaetter.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("BNR").Value).Trim = "02").Cells("MAR").Value = True
                   B03Tests.Teil(f, "BNR_NEU").Value = "09"
                   Klick(f, "F3")
               End Sub)
        l.Dann(Sub() l.Offen("KABEX310").Close())
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Dim zeilen As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT ADRESSE, OZ, TERM FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND BLATT = ?", "B09T", "09")
        Assert.Equal(1, zeilen.Rows.Count)
        Assert.Equal("2*3,5", CStr(zeilen.Rows(0)("TERM")))
        Assert.Equal("Erdgeschoss", CStr(B03Tests.Abfrage(CnnKAIBS, "SELECT TEXT_01 FROM KABMEK WHERE FIRMA = 1 AND PROJEKT = ? AND BLATT = ?", "B09T", "09").Rows(0)(0)))
        Assert.Equal(1, B03Tests.Abfrage(CnnKAIBS, "SELECT ADRESSE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND BLATT = ?", "B09T", "02").Rows.Count)
    End Sub

    ' KABEX310's source project (QPNR, Enter): a second project typed after a first is taken as
    ' the reference project, not refused as missing.
    <Fact>
    Public Sub Copy_dialog_takes_a_second_source_project_typed_after_the_first()
        Aufmass("NK2_RUND=F")
        Dim l As New B03Tests.Lauf
        Dim quelle As String = ""
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   B03Tests.Teil(f, "BLATT").Value = "02"
                   Taste(B03Tests.Teil(f, "BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KABME310"), "F2"))
        For Each projekt In {"B0708", "B09T"}
            l.Dann(Sub()
                       Dim feld = CType(B03Tests.Teil(l.Offen("KABEX310"), "QPNR"), ToolStripTextBox)
                       feld.Text = projekt
                       Taste(feld.TextBox, Keys.Return)
                       quelle = BAR.BAR_Global.PROJEKT_REF
                   End Sub)
        Next
        l.Dann(Sub() l.Offen("KABEX310").Close())
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Equal("B09T", quelle)
        Assert.DoesNotContain(l.Meldungen, Function(m) m.Contains("nicht vorhanden"))
    End Sub

    ' KABEX310's F3 (list view, entry of the clicked position marked): the entry is copied to the
    ' typed start address when that is free, although the next address (0003B0) is taken. Marked
    ' first, an entry that continues another (0002A2) is refused, and nothing is copied.
    <Fact>
    Public Sub Copy_dialog_copies_an_entry_to_a_free_address_before_a_taken_one()
        Aufmass("NK2_RUND=F")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("INSERT INTO KABMED (FIRMA, PROJEKT, ADRESSE, OZ, BLATT, FORMEL, TERM, ERG, MKZ) VALUES (1, 'B09T', '0003B0', '   :   :   :   :  1:      10:   ', '02', 91, '1', 1, 3)", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
            cmd.CommandText = "INSERT INTO KABMED (FIRMA, PROJEKT, ADRESSE, OZ, BLATT, FORMEL, TERM, ERG, MKZ, ADRVOR) VALUES (1, 'B09T', '0002A2', '   :   :   :   :  1:      10:   ', '02', 91, '2', 2, 3, '0002A1')"
            cmd.ExecuteNonQuery()
        End Using
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   B03Tests.Teil(f, "BLATT").Value = "02"
                   Taste(B03Tests.Teil(f, "BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KABME310"), "F2"))
        l.Dann(Sub() Klick(l.Offen("KABEX310"), "tsm_POLI"))
        l.Dann(Sub()
                   Dim view = CType(B03Tests.Teil(l.Offen("KABEX310"), "OZANZ"), UltraGrid).Controls.OfType(Of DataGridView)().Single()
                   view.CurrentCell = view("DROZ", 0)
                   GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(view, {New DataGridViewCellEventArgs(view.CurrentCell.ColumnIndex, 0)})
               End Sub)
        For Each marke In {"0002A2 0003B0 0005A0", "0002A1 0003A0"}
            Dim m() As String = marke.Split(" "c)
            l.Dann(Sub()
                       Dim f As Form = l.Offen("KABEX310")
                       For Each r In CType(B03Tests.Teil(f, "MEANZ"), UltraGrid).Rows.Cast(Of UltraGridRow)
                           r.Cells("MAR").Value = m.Contains(CStr(r.Cells("ADR").Value).Trim)
                       Next
                       CType(B03Tests.Teil(f, "ADRESSE_NEU"), ToolStripTextBox).Text = m.Last
                       Klick(f, "F3")
                   End Sub)
        Next
        l.Dann(Sub() l.Offen("KABEX310").Close())
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Equal("2*3,5", CStr(B03Tests.Abfrage(CnnKAIBS, "SELECT TERM FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND ADRESSE = ?", "B09T", "0003A0").Rows(0)(0)))
        Assert.Contains(l.Meldungen, Function(t) t.Contains("zusammenhängenden"))
        Assert.Equal(0, B03Tests.Abfrage(CnnKAIBS, "SELECT ADRESSE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND ADRESSE LIKE '0005%'", "B09T").Rows.Count)
    End Sub

    ' The sheets dialog KABBL310 (F3 of KABME310) lists the positions of a sheet (KABBP310); F12
    ' deletes the lines of the marked position on that sheet (not on other sheets: sheet 05's line
    ' of the same position, typed in KABME310) and closes the list.
    <Fact>
    Public Sub Position_list_of_a_sheet_deletes_the_lines_of_the_marked_position()
        Aufmass("NK2_RUND=F")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        Erfasse(l, "05", "01.0010 0005A1 1")
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub() Klick(l.Offen("KABME310"), "F3"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KABBL310"), "H_BLATT").Value = "02"
                   Taste(B03Tests.Teil(l.Offen("KABBL310"), "H_BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KABBL310"), "tsb_POSUCH"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABBP310")
                   Dim liste = CType(B03Tests.Teil(f, "OZANZ"), UltraGrid)
                   liste.Rows(0).Cells("MAR").Value = True
                   Klick(f, "F12")
               End Sub)
        l.Dann(Sub() l.Offen("KABBL310").Close())
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Equal(0, B03Tests.Abfrage(CnnKAIBS, "SELECT ADRESSE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND BLATT = ?", "B09T", "02").Rows.Count)
        Assert.Equal(1, B03Tests.Abfrage(CnnKAIBS, "SELECT ADRESSE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND BLATT = ?", "B09T", "05").Rows.Count)
        Assert.DoesNotContain(l.Fehler, Function(f) f.StartsWith("System.ObjectDisposedException"))
    End Sub

    ' A take-off entered as a user does, for the current project: KABME310 from KABPR111's menu,
    ' F3 makes the sheet in KABBL310 (Enter on its number, the invoicing quantity, F8), and each
    ' line (its position chosen in the position list, address and term typed) is saved with F8.
    Friend Shared Sub Erfasse(l As B03Tests.Lauf, blatt As String, ParamArray zeilen() As String)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub() Klick(l.Offen("KABME310"), "F3"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KABBL310"), "H_BLATT").Value = blatt
                   Taste(B03Tests.Teil(l.Offen("KABBL310"), "H_BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   CType(B03Tests.Teil(l.Offen("KABBL310"), "DD_MKZ"), ComboBox).SelectedIndex = 0
                   Klick(l.Offen("KABBL310"), "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KABBL310").Close())
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KABME310"), "BLATT").Value = blatt
                   Taste(B03Tests.Teil(l.Offen("KABME310"), "BLATT"), Keys.Return)
               End Sub)
        For Each z In zeilen
            Dim teile() As String = z.Split(" "c)
            l.Dann(Sub()
                       Dim f As Form = l.Offen("KABME310")
                       Dim oz = CType(B03Tests.Teil(f, "OZANZ"), UltraGrid)
                       Dim pos = oz.Rows.Cast(Of UltraGridRow).SelectMany(Function(r) If(r.HasChild(), r.ChildBands(0).Rows.Cast(Of UltraGridRow), {r})).First(Function(r) r.Cells.Cast(Of UltraGridCell).Any(Function(c) c.Value.ToString.StartsWith(teile(0))))
                       If pos.ParentRow IsNot Nothing Then pos.ParentRow.Expanded = True
                       oz.ActiveRow = pos
                       B03Tests.Teil(f, "ADRESSE").Value = teile(1)
                       B03Tests.Teil(f, "TERM").Value = teile(2)
                       Klick(f, "F8")
                   End Sub)
        Next
        l.Dann(Sub() l.Offen("KABME310").Close())
    End Sub

    ' Types a text into a grid's cell as a user does (the cell made current, its editor opened) and
    ' leaves it with Tab.
    Private Shared Sub Tippe(grid As Object, zeile As Integer, spalte As String, text As String)
        Dim view = CType(grid, Control).Controls.OfType(Of DataGridView)().Single()
        view.Focus()
        view.CurrentCell = view(spalte, zeile)
        view.BeginEdit(True)
        view.EditingControl.Text = text
        B07Tests.Taste(view.EditingControl, Keys.Tab)
    End Sub

    Private Shared Sub Taste(ctl As Object, k As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {New KeyEventArgs(k)})
    End Sub

    Private Shared Sub Klick(frm As Object, name As String)
        Dim b As Object = B03Tests.Teil(frm, name)
        b.GetType().GetMethod("PerformClick").Invoke(b, Nothing)
    End Sub

    ' The position list of a sheet (KABBP310) keeps the bold font ticked in its menu for the next
    ' start: F7 stores it with the window's settings.
    <Fact>
    Public Sub Position_list_of_a_sheet_keeps_the_bold_font_option()
        Aufmass("NK2_RUND=F")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub() Klick(l.Offen("KABME310"), "F3"))
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KABBL310"), "H_BLATT").Value = "02"
                   Taste(B03Tests.Teil(l.Offen("KABBL310"), "H_BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub() Klick(l.Offen("KABBL310"), "tsb_POSUCH"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABBP310")
                   CType(B03Tests.Teil(f, "tsm_SCHRIST"), ToolStripMenuItem).PerformClick()
                   Klick(f, "F7")
               End Sub)
        l.Dann(Sub() l.Offen("KABBL310").Close())
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Contains("tsm_SCHRIST=T", CStr(B03Tests.Abfrage(CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = 'KABBP310' AND BENUTZER = 'IBS'").Rows(0)(0)))
    End Sub

    ' A term longer than one line (38 characters) saved at 0002A9 is written as a chain of three
    ' lines: the middle line 0002B0 points back to 0002A9 and on to 0002B1, the last one carries
    ' the result.
    <Fact>
    Public Sub Long_term_is_written_as_a_chain_of_linked_lines()
        Aufmass("NK2_RUND=F")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   B03Tests.Teil(f, "BLATT").Value = "02"
                   Taste(B03Tests.Teil(f, "BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   Dim oz = CType(B03Tests.Teil(f, "OZANZ"), UltraGrid)
                   oz.ActiveRow = oz.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value) = Position)
                   B03Tests.Teil(f, "ADRESSE").Value = "0002A9"
                   B03Tests.Teil(f, "TERM").Value = String.Join("+", Enumerable.Repeat("1", 40))
                   Klick(f, "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Dim kette As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT ADRESSE, ADRVOR, ADRNAE, ERG FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND ADRESSE > '0002A1' ORDER BY ADRESSE", "B09T")
        Assert.Equal({"0002A9", "0002B0", "0002B1"}, kette.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ADRESSE")).Trim))
        Assert.Equal("0002A9", CStr(kette.Rows(1)("ADRVOR")).Trim)
        Assert.Equal("0002B1", CStr(kette.Rows(1)("ADRNAE")).Trim)
        Assert.Equal(40D, CDec(kette.Rows(2)("ERG")))
    End Sub

    ' Formula 3 (triangle or prism over its three sides, term "#3"): sides 3, 4 and 5 with the
    ' height 2 give the prism 6 * 2 = 12; Enter in the last field writes it at the line's address.
    <Fact>
    Public Sub Formula_3_gives_the_prism_over_the_three_sides()
        Aufmass("NK2_RUND=F")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   B03Tests.Teil(f, "BLATT").Value = "02"
                   Taste(B03Tests.Teil(f, "BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   Dim oz = CType(B03Tests.Teil(f, "OZANZ"), UltraGrid)
                   oz.ActiveRow = oz.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value) = Position)
                   B03Tests.Teil(f, "TERM").Value = "#3"
                   Taste(B03Tests.Teil(f, "TERM"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   B03Tests.Teil(f, "ADRESSE").Value = "0002A5"
                   For Each feld In {"E01=3", "E02=4", "E03=5", "E04=2"}
                       B03Tests.Teil(f, feld.Split("="c)(0)).Value = feld.Split("="c)(1)
                   Next
                   Taste(B03Tests.Teil(f, "E04"), Keys.Return)
               End Sub)
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Dim zeile As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT FORMEL, ERG FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND ADRESSE = ?", "B09T", "0002A5")
        Assert.Equal(3, CInt(zeile.Rows(0)("FORMEL")))
        Assert.Equal(12D, CDec(zeile.Rows(0)("ERG")))
    End Sub

    ' KABME310 with sheet 02 open on position 01.0010 (project B09T as Aufmass leaves it).
    Private Shared Function Erfassung() As B03Tests.Lauf
        Aufmass("NK2_RUND=F")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABME310"))
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   B03Tests.Teil(f, "BLATT").Value = "02"
                   Taste(B03Tests.Teil(f, "BLATT"), Keys.Return)
               End Sub)
        l.Dann(Sub()
                   Dim oz = CType(B03Tests.Teil(l.Offen("KABME310"), "OZANZ"), UltraGrid)
                   oz.ActiveRow = oz.Rows.Cast(Of UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value) = Position)
               End Sub)
        Return l
    End Function

    ' A term typed with a decimal point and saved with a click on F8 (the click takes the focus from
    ' TERM) is computed with the point as the decimal comma, as Enter does: 2.5*4 gives 10.
    <Fact>
    Public Sub Term_with_a_point_saved_by_a_click_on_F8_takes_the_point_as_comma()
        Dim l = Erfassung()
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   B03Tests.Teil(f, "ADRESSE").Value = "0003A1"
                   Verlasse(f, "TERM", "2.5*4")
                   Klick(f, "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Equal(10D, CDec(B03Tests.Abfrage(CnnKAIBS, "SELECT ERG FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND ADRESSE = ?", "B09T", "0003A1").Rows(0)(0)))
    End Sub

    ' A variable value above the field's maximum (E01 999999, E02 to E04 999) brings that one
    ' message and empties the field; its places before the comma are not checked as well.
    <Fact>
    Public Sub Variable_value_above_its_maximum_brings_one_message()
        Dim l = Erfassung()
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   For Each feld In {"E01 1234567,5", "E02 1234,5", "E03 1234,5", "E04 1234,5"}
                       Verlasse(f, feld.Split(" "c)(0), feld.Split(" "c)(1))
                   Next
               End Sub)
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Equal(4, l.Meldungen.Where(Function(m) m.Contains("zu großen Werte")).Count)
        Assert.DoesNotContain(l.Meldungen, Function(m) m.Contains("Vorkommastellen"))
    End Sub

    ' KABME310's Optionen > Formel 91 > "2-zeilig" chosen again while it is ticked keeps the term
    ' field two lines high, as the first choice made it.
    <Fact>
    Public Sub Term_field_keeps_its_height_when_its_line_count_is_chosen_again()
        Dim l As New B03Tests.Lauf
        Dim hoehen As New List(Of Integer)
        Menue(l, "tsm_F91_2")
        l.Dann(Sub()
                   hoehen.Add(CType(B03Tests.Teil(l.Offen("KABME310"), "TERM"), Control).Height)
                   Klick(l.Offen("KABME310"), "tsm_F91_2")
                   hoehen.Add(CType(B03Tests.Teil(l.Offen("KABME310"), "TERM"), Control).Height)
                   Klick(l.Offen("KABME310"), "tsm_F91_1")
               End Sub)
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Equal({50, 50}, hoehen)
    End Sub

    ' KABME310's DA11 import (Funktionen > Import DA11) passes over a blank line of the file, as
    ' after its sheet end, without asking about an unknown record type.
    <Fact>
    Public Sub DA11_import_passes_over_blank_lines()
        Dim datei As String = IO.Path.Combine(IO.Path.GetTempPath(), "B09T_DA11.txt")
        IO.File.WriteAllLines(datei, {"99", ""})
        Dim l As New B03Tests.Lauf
        Menue(l, "tsm_IMPORT_DA11")
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABME310")
                   B03Tests.Teil(f, "DA11_EIN").Value = datei
                   B03Tests.Teil(f, "DA11_BNR").Value = "02"
                   Klick(f, "DA11_OK")
               End Sub)
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Es wurden '0' Datensätze eingelesen."))
        Assert.DoesNotContain(l.Meldungen, Function(m) m.Contains("Unbekannte Datenart"))
    End Sub

    ' KABTA315 from KABME310's menu on a project with five stage levels whose position follows its
    ' level-5 stage directly: the positions are shown as a tree, with the missing levels filled
    ' in, not as the flat list.
    <Fact>
    Public Sub Tabular_take_off_shows_a_position_right_after_a_level_5_stage_in_the_tree()
        Dim l As New B03Tests.Lauf
        Dim quelle As Object = Nothing
        Menue(l, "tsm_KABTA315", "05")
        For Each befehl In {"UPDATE KABPRO SET OZ_S5_STELLEN = 2, OZ_S4_STELLEN = 2, OZ_S3_STELLEN = 2, OZ_S2_STELLEN = 2 WHERE FIRMA = 1 AND NUMMER = 'B09T'", "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B09T'",
                            "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT) VALUES (1, 'B09T', '  1:   :   :   :   :        :   ', 'T', 'Los')",
                            "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT) VALUES (1, 'B09T', '  1:  2:  3:  4:  5:      10:   ', 'F', 'Mauerwerk')"}
            B03Tests.Abfrage(CnnKAIBS, befehl)
        Next
        l.Dann(Sub()
                   quelle = CType(B03Tests.Teil(l.Offen("KABTA315"), "OZANZ"), UltraGrid).DataSource
                   l.Offen("KABTA315").Close()
               End Sub)
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Assert.IsType(Of DataSet)(quelle)
    End Sub

    ' KABTM305's conversion (Funktionen > tsm_KONV, answered OK) sums the take-off lines of each
    ' sheet and position into the partial quantities: the last of them, sheet 03 with 2*3,5 typed
    ' in KABME310, gets its quantity 7 as well.
    <Fact>
    Public Sub Partial_quantity_conversion_writes_the_last_sheets_quantity()
        Aufmass("NK2_RUND=F")
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABKTM WHERE FIRMA = 1 AND PROJEKT = 'B09T'")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B09T"
                   Klick(l.Haupt, "F4")
               End Sub)
        Erfasse(l, "03", "01.0010 0001A1 2*3,5")
        B10Tests.Preis(l, "1", "10", 10D)
        l.Dann(Sub() Klick(l.Haupt, "tsm_KABTM305"))
        l.Dann(Sub() Klick(l.Offen("KABTM305"), "tsm_KONV"))
        l.Dann(Sub() l.Offen("KABTM305").Close())
        l.Starte("KABPR111")
        Dim satz As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT NEU FROM KABKTM WHERE FIRMA = 1 AND PROJEKT = ? AND BLATT = ?", "B09T", "003")
        Assert.Equal(1, satz.Rows.Count)
        Assert.Equal(7D, CDec(satz.Rows(0)(0)))
    End Sub

    ' KABTA315 as above with the start address 0001A9 and a term too long for one line (41 ones
    ' added): F8 writes it as three linked lines 0001A9, 0001B0 and 0001B1, and the middle one
    ' points back to 0001A9.
    <Fact>
    Public Sub Tabular_take_off_links_the_middle_line_of_a_long_term_back_across_the_letter()
        Dim l As New B03Tests.Lauf
        Tabelle(l)
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KABTA315"), "START_ADR").Value = "0001A9"
                   CType(B03Tests.Teil(l.Offen("KABTA315"), "MEEIN"), UltraGrid).Rows(0).Cells("EIN").Value = String.Join("+", Enumerable.Repeat("1", 41))
                   Klick(l.Offen("KABTA315"), "F8")
               End Sub)
        l.Dann(Sub() l.Offen("KABME310").Close())
        l.Starte("KABPR111")
        Dim zeilen As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT ADRESSE, ADRVOR, ADRNAE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = ? AND BLATT = ? ORDER BY ADRESSE", "B09T", "05")
        Assert.Equal({"0001A9  0001B0", "0001B0 0001A9 0001B1", "0001B1 0001B0 "}, zeilen.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(w) GL.GLModule.iBSStr(w).Trim))).ToArray)
    End Sub

End Class
