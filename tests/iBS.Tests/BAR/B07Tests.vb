' xUnit tests that run the BAR costing screens and routines against the ODBC sample database and
' check the rows they write or the values they show. Each test first deletes and reseeds the rows
' of its own project number through Sql or Projekt. It then either sets BAR_Global's company and
' project and calls a private routine by reflection on a constructed form or shared type, or
' queues steps on a B03Tests.Lauf. The Lauf steps run once Starte opens KABPR111, make the project
' current and open screens from its menus. Menue, Unter, Drucke, Uebernahme, Preisspiegel and
' Gebote bundle these step sequences, and Klicke and Taste feed mouse and key input into grids.
' The tests share database rows keyed by project number, static globals such as PROJEKT_NR,
' PROJEKT_REF and TMPDIR, and per-run temp folders, so each resets what it reads before it runs
' and reads its output files before the run ends.
Imports System.Data.Odbc
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' BAR chunk B07: the other costing screens, on the sample database.
Public Class B07Tests

    ''' <summary>
    ''' ODBC connection string for the costing database. The tests' own seeding and queries use it,
    ''' and so do the screens under test, which get it through their connection field or
    ''' AppVariable.cnnStrgKAIBS. The rows seeded here are therefore the rows the screens read and
    ''' write.
    ''' </summary>
    Private Const CnnKAIBS As String = "uid=KAIBS;dsn=KAIBS;pwd=ibs"
    ''' <summary>
    ''' Binding flags for private, protected and shared members such as L_KABMED, dtEX or
    ''' Control.WndProc. A GetMethod or GetField lookup without NonPublic returns Nothing for these,
    ''' and the Invoke or GetValue that follows then throws a NullReferenceException instead of
    ''' running the member.
    ''' </summary>
    Private Const Alle As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    ''' <summary>
    ''' Runs one statement with positional parameters. ODBC binds parameters by position to the ?
    ''' markers, so the names only need to be unique, and werte must follow the order of the
    ''' markers. A statement without markers is called with no values. Callers reuse one command for
    ''' several statements, so the list is cleared first to keep an earlier statement's values from
    ''' being bound again.
    ''' </summary>
    Private Shared Sub Sql(ByVal cmd As OdbcCommand, ByVal text As String, ParamArray werte() As Object)
        cmd.CommandText = text
        cmd.Parameters.Clear()
        For Each wert As Object In werte
            ' Each name is built from the count at that moment: the first value becomes P0, the
            ' second P1, and so on.
            cmd.Parameters.AddWithValue("P" & cmd.Parameters.Count, wert)
        Next
        cmd.ExecuteNonQuery()
    End Sub

    ' KABNR220 (numbering and recalculation, from KAL265's L_NR) L_KABMED: a position's quantity
    ' is the sum of ERG of its measurement lines (MKZ 3) on the project's active sheets; lines
    ' marked H or * and lines of inactive sheets do not count.
    <Fact>
    Public Sub Recalculation_takes_the_quantity_from_the_active_measurement_sheets()
        ' Seeding uses its own connection, which is closed when the Using ends and before the
        ' screen runs. The form later opens a second connection of its own.
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            ' Both tables are emptied for the test project first. A rerun then starts from the
            ' same rows, and the sum sees only the six lines inserted below.
            Sql(cmd, "DELETE FROM KABMEK WHERE FIRMA = 1 AND PROJEKT = 'B07T'")
            Sql(cmd, "DELETE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = 'B07T'")
            ' Sheet 1 is active (AKTIV_KZ 'T') and sheet 2 is not, so a line placed on sheet 2
            ' tests that inactive sheets are left out.
            Sql(cmd, "INSERT INTO KABMEK (FIRMA, PROJEKT, BLATT, TEXT_01, AKTIV_KZ) VALUES (1, 'B07T', '1', 'aktiv', 'T')")
            Sql(cmd, "INSERT INTO KABMEK (FIRMA, PROJEKT, BLATT, TEXT_01, AKTIV_KZ) VALUES (1, 'B07T', '2', 'alt', 'F')")
            ' Each array holds ADRESSE, BLATT, MKZ, KZ and ERG, in the order of the ? markers
            ' below. Only the first two lines qualify: 5 + 2,5 = 7,5. The H and * lines (100
            ' each), the line on inactive sheet 2 (50) and the MKZ 1 line (30) would each move the
            ' result far from 7,5 if they were counted.
            For Each z As Object() In {New Object() {"0001A1", 1, 3, "", 5D}, New Object() {"0002A1", 1, 3, "", 2.5D},
                                      New Object() {"0003A1", 1, 3, "H", 100D}, New Object() {"0004A1", 1, 3, "*", 100D},
                                      New Object() {"0005A1", 2, 3, "", 50D}, New Object() {"0006A1", 1, 1, "", 30D}}
                Sql(cmd, "INSERT INTO KABMED (FIRMA, PROJEKT, ADRESSE, OZ, BLATT, MKZ, KZ, ERG) VALUES (1, 'B07T', ?, '01.0010', ?, ?, ?, ?)", z)
            Next
        End Using
        ' The BAR assembly is found through a public type, and BAR_Global and KABNR220 are then
        ' reached by name through reflection.
        Dim teil As Assembly = GetType(BAR.KABRK300).Assembly
        Dim glob As Type = teil.GetType("BAR.BAR_Global")
        ' The shared company and project fields are set to the seeded FIRMA 1 and project B07T.
        ' Being static, they stay set for the later tests in the same process until one of them
        ' sets them again.
        glob.GetField("PR_FIRMA", Alle).SetValue(Nothing, 1)
        glob.GetField("PROJEKT_NR", Alle).SetValue(Nothing, "B07T")

        Dim kabnr220 As Type = teil.GetType("BAR.KABNR220")
        ' The form is only constructed and never shown, so its Load does not run. The test does by
        ' hand what the call needs: it gives the private connection cnnPGMKAIBS the connection
        ' string and opens it before calling L_KABMED.
        Using frm As Form = CType(Activator.CreateInstance(kabnr220), Form)
            Dim cnn As OdbcConnection = CType(kabnr220.GetField("cnnPGMKAIBS", Alle).GetValue(frm), OdbcConnection)
            cnn.ConnectionString = CnnKAIBS
            cnn.Open()
            ' The second argument is the result slot. args(1) is read after the call, so the
            ' quantity comes back through a ByRef parameter, which MethodInfo.Invoke copies back
            ' into the array. The start value -1 makes an untouched slot fail the assert.
            Dim args() As Object = {"01.0010", -1D}
            kabnr220.GetMethod("L_KABMED", Alle).Invoke(frm, args)
            cnn.Close()
            Assert.Equal(7.5D, CDec(args(1)))
        End Using
    End Sub

    ' KABZG220 (surcharges) L_GLEICH, run when "gleich" is ticked: the factor goes to all cost
    ' types of the project in KABKOA; for BGK the rows with BGK_AUS = 'T' stay at 1, and so do the
    ' surcharge-free cost types named in the options.
    <Fact>
    Public Sub Surcharge_factor_goes_to_the_project_but_not_to_excluded_or_surcharge_free_types()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            ' Both projects are cleared. B07Y is a second project whose row must keep its 1,05,
            ' which shows that the factor reaches only the current project B07Z.
            Sql(cmd, "DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT IN ('B07Z', 'B07Y')")
            ' Each array holds PROJEKT, NUMMER and BGK_AUS. Every row starts at BGK 1,05, so any
            ' row that is rewritten, either to the new factor or to 1, ends with a different
            ' value.
            For Each z As Object() In {New Object() {"B07Z", "100", "F"}, New Object() {"B07Z", "200", "T"},
                                      New Object() {"B07Z", "900", "F"}, New Object() {"B07Y", "100", "F"}}
                Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, KAART, BGK_AUS, BGK) VALUES (1, ?, '1', ?, 'L', ?, 1.05)", z)
            Next
        End Using
        Dim teil As Assembly = GetType(BAR.KABRK300).Assembly
        Dim glob As Type = teil.GetType("BAR.BAR_Global")
        glob.GetField("PR_FIRMA", Alle).SetValue(Nothing, 1)
        glob.GetField("PROJEKT_NR", Alle).SetValue(Nothing, "B07Z")

        Dim kabzg220 As Type = teil.GetType("BAR.KABZG220")
        Using frm As Form = CType(Activator.CreateInstance(kabzg220), Form)
            ' Cost type 900 is entered as the surcharge-free type in this option item's text. Its
            ' row must end at 1 although its BGK_AUS is 'F', while type 100 with the same flag
            ' takes the factor.
            CType(kabzg220.GetProperty("tst_ZFREI_01", Alle).GetValue(frm), ToolStripItem).Text = "900"
            Dim cnn As OdbcConnection = CType(kabzg220.GetField("cnnPGMKAIBS", Alle).GetValue(frm), OdbcConnection)
            cnn.ConnectionString = CnnKAIBS
            cnn.Open()
            ' The arguments are the surcharge column and the factor. Expected result: 100 takes
            ' 1,15; 200 (BGK_AUS 'T') and 900 (surcharge-free) go to 1,00; B07Y/100 keeps 1,05.
            kabzg220.GetMethod("L_GLEICH", Alle).Invoke(frm, New Object() {"BGK", 1.15D})
            cnn.Close()
        End Using

        ' ORDER BY PROJEKT DESC puts B07Z before B07Y, and NUMMER orders the rows within each
        ' project, which fixes the order of the compared array.
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("SELECT PROJEKT, NUMMER, BGK FROM KABKOA WHERE FIRMA = 1 AND PROJEKT IN ('B07Z', 'B07Y') ORDER BY PROJEKT DESC, NUMMER", cnn)
            cnn.Open()
            Dim bgk As New List(Of String)
            Using rd As OdbcDataReader = cmd.ExecuteReader()
                While rd.Read()
                    ' Formatting with the invariant culture and two decimals makes the comparison
                    ' independent of the machine's decimal separator and of the number of decimals
                    ' the column returns.
                    bgk.Add(rd.GetString(0) & "/" & rd.GetString(1) & "=" & CDec(rd(2)).ToString("0.00", Globalization.CultureInfo.InvariantCulture))
                End While
            End Using
            Assert.Equal({"B07Z/100=1.15", "B07Z/200=1.00", "B07Z/900=1.00", "B07Y/100=1.05"}, bgk.ToArray)
        End Using
    End Sub

    ' KAS210_KOPIERE_TL (KABEX215's import and KABEN220 copy a position's sub-items with it): with
    ' a factor other than 0 or 1 each copied sub-item's formula is scaled, "3*4=12,0000 m" by 2
    ' becoming "2*(3*4)=24,0000 m" with FAK 24; the source stays as it was.
    <Fact>
    Public Sub Copying_sub_items_with_a_factor_scales_their_formula()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            ' The source project B07Q and the target project B07R are both cleared, so the reader
            ' below sees exactly the source row and its one copy.
            Sql(cmd, "DELETE FROM KABTL WHERE FIRMA = 1 AND PROJEKT IN ('B07Q', 'B07R')")
            ' The source sub-item's formula text RAF uses a comma as decimal separator, and its
            ' FAK 12 equals the formula's result 3*4.
            Sql(cmd, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, ME, RAF, FAK) VALUES (1, 'B07Q', '01.0010', 1, 'Schalung', 'm', '3*4=12,0000 m', 12)")
        End Using
        Dim teil As Assembly = GetType(BAR.KABRK300).Assembly
        ' The copy is invoked as a shared method with no form instance, so no form connection
        ' field is set. The connection string goes into AppVariable.cnnStrgKAIBS for it instead.
        BAR.AppVariable.cnnStrgKAIBS = CnnKAIBS
        Dim glob As Type = teil.GetType("BAR.BAR_Global")
        glob.GetField("PR_FIRMA", Alle).SetValue(Nothing, 1)
        ' PROJEKT_NR is set to the target project B07R.
        glob.GetField("PROJEKT_NR", Alle).SetValue(Nothing, "B07R")

        ' The arguments are source project and position, target project and position, the factor
        ' as the text "2", and two flags passed as True and False. With factor 2, FAK 12 becomes
        ' 24 and the formula is wrapped as 2*(3*4).
        teil.GetType("BAR.KAS210").GetMethod("KAS210_KOPIERE_TL", Alle).Invoke(Nothing, New Object() {"B07Q", "01.0010", "B07R", "02.0020", "2", True, False})

        ' ORDER BY PROJEKT returns B07Q before B07R, so the first read is the untouched source and
        ' the second is the copy.
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("SELECT PROJEKT, OZ, RAF, FAK FROM KABTL WHERE FIRMA = 1 AND PROJEKT IN ('B07Q', 'B07R') ORDER BY PROJEKT", cnn)
            cnn.Open()
            Using rd As OdbcDataReader = cmd.ExecuteReader()
                Assert.True(rd.Read())
                Assert.Equal("3*4=12,0000 m", rd.GetString(2))
                Assert.True(rd.Read())
                Assert.Equal("02.0020", rd.GetString(1))
                ' Commas become points, so the check holds whichever separator the copy writes its
                ' result with: the source's "12,0000" is expected as "24.0000" here.
                Assert.Equal("2*(3*4)=24.0000 m", rd.GetString(2).Replace(",", "."))
                Assert.Equal(24D, CDec(rd(3)))
            End Using
        End Using
    End Sub

    ' KABKR215 copies the current project's sub-items into a position of another project: the
    ' copies are numbered after the sub-items that the target position already holds.
    <Fact>
    Public Sub Copying_sub_items_into_another_project_numbers_them_after_the_targets()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            ' Target position 02.0020 of B07R already holds sub-item 1 (Beton). The copy from B07Q
            ' must therefore take the next number, 2, instead of colliding with NR 1.
            Sql(cmd, "DELETE FROM KABTL WHERE FIRMA = 1 AND PROJEKT IN ('B07Q', 'B07R')")
            Sql(cmd, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ) VALUES (1, 'B07Q', '01.0010', 1, 'Schalung')")
            Sql(cmd, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ) VALUES (1, 'B07R', '02.0020', 1, 'Beton')")
        End Using
        Dim teil As Assembly = GetType(BAR.KABRK300).Assembly
        BAR.AppVariable.cnnStrgKAIBS = CnnKAIBS
        Dim glob As Type = teil.GetType("BAR.BAR_Global")
        glob.GetField("PR_FIRMA", Alle).SetValue(Nothing, 1)
        ' Here the current project is the source, B07Q.
        glob.GetField("PROJEKT_NR", Alle).SetValue(Nothing, "B07Q")
        GL.iBSVariable.GLDLLVar.AufrufAusDienst = True ' a failed save goes to the log, not to a dialog

        ' Same shared copy routine, but with an empty factor, so no formula is scaled and only the
        ' numbering is checked.
        teil.GetType("BAR.KAS210").GetMethod("KAS210_KOPIERE_TL", Alle).Invoke(Nothing, New Object() {"B07Q", "01.0010", "B07R", "02.0020", "", True, False})

        Dim dt As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT NR, BEZ FROM KABTL WHERE FIRMA = 1 AND PROJEKT = 'B07R' ORDER BY NR")
        ' Rows are ordered by NR: the existing 1 Beton stays where it is, and the copy of Schalung
        ' follows as 2.
        Assert.Equal({"1 Beton", "2 Schalung"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("NR")) & " " & CStr(r("BEZ"))).ToArray)
    End Sub

    ' KABNR220's recalculation resolves a formula's variables through KAS210.FOVAR: each name takes
    ' its own value, also where it begins a longer name ("L*L1" with L 2 and L1 3 gives 6).
    <Fact>
    Public Sub Recalculation_replaces_each_variable_by_its_whole_name()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM KABPOV WHERE FIRMA = 1 AND PROJEKT = 'B07F'")
            ' Two variables whose names overlap, L and L1. A plain text replacement of L first
            ' would turn L*L1 into 2*21 = 42; taking whole names gives 2*3 = 6.
            Sql(cmd, "INSERT INTO KABPOV (FIRMA, PROJEKT, OZ, NUMMER, WERT) VALUES (1, 'B07F', '01.0010', 'L', 2), (1, 'B07F', '01.0010', 'L1', 3)")
        End Using
        Dim teil As Assembly = GetType(BAR.KABRK300).Assembly
        BAR.AppVariable.cnnStrgKAIBS = CnnKAIBS
        Dim glob As Type = teil.GetType("BAR.BAR_Global")
        glob.GetField("PR_FIRMA", Alle).SetValue(Nothing, 1)
        glob.GetField("PROJEKT_NR", Alle).SetValue(Nothing, "B07F")

        Dim kabnr220 As Type = teil.GetType("BAR.KABNR220")
        Using frm As Form = CType(Activator.CreateInstance(kabnr220), Form)
            ' The arguments are position, formula and the result slot. The slot is read back after
            ' Invoke as a ByRef output, and its start value 0 differs from the expected 6.
            Dim args() As Object = {"01.0010", "L*L1", 0D}
            kabnr220.GetMethod("L_FOVAR", Alle).Invoke(frm, args)
            Assert.Equal(6D, CDec(args(2)))
        End Using
    End Sub

    ' A project of its own for the screens opened from KABPR111: a title and two positions of the
    ' project's position type 1, as KAS113 writes them (SCHUETTELN 0) (without positions the costing screens close
    ' at once).
    Private Shared Sub Projekt(ByVal nr As String)
        ' All three tables are emptied for the project number first. Every test that calls this
        ' therefore starts from the same project row, position type and three KABPOS rows,
        ' whatever an earlier run left behind.
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            ' Each entry holds a table and its key condition. KABPRO keys the project by NUMMER,
            ' the other two tables by PROJEKT, and the single ? takes nr.
            For Each t As String In {"KABPRO WHERE FIRMA = 1 AND NUMMER = ?", "KABPOS WHERE FIRMA = 1 AND PROJEKT = ?", "KABPOA WHERE FIRMA = 1 AND PROJEKT = ?"}
                Sql(cmd, "DELETE FROM " & t, nr)
            Next
            ' The project row, with status 'A'.
            Sql(cmd, "INSERT INTO KABPRO (FIRMA, NUMMER, KUERZEL, STATUS, KUBEZ1) VALUES (1, ?, 'TEST', 'A', 'Testbau')", nr)
            ' Position type 1 with NEP 'F', the type that both positions name in POSART '1'. Tests
            ' that need a unit-price-only type add type 2 with NEP 'T' themselves.
            Sql(cmd, "INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NEP) VALUES (1, ?, 1, 'N', 'Normalposition', 'F')", nr)
            ' Each array holds PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE, EP_KAL and POSART. The OZ
            ' has colon-separated fixed-width fields, with the position number right-aligned in
            ' the sixth, so tests find position 10 by the ending "10:   ". The title row (KZ_STUFE
            ' 'T') leaves that field blank and has no POSART. At these values the totals are 12,5
            ' x 80 = 1.000 and 3 x 40 = 120, but GP_KAL itself is not written here.
            For Each z As Object() In {New Object() {nr, "   :   :   :   :  1:        :   ", "T", "Rohbau", 0D, 0D, DBNull.Value},
                                      New Object() {nr, "   :   :   :   :  1:      10:   ", "F", "Beton", 12.5D, 80D, "1"},
                                      New Object() {nr, "   :   :   :   :  1:      20:   ", "F", "Schalung", 3D, 40D, "1"}}
                Sql(cmd, "INSERT INTO KABPOS (FIRMA, PROJEKT, OZ, KZ_STUFE, TEXT, LV_MENGE, VA_MENGE, EP_KAL, EP_ZIEL, POSART, SCHUETTELN) VALUES (1, ?, ?, ?, ?, ?, 0, ?, 0, ?, 0)", z)
            Next
        End Using
    End Sub

    ' A screen of KABPR111's program menu, opened as the program opens it for the project made
    ' current with F4; schritte runs on the open screen, which is closed after it.
    Private Shared Function Menue(ByVal nr As String, ByVal maske As String, ByVal schritte As Action(Of B03Tests.Lauf, Form)) As B03Tests.Lauf
        ' Steps are queued with Dann and run in order once Starte opens KABPR111. That is why they
        ' reach the main form through l.Haupt and the opened screen through l.Offen, and why
        ' locals they set are read only after the run.
        Dim l As New B03Tests.Lauf
        ' Typing the project number and pressing F4 makes that project current, as a user would.
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = nr)
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "F4").PerformClick())
        ' The screen is opened through its menu item tsm_<maske> on the main form.
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_" & maske), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   ' l.Offen can return Nothing, for instance when a screen closes itself on
                   ' opening; the Finally below then skips the close.
                   Dim f As Form = l.Offen(maske)
                   Try
                       schritte(l, f)
                   Finally
                       ' Closing in Finally means a step that throws still closes the screen.
                       If f IsNot Nothing AndAlso Not f.IsDisposed Then f.Close()
                   End Try
               End Sub)
        l.Starte("KABPR111")
        ' The run is returned so that tests can check its messages (Meldungen) after it has ended.
        Return l
    End Function

    ''' <summary>
    ''' Finds the first row whose cell in spalte, trimmed, equals text, so a padded cell value still
    ''' matches. First throws when no row matches, which stops the step at the lookup instead of at
    ''' a later edit.
    ''' </summary>
    Private Shared Function Zeile(ByVal grid As Infragistics.Win.UltraWinGrid.UltraGrid, ByVal spalte As String, ByVal text As String) As Infragistics.Win.UltraWinGrid.UltraGridRow
        Return grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells(spalte).Value).Trim = text)
    End Function

    ' KABSK210 (210 Schnellkalkulation) lists the project's positions; a target price typed into
    ' EPZI is stored in KABPOS (EP_ZIEL, marked A) with the line total GP_KAL, and the project
    ' total follows. A PDF export then leaves the list with its long texts.
    <Fact>
    Public Sub Fixed_prices_store_the_target_price_and_line_total()
        ' A fresh B07S project. Beton's long text LANG is set so the export below can be checked
        ' to leave it in the grid.
        Projekt("B07S")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "UPDATE KABPOS SET LANG = 'Langtext Beton' WHERE FIRMA = 1 AND PROJEKT = 'B07S' AND TEXT = 'Beton'")
        End Using
        ' The start values -1 and Nothing only change if the step ran, since the assertions come
        ' after the run.
        Dim zeilen As Integer = -1
        Dim gesamt As String = Nothing, langtext As String = Nothing
        Menue("B07S", "KABSK210", Sub(l, f)
                                      Dim grid = CType(B03Tests.Teil(f, "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                                      zeilen = grid.Rows.Count
                                      ' Beton's target price cell EPZI is made the active cell
                                      ' before its value is set.
                                      Dim zelle = Zeile(grid, "KURZ", "Beton").Cells("EPZI")
                                      grid.ActiveCell = zelle
                                      ' The value is set directly, and the grid then enters and
                                      ' leaves edit mode, so the value passes through the grid's
                                      ' edit cycle as if it had been typed and left.
                                      zelle.Value = "90,00"
                                      grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                                      grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                                      ' The total is read after the edit, so it must already
                                      ' include 90 x 12,5 = 1.125,00.
                                      gesamt = CStr(B03Tests.Teil(f, "GESAMT_B").Value)
                                      ' PDF is chosen, Excel is unchecked, and the export item
                                      ' tsm_EXCEL is clicked. Afterwards the Beton row is looked
                                      ' up again and its LTEX read.
                                      CType(B03Tests.Teil(f, "tsm_EXART_PDF"), ToolStripMenuItem).Checked = True
                                      CType(B03Tests.Teil(f, "tsm_EXART_EXCEL"), ToolStripMenuItem).Checked = False
                                      CType(B03Tests.Teil(f, "tsm_EXCEL"), ToolStripMenuItem).PerformClick()
                                      langtext = CStr(Zeile(CType(B03Tests.Teil(f, "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid), "KURZ", "Beton").Cells("LTEX").Value)
                                  End Sub)
        ' Two rows, one for each position of the project.
        Assert.Equal(2, zeilen)
        Assert.Equal("Langtext Beton", langtext)
        Dim dt As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT EP_ZIEL, KZ_ZIEL, GP_KAL FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B07S' AND TEXT = 'Beton'")
        ' Stored are the target price 90, marked 'A' in KZ_ZIEL, and the line total 90 x 12,5 =
        ' 1.125.
        Assert.Equal(90D, CDec(dt.Rows(0)("EP_ZIEL")))
        Assert.Equal("A", CStr(dt.Rows(0)("KZ_ZIEL")).Trim)
        Assert.Equal(1125D, CDec(dt.Rows(0)("GP_KAL")))
        ' German number format with a point as thousands separator; StartsWith leaves room for
        ' text after the number.
        Assert.StartsWith("1.125,00", gesamt)
    End Sub

    ' KABVA220 (quantity editing) lists the project's positions; a noted quantity typed into VAME
    ' is stored as VA_MENGE, and the row shows its difference to the bill's quantity.
    <Fact>
    Public Sub Quantity_editing_stores_the_noted_quantity_and_shows_the_difference()
        Projekt("B07V")
        Dim dife As String = Nothing
        Menue("B07V", "KABVA220", Sub(l, f)
                                      Dim grid = CType(B03Tests.Teil(f, "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                                      ' Position 10 is found by the end of its OZ, here in the
                                      ' grid's OZ__ column.
                                      Dim zeile = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("OZ__").Value).EndsWith("10:   "))
                                      grid.ActiveCell = zeile.Cells("VAME")
                                      ' Noted quantity 15 against the bill's 12,5: the difference
                                      ' is 2,500, shown with three decimals and a comma.
                                      zeile.Cells("VAME").Value = "15"
                                      grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                                      grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                                      dife = CStr(zeile.Cells("DIFE").Value)
                                  End Sub)
        ' VA_MENGE is read from the database after the run, which shows that the edit was saved
        ' and not only displayed.
        Assert.Equal(15D, CDec(B03Tests.Abfrage(CnnKAIBS, "SELECT VA_MENGE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B07V' AND TEXT = 'Beton'").Rows(0)(0)))
        Assert.Equal("2,500", dife)
    End Sub

    ' KABKK213 (213 Kurzkalkulation) shows a column per cost type 1 to 9 of the project's group A;
    ' hours typed into the wage column (KA01) of a position become its cost element (KABEKT) for
    ' sub-item 1 under that cost type.
    <Fact>
    Public Sub Short_costing_stores_the_hours_as_the_positions_cost_element()
        Projekt("B07K")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            ' Cost types and cost elements of B07K are cleared. Group A then gets wage type 1
            ' (KAART L, ML 45) and material type 2 (KAART M, BFAK 1,1).
            Sql(cmd, "DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B07K'")
            Sql(cmd, "DELETE FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B07K'")
            Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, BGK_AUS, ML, BFAK) VALUES (1, 'B07K', 'A', '1', 'Lohn', 'Lohn', 'L', 'F', 45, 1)")
            Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, BGK_AUS, ML, BFAK) VALUES (1, 'B07K', 'A', '2', 'Stoffe', 'Stoffe', 'M', 'F', 0, 1.1)")
        End Using
        Menue("B07K", "KABKK213", Sub(l, f)
                                      Dim grid = CType(B03Tests.Teil(f, "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                                      ' In this screen the grid's OZ column is named OZ; position
                                      ' 10 is again found by the end of its OZ.
                                      Dim zeile = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value).EndsWith("10:   "))
                                      grid.ActiveCell = zeile.Cells("KA01")
                                      ' 2,5 hours go into KA01, the column of cost type 1.
                                      zeile.Cells("KA01").Value = "2,5"
                                      grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                                      grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                                  End Sub)
        Dim dt As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT TL, NR, KA, STD, KOS FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B07K' AND OZ = '   :   :   :   :  1:      10:   '")
        ' Exactly one element: sub-item TL 1, NR 1, cost type 1.
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("1/1/1", String.Join("/", CInt(dt.Rows(0)("TL")), CInt(dt.Rows(0)("NR")), CStr(dt.Rows(0)("KA")).Trim))
        Assert.Equal(2.5D, CDec(dt.Rows(0)("STD")))
    End Sub

    ' KABKK213: hours typed into a position's wage column give it a new unit price (EP_KAL), and
    ' its stored total (GP_KAL) follows at the position's quantity: 2 h at ML 45 on 12,5.
    <Fact>
    Public Sub Short_costing_stores_the_positions_new_price_and_total()
        ' Projekt rebuilds B07S, so rows left by the quick costing test under the same number are
        ' gone. Only wage type 1 at ML 45 is given.
        Projekt("B07S")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B07S'")
            Sql(cmd, "DELETE FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B07S'")
            Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, BGK_AUS, ML, BFAK) VALUES (1, 'B07S', 'A', '1', 'Lohn', 'Lohn', 'L', 'F', 45, 1)")
        End Using
        Menue("B07S", "KABKK213", Sub(l, f)
                                      Dim grid = CType(B03Tests.Teil(f, "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                                      Dim z = Zeile(grid, "KURZ", "Beton")
                                      grid.ActiveCell = z.Cells("KA01")
                                      ' 2 hours give EP 2 x 45 = 90,00 and GP 90 x 12,5 =
                                      ' 1.125,00.
                                      z.Cells("KA01").Value = "2"
                                      grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                                      grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                                  End Sub)
        Dim dt As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT EP_KAL, GP_KAL FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B07S' AND TEXT = 'Beton'")
        ' Both stored values are formatted with the invariant culture and two decimals and joined
        ' by a slash.
        Assert.Equal("90.00/1125.00", CDec(dt.Rows(0)(0)).ToString("0.00", Globalization.CultureInfo.InvariantCulture) & "/" & CDec(dt.Rows(0)(1)).ToString("0.00", Globalization.CultureInfo.InvariantCulture))
    End Sub

    ' KABKK213: after a text search that finds nothing, switching a column off ("Spalten
    ' deaktivieren") rebinds the empty list without an exception.
    <Fact>
    Public Sub Short_costing_switches_a_column_off_after_a_search_without_hits()
        ' An empty string here means no exception was caught.
        Dim fehler As String = ""
        ' B0708 is the sample database's project; nothing is seeded or changed for this test.
        Dim l = Menue("B0708", "KABKK213", Sub(lauf, f)
                                               ' The search text Ziegel must find no position, as
                                               ' the assert on the message shows, so the list is
                                               ' empty when the column switch runs.
                                               B03Tests.Teil(f, "SUEIN").Value = "Ziegel"
                                               B03Tests.Teil(f, "B_SUCH").PerformClick()
                                               Try
                                                   ' tsm_SP2 switches a column off. An exception from
                                                   ' it is caught and its message kept, so the assert
                                                   ' reports it instead of the step breaking off.
                                                   CType(B03Tests.Teil(f, "tsm_SP2"), ToolStripItem).PerformClick()
                                               Catch ex As Exception
                                                   fehler = ex.Message
                                               End Try
                                           End Sub)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Keine Positionen mit dem Text"))
        Assert.Equal("", fehler)
    End Sub

    ' KABKK213: a column defined anew through "Spalten neu definieren" takes its cost type's rate:
    ' the hours column 1 set to wage 100 prices 0,8 h at ML 40 x BFAK 1,25, column 2 set to
    ' material 200 prices 70 at BFAK 1,10; the position's EP is 40,00 + 77,00.
    <Fact>
    Public Sub Short_costing_prices_columns_defined_anew_at_their_cost_types_rates()
        Projekt("B07D")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B07D'")
            Sql(cmd, "DELETE FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B07D'")
            ' Two cost types in one statement: wage 100 (ART S, ML 40, BFAK 1,25) and material 200
            ' (ART B, BFAK 1,1).
            Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, ML, BFAK) VALUES (1, 'B07D', 'A', '100', 'Lohn', 'Lohn', 'L', 'S', 'F', 40, 1.25), (1, 'B07D', 'A', '200', 'Material', 'Mat.', 'M', 'B', 'F', 0, 1.1)")
        End Using
        Dim ep As String = Nothing
        Menue("B07D", "KABKK213", Sub(l, f)
                                      ' Each string holds a column number, then = and an item
                                      ' text. The combo tscb_SPADEF<n> is set to the item with
                                      ' that text. IndexOf returns -1 for a missing text, and
                                      ' SelectedIndex -1 clears the choice, so a changed item text
                                      ' shows up as wrong prices below rather than as an error
                                      ' here.
                                      For Each s In {"1=100·Lohn", "2=200·Mat."}
                                          Dim combo = CType(B03Tests.Teil(f, "tscb_SPADEF" & s.Split("="c)(0)), ToolStripComboBox)
                                          combo.SelectedIndex = combo.Items.IndexOf(s.Split("="c)(1))
                                      Next
                                      Dim grid = CType(B03Tests.Teil(f, "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                                      ' KA01 gets 0,8 hours and KA02 a cost of 70. Position 10's
                                      ' row is looked up again for each edit.
                                      For Each s In {"KA01=0,8", "KA02=70"}
                                          Dim zeile = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value).EndsWith("10:   "))
                                          grid.ActiveCell = zeile.Cells(s.Split("="c)(0))
                                          zeile.Cells(s.Split("="c)(0)).Value = s.Split("="c)(1)
                                          grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                                          grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                                      Next
                                      ' The EP is 0,8 x 40 x 1,25 = 40,00 plus 70 x 1,10 = 77,00,
                                      ' together 117,00.
                                      ep = CStr(grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value).EndsWith("10:   ")).Cells("EP__").Value)
                                  End Sub)
        Assert.Equal("117,00", ep)
        ' Element rows by KA: 100 holds 0,8 hours and no cost, and 200 holds no hours and a cost
        ' of 70. Each column's entry has gone into the field its new cost type uses.
        Assert.Equal("100=0.8/0 200=0/70", String.Join(" ", B03Tests.Abfrage(CnnKAIBS, "SELECT KA, STD, KOS FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B07D' ORDER BY KA").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim & "=" & CDec(r(1)).ToString("0.##", Globalization.CultureInfo.InvariantCulture) & "/" & CDec(r(2)).ToString("0.##", Globalization.CultureInfo.InvariantCulture))))
    End Sub

    ' KABUR255 (Urkalkulation) opened from KABPR111's menu for the sample project B0708: F11 offers
    ' the print range as the project's stage with its positions, read by the project's OZ mask.
    <Fact>
    Public Sub Original_costing_F11_lists_the_stage_and_its_positions()
        Dim zeilen As New List(Of String)
        Menue("B0708", "KABUR255", Sub(l, f)
                                       ' F11 is clicked by name through reflection: PerformClick
                                       ' is looked up on the runtime type of the object that Teil
                                       ' returns.
                                       CType(B03Tests.Teil(f, "F11"), Control).GetType().GetMethod("PerformClick").Invoke(B03Tests.Teil(f, "F11"), Nothing)
                                       For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(f, "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                                           ' Each top row's text is recorded, then its first child
                                           ' band's row texts: the stage followed by its
                                           ' positions.
                                           zeilen.Add(r.Cells("TX").Text)
                                           zeilen.AddRange(r.ChildBands(0).Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Select(Function(k) k.Cells("TX").Text))
                                       Next
                                       ' F7 leaves the print setup before the screen closes.
                                       CType(B03Tests.Teil(f, "F7"), Control).GetType().GetMethod("PerformClick").Invoke(B03Tests.Teil(f, "F7"), Nothing)
                                   End Sub)
        ' The settings KABUR255 kept for the user go, as Original_costing_prints_the_project_to_PDF
        ' starts from none (with these kept its print does not end).
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'KABUR255' AND BENUTZER = 'IBS'")
        Assert.Equal({"01 Rohbau", "01.0010 Beton C25/30", "01.0020 Schalung"}, zeilen)
    End Sub

    ' KABNR220 (recalculation), opened by KABUM218's L_NR from KABKK213: it prices every position
    ' from its sub-items' cost elements in its Load (cost x factor x BFAK), stores EP_KAL and GP_KAL, sums the cost
    ' (cost x factor x quantity) into the cost type's KOS_D and closes itself.
    <Fact>
    Public Sub Recalculation_from_the_short_costing_prices_the_positions_and_the_project()
        Projekt("B07N")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            ' Cost types, elements and sub-items of B07N are cleared, so only the rows inserted
            ' below enter the recalculation. GRUPPE 'A' ties the positions to the cost type group.
            Sql(cmd, "DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B07N'")
            Sql(cmd, "DELETE FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B07N'")
            Sql(cmd, "DELETE FROM KABTL WHERE FIRMA = 1 AND PROJEKT = 'B07N'")
            Sql(cmd, "UPDATE KABPOS SET GRUPPE = 'A' WHERE FIRMA = 1 AND PROJEKT = 'B07N'")
            ' Material type 2 with KFAK and ZFAK 1 and BFAK 1,2.
            Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KAART, ART, BGK_AUS, KFAK, ZFAK, BFAK) VALUES (1, 'B07N', 'A', '2', 'Stoffe', 'M', 'M', 'F', 1, 1, 1.2)")
            Sql(cmd, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, FAK, LEI) VALUES (1, 'B07N', '   :   :   :   :  1:      10:   ', 1, 'Beton', 1, 1)")
            ' One element under Beton's sub-item 1. KOS 10 x FAK 1 x BFAK 1,2 gives EP 12,00, and
            ' 12 x 12,5 gives GP 150,00. The cost type's KOS_D is 10 x 1 x 12,5 = 125.
            Sql(cmd, "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, FAK, LEI, KOS) VALUES (1, 'B07N', '   :   :   :   :  1:      10:   ', 1, 1, '2', 1, 1, 10)")
        End Using
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B07N")
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "F4").PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABKK213"), ToolStripMenuItem).PerformClick())
        ' KABUM218 is opened from KABKK213's menu. Its L_NR is invoked directly in the next step,
        ' and the queued closes follow.
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABKK213"), "tsm_KABUM218"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABUM218")
                   f.GetType().GetMethod("L_NR", Alle).Invoke(f, Nothing)
                   f.Close()
               End Sub)
        ' KABKK213 is closed last so the run can end.
        l.Dann(Sub() l.Offen("KABKK213").Close())
        l.Starte("KABPR111")
        Dim dt As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT TEXT, EP_KAL, GP_KAL FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B07N' AND KZ_STUFE = 'F' ORDER BY OZ")
        Dim werte = dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim & "=" & CDec(r(1)).ToString("0.00", Globalization.CultureInfo.InvariantCulture) & "/" & CDec(r(2)).ToString("0.00", Globalization.CultureInfo.InvariantCulture)).ToArray
        Dim kosten As Object = B03Tests.Abfrage(CnnKAIBS, "SELECT KOS_D FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B07N'").Rows(0)(0)
        ' No errors are logged. Schalung has no sub-items and is priced 0,00/0,00.
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Equal({"Beton=12.00/150.00", "Schalung=0.00/0.00"}, werte)
        Assert.Equal(125D, CDec(kosten))
    End Sub

    ' KABPF220 (position factors), opened from KABKK213's menu, lists the project's positions with
    ' their line totals and sums them, also a position with no factor stored (SCHUETTELN NULL).
    <Fact>
    Public Sub Position_factors_list_the_positions_and_their_total()
        Projekt("B07F")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            ' GP_KAL is filled from quantity and price: 1.000 for Beton and 120 for Schalung,
            ' together the 1.120 expected in SUMME_IST.
            Sql(cmd, "UPDATE KABPOS SET GP_KAL = LV_MENGE * EP_KAL WHERE FIRMA = 1 AND PROJEKT = 'B07F'")
            ' Schalung's SCHUETTELN is set to NULL, so the sum must include a position that has no
            ' stored factor.
            Sql(cmd, "UPDATE KABPOS SET SCHUETTELN = NULL WHERE FIRMA = 1 AND PROJEKT = 'B07F' AND TEXT = 'Schalung'")
        End Using
        Dim zeilen As Integer = -1
        Dim summe As Object = Nothing
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B07F")
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "F4").PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABKK213"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABKK213"), "tsm_KABPF220"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABPF220")
                   zeilen = CType(B03Tests.Teil(f, "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows.Count
                   summe = B03Tests.Teil(f, "SUMME_IST").Value
                   f.Close()
               End Sub)
        l.Dann(Sub() l.Offen("KABKK213").Close())
        l.Starte("KABPR111")
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Equal(2, zeilen)
        Assert.Equal(1120D, CDec(summe))
    End Sub

    ' KAL268 (subcontractor services print), opened from KABPR111's menu with a template in the
    ' template folder, lists the cost elements of the project's subcontracting cost types (KAART
    ' B), each marked; F8 with PDF chosen prints them with their position's quantity to
    ' KAL268_<user>.PDF in TMPDIR, and closing keeps the user's choices in KAVOR (L_SETZE_VG).
    <Fact>
    Public Sub Subcontractor_print_prints_the_marked_elements_and_keeps_the_choices()
        Projekt("B07U")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            ' This user's kept KAL268 settings are removed first, so the DRVOR read at the end can
            ' only be the one written when the screen closes.
            Sql(cmd, "DELETE FROM KAVOR WHERE PROGRAMM = 'KAL268' AND BENUTZER = 'IBS'")
            Sql(cmd, "DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B07U'")
            Sql(cmd, "DELETE FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B07U'")
            Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, BGK_AUS) VALUES (1, 'B07U', 'A', '1', 'Lohn', 'Lohn', 'L', 'F')")
            ' Cost type 4 is the subcontracting one (KAART B); wage type 1 is not.
            Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, BGK_AUS) VALUES (1, 'B07U', 'A', '4', 'Nachunternehmer', 'NU', 'B', 'F')")
            ' Each array holds NR, KA, BEZ and KOS. Only element 1, under cost type 4, belongs to
            ' a KAART B type, so the list must hold that element, marked True, and leave out
            ' element 2 under wage type 1.
            For Each z As Object() In {New Object() {1, "4", "Estrich Meier", 100D}, New Object() {2, "1", "Eigenleistung", 50D}}
                Sql(cmd, "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, BEZ, FAK, LEI, KOS) VALUES (1, 'B07U', '   :   :   :   :  1:      10:   ', 1, ?, ?, ?, 1, 1, ?)", z)
            Next
        End Using
        ' A unique temp folder per run. DRUCKVORLAGEN points to its DV subfolder and TMPDIR to the
        ' folder itself, so output files cannot collide with other runs, and the whole folder is
        ' deleted afterwards.
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B07U_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp & "DV")
        ' An empty KAL268.LST, so the screen finds a template of its own name.
        IO.File.WriteAllText(tmp & "DV" & IO.Path.DirectorySeparatorChar & "KAL268.LST", "")
        Dim liste As New List(Of String)
        Dim pdf As Boolean = False
        Dim text As String = ""
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   ' The folders are set in the run's first step, before any screen is opened.
                   B03Tests.Glob("DRUCKVORLAGEN") = tmp & "DV"
                   B03Tests.Glob("TMPDIR") = tmp
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B07U"
               End Sub)
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "F4").PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KAL268"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KAL268")
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(f, "EKANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                       ' TNU is the element's text and MAR its mark, recorded as text/mark.
                       liste.Add(CStr(r.Cells("TNU").Value) & "/" & CStr(r.Cells("MAR").Value))
                   Next
                   ' PDF output and the subcontractor checkbox CB_NU are chosen; both come back in
                   ' the kept settings as AUSGABE=P and CB_NU=T.
                   B03Tests.Teil(f, "CB_PDF").Checked = True
                   B03Tests.Teil(f, "CB_NU").Checked = True
                   B03Tests.Teil(f, "F8").PerformClick()
               End Sub)
        l.Dann(Sub()
                   ' The PDF is read in a later step, while KABPR111 is still running.
                   pdf = IO.File.Exists(tmp & "KAL268_IBS.PDF")
                   If pdf Then
                       Using doc = PdfSharp.Pdf.IO.PdfReader.Open(tmp & "KAL268_IBS.PDF", PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                           ' The strings of all pages are joined with line feeds; the assert looks
                           ' in them for the position's table row with its quantity 12,500.
                           text = String.Join(vbLf, doc.Pages.Cast(Of PdfSharp.Pdf.PdfPage).Select(AddressOf DorvoNoTests.PageStrings))
                       End Using
                   End If
                   If l.Offen("KAL268") IsNot Nothing Then l.Offen("KAL268").Close()
               End Sub)
        l.Starte("KABPR111")
        ' Removes the folder with everything written into it, after the run has ended.
        IO.Directory.Delete(tmp, True)
        ' The value is read with Rows(0), so a missing KAVOR row fails here with an index error.
        Dim drvor As String = CStr(B03Tests.Abfrage(CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = 'KAL268' AND BENUTZER = 'IBS'").Rows(0)(0))
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Equal({"Estrich Meier/True"}, liste.ToArray)
        Assert.True(pdf)
        Assert.Contains("| 10 | Beton | 12,500 |", text)
        Assert.Contains("CB_NU=T", drvor)
        Assert.Contains("AUSGABE=P", drvor)
    End Sub

    ' KABPU220 (levies per position), opened from KABKK213's menu: a levy typed as a formula into
    ' FAK_ gives the position's new target price ((GP - levy) / quantity); F8 ("OK") stores the
    ' levy in KABAOP and the new price as EP_ZIEL, closes, and KABKK213 opens KABUM218 to spread
    ' the levies' total.
    <Fact>
    Public Sub Levies_store_the_new_target_price_and_go_on_to_the_distribution()
        Projekt("B07P")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            ' GP_KAL is filled (Beton 1.000, Schalung 120), and KABAOP is cleared so that exactly
            ' one levy row can be counted.
            Sql(cmd, "UPDATE KABPOS SET GP_KAL = LV_MENGE * EP_KAL WHERE FIRMA = 1 AND PROJEKT = 'B07P'")
            Sql(cmd, "DELETE FROM KABAOP WHERE FIRMA = 1 AND PROJEKT = 'B07P'")
        End Using
        Dim neu As String = Nothing
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B07P")
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "F4").PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABKK213"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABKK213"), "tsm_KABPU220"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim grid = CType(B03Tests.Teil(l.Offen("KABPU220"), "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                   Dim z = Zeile(grid, "KURZ", "Beton")
                   grid.ActiveCell = z.Cells("FAK_")
                   ' The levy is typed as the formula 2*50 = 100, giving (1.000 - 100) / 12,5 =
                   ' 72,00.
                   z.Cells("FAK_").Value = "2*50"
                   grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                   grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                   neu = CStr(z.Cells("NEU_").Value)
               End Sub)
        ' F8 stores the levy and closes KABPU220, after which KABKK213 opens KABUM218.
        l.Dann(Sub() B03Tests.Teil(l.Offen("KABPU220"), "F8").PerformClick())
        ' Each screen is closed if it is still open, KABUM218 first. The copy in maske gives each
        ' queued lambda its own name.
        For Each n In {"KABUM218", "KABPU220", "KABKK213"}
            Dim maske As String = n
            l.Dann(Sub()
                       If l.Offen(maske) IsNot Nothing Then l.Offen(maske).Close()
                   End Sub)
        Next
        l.Starte("KABPR111")
        Assert.Equal("72,00", neu)
        Dim dt As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT VS_01, KOMMENTAR FROM KABAOP WHERE FIRMA = 1 AND PROJEKT = 'B07P'")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal(100D, CDec(dt.Rows(0)("VS_01")))
        Assert.Equal(72D, CDec(B03Tests.Abfrage(CnnKAIBS, "SELECT EP_ZIEL FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B07P' AND TEXT = 'Beton'").Rows(0)(0)))
        ' Masken lists the screens the run opened.
        Assert.Contains("KABUM218", l.Masken)
    End Sub

    ' KABPV215 (position variables), opened from KABEN220's menu on the position shown: a variable
    ' with its value typed into an empty row is stored for that position in KABPOV with F8, which
    ' closes the screen; a variable without a value is refused and nothing is stored.
    <Fact>
    Public Sub Position_variables_store_the_named_values_of_the_position()
        Projekt("B07E")
        ' Two rounds: an empty value, which must be refused, and 2,5, which must be stored.
        For Each wert As String In {"", "2,5"}
            ' KABPOV is cleared in each round, so the count below sees only that round's row.
            Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KABPOV WHERE FIRMA = 1 AND PROJEKT = 'B07E'", cnn)
                cnn.Open()
                cmd.ExecuteNonQuery()
            End Using
            Dim oz As String = Nothing
            Dim l As New B03Tests.Lauf
            l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B07E")
            l.Dann(Sub() B03Tests.Teil(l.Haupt, "F4").PerformClick())
            l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABEN220"), ToolStripMenuItem).PerformClick())
            l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABEN220"), "tsm_KABPV215"), ToolStripMenuItem).PerformClick())
            l.Dann(Sub()
                       ' OZAktuell is read while KABPV215 is open. It is the position KABEN220
                       ' shows, and the stored row must carry it.
                       oz = CStr(B03Tests.Glob("OZAktuell"))
                       Dim f As Form = l.Offen("KABPV215")
                       ' Row 0 is the empty entry row; it gets the variable name L, the value and
                       ' a description.
                       Dim z = CType(B03Tests.Teil(f, "PVEIN"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows(0)
                       z.Cells("VNR").Value = "L"
                       z.Cells("VWE").Value = wert
                       z.Cells("BEZ").Value = "Laenge"
                       B03Tests.Teil(f, "F8").PerformClick()
                   End Sub)
            ' After saving, KABEN220 renumbers the position with KABNR220, which closes in its Load.
            For Each n In {"KABNR220", "KABPV215", "KABEN220"}
                Dim maske As String = n
                l.Dann(Sub()
                           If l.Offen(maske) IsNot Nothing Then l.Offen(maske).Close()
                       End Sub)
            Next
            l.Starte("KABPR111")
            Dim dt As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT OZ, NUMMER, WERT, BEZ FROM KABPOV WHERE FIRMA = 1 AND PROJEKT = 'B07E'")
            If wert = "" Then
                Assert.Contains(l.Meldungen, Function(m) m.Contains("Für die Variable 'L' haben Sie keinen Wert eingegeben!"))
                Assert.Equal(0, dt.Rows.Count)
            Else
                Assert.Equal(1, dt.Rows.Count)
                ' Trailing blanks are cut on both sides before the positions are compared.
                Assert.Equal(oz.TrimEnd, CStr(dt.Rows(0)("OZ")).TrimEnd)
                Assert.Equal("L/2.50/Laenge", CStr(dt.Rows(0)("NUMMER")).Trim & "/" & CDec(dt.Rows(0)("WERT")).ToString("0.00", Globalization.CultureInfo.InvariantCulture) & "/" & CStr(dt.Rows(0)("BEZ")).Trim)
            End If
        Next
    End Sub

    ' Opens a costing print from KABPR111's menu for project B07D (position Beton with one material
    ' cost element of 10, marked for the EFB sheets with KZ_WIEVOR; a wage cost type 1 of ART S),
    ' with a template <screen>.LST (or vorlage.LST) in the template folder, presses taste if given,
    ' chooses PDF and prints with F8; returns the pages of <screen or vorlage>_<user>.PDF in TMPDIR.
    Private Shared Function Drucke(ByVal maske As String, ByVal l As B03Tests.Lauf, Optional ByVal ausgabe As String = "CB_PDF", Optional ByVal danach As Action(Of String) = Nothing, Optional ByVal vorlage As String = Nothing, Optional ByVal taste As String = Nothing) As Integer
        ' Without vorlage, the template and the PDF take the screen's name; KABUR255's test passes
        ' KABUR220.
        If vorlage Is Nothing Then vorlage = maske
        Projekt("B07D")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            ' Cleared, so the project has only the two cost types, the one sub-item and the one
            ' element inserted below.
            For Each t As String In {"KABKOA", "KABEKT", "KABTL"}
                Sql(cmd, "DELETE FROM " & t & " WHERE FIRMA = 1 AND PROJEKT = 'B07D'")
            Next
            ' Beton is marked for the EFB sheets (KZ_WIEVOR 'T') and tied to group A.
            Sql(cmd, "UPDATE KABPOS SET GRUPPE = 'A', KZ_WIEVOR = 'T' WHERE FIRMA = 1 AND PROJEKT = 'B07D' AND TEXT = 'Beton'")
            Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, KFAK, ZFAK, BFAK) VALUES (1, 'B07D', 'A', '1', 'Lohn', 'Lohn', 'L', 'S', 'F', 1, 1, 1)")
            Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, KFAK, ZFAK, BFAK) VALUES (1, 'B07D', 'A', '2', 'Stoffe', 'Stoffe', 'M', 'M', 'F', 1, 1, 1)")
            Sql(cmd, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, FAK, LEI) VALUES (1, 'B07D', '   :   :   :   :  1:      10:   ', 1, 'Beton', 1, 1)")
            ' One material element with KOS 10 under Beton's sub-item 1.
            Sql(cmd, "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, BEZ, FAK, LEI, KOS) VALUES (1, 'B07D', '   :   :   :   :  1:      10:   ', 1, 1, '2', 'Beton', 1, 1, 10)")
        End Using
        ' A unique temp folder for each call.
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B07D_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp & "DV")
        ' An empty template file named after vorlage.
        IO.File.WriteAllText(tmp & "DV" & IO.Path.DirectorySeparatorChar & vorlage & ".LST", "")
        Dim seiten As Integer = 0
        l.Dann(Sub()
                   B03Tests.Glob("DRUCKVORLAGEN") = tmp & "DV"
                   B03Tests.Glob("TMPDIR") = tmp
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B07D"
               End Sub)
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "F4").PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_" & maske), ToolStripMenuItem).PerformClick())
        ' An optional key on the screen before the output is chosen, such as F11 for KABUR255's
        ' print panel.
        If taste IsNot Nothing Then l.Dann(Sub() B03Tests.Teil(l.Offen(maske), taste).PerformClick())
        l.Dann(Sub()
                   ' ausgabe can name several checkboxes separated by commas, such as
                   ' "CB_EXL,CB_KAX266", and each of them is ticked.
                   For Each n As String In ausgabe.Split(","c)
                       B03Tests.Teil(l.Offen(maske), n).Checked = True
                   Next
                   B03Tests.Teil(l.Offen(maske), "F8").PerformClick()
               End Sub)
        ' danach gets the temp folder, so a caller can work on a follow-up screen or read a file
        ' before the program ends.
        If danach IsNot Nothing Then l.Dann(Sub() danach(tmp))
        l.Dann(Sub()
                   ' KABPR111 clears the temporary folder when it closes: the report is read before.
                   If IO.File.Exists(tmp & vorlage & "_IBS.PDF") Then
                       Using pdf = PdfSharp.Pdf.IO.PdfReader.Open(tmp & vorlage & "_IBS.PDF", PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                           ' The page count stays 0 if no PDF was written, which fails the
                           ' callers' > 0 checks.
                           seiten = pdf.PageCount
                       End Using
                   End If
                   If l.Offen(maske) IsNot Nothing Then l.Offen(maske).Close()
               End Sub)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Return seiten
    End Function

    ' KAL265 (costing sheet), opened from KABPR111's menu: F8 recalculates the project (the
    ' difference goes to the wage cost type, "OK") and prints the sheet to PDF.
    <Fact>
    Public Sub Costing_sheet_prints_the_recalculated_project_to_PDF()
        Dim l As New B03Tests.Lauf
        Assert.True(Drucke("KAL265", l) > 0)
        ' The question whether the difference should be put on wage must appear among the run's
        ' messages.
        Assert.Contains(l.Meldungen, Function(m) m.Contains("auf Lohn verrechnet werden?"))
        Assert.Equal(New String() {}, l.Fehler.ToArray)
    End Sub

    ' KAL265 on the sample project B0708 after a cost element was typed in KABEN220: with the fixed
    ' prices split 40/50/10 over wage, material and equipment, F8 finds the wage cost type 1 (in
    ' hours), recalculates and prints form 221 to PDF.
    <Fact>
    Public Sub Costing_sheet_prints_the_sample_project_with_its_fixed_prices_split()
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B07K_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp & "DV")
        IO.File.WriteAllText(tmp & "DV" & IO.Path.DirectorySeparatorChar & "KAL265.LST", "")
        Dim seiten As Integer = 0
        Dim l As New B03Tests.Lauf
        ' Aktuell makes B0708 current in the run.
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABEN220"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   ' A cost element is typed in KABEN220 (description Maurer, cost type 1, 0,8
                   ' hours) and saved with F8.
                   B06Tests.Erfasse(l.Offen("KABEN220"), "BEZ=Maurer KA_=1 STD=0,8")
                   B03Tests.Teil(l.Offen("KABEN220"), "F8").PerformClick()
               End Sub)
        l.Dann(Sub() l.Offen("KABEN220").Close())
        l.Dann(Sub()
                   B03Tests.Glob("DRUCKVORLAGEN") = tmp & "DV"
                   B03Tests.Glob("TMPDIR") = tmp
                   CType(B03Tests.Teil(l.Haupt, "tsm_KAL265"), ToolStripMenuItem).PerformClick()
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KAL265")
                   ' The shares 40, 50, 10, 0 and 0 add up to 100.
                   For Each anteil In {"H_LO=40", "H_MA=50", "H_GE=10", "H_SO=0", "H_NU=0"}
                       B03Tests.Teil(f, anteil.Split("="c)(0)).Value = CDec(anteil.Split("="c)(1))
                   Next
                   ' Setting Value does not move the focus, so Leave is never raised. OnLeave is
                   ' invoked on H_LO so the screen's handling of the share fields runs.
                   GetType(Control).GetMethod("OnLeave", Alle).Invoke(B03Tests.Teil(f, "H_LO"), {EventArgs.Empty})
                   B03Tests.Teil(f, "CB_PDF").Checked = True
                   B03Tests.Teil(f, "F8").PerformClick()
               End Sub)
        l.Dann(Sub()
                   If IO.File.Exists(tmp & "KAL265_IBS.PDF") Then
                       Using pdf = PdfSharp.Pdf.IO.PdfReader.Open(tmp & "KAL265_IBS.PDF", PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                           seiten = pdf.PageCount
                       End Using
                   End If
                   If l.Offen("KAL265") IsNot Nothing Then l.Offen("KAL265").Close()
               End Sub)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.True(seiten > 0)
    End Sub

    ' KAL265 with "Excel" (CB_KAX265): F8 writes the sheet's lines to TMPDIR\KAL265 and shows them
    ' in KAX265, whose F8 exports them to KAL265.xls.
    <Fact>
    Public Sub Costing_sheet_exports_its_lines_through_the_Excel_view()
        Dim l As New B03Tests.Lauf
        Dim zeilen As Integer = -1
        Dim xls As Boolean = False
        ' With CB_KAX265 ticked, the follow-up step counts KAX265's lines and presses its F8;
        ' Drucke's page count is not checked here.
        Drucke("KAL265", l, "CB_KAX265", Sub(tmp)
                                                Dim f As Form = l.Offen("KAX265")
                                                zeilen = CType(B03Tests.Teil(f, "EXANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows.Count
                                                B03Tests.Teil(f, "F8").PerformClick()
                                                xls = IO.File.Exists(tmp & "KAL265.xls")
                                            End Sub)
        Assert.True(zeilen > 0)
        Assert.True(xls)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
    End Sub

    ' KAX265 reads the sheet's lines into its grid, a line with eleven or more fields (padded with
    ' empty ones) as well as a short one.
    <Fact>
    Public Sub Costing_sheet_view_reads_a_line_padded_with_empty_fields()
        ' A temp file with two semicolon-separated lines: a short one with two fields, and one
        ' whose amount is followed by a run of empty fields.
        Dim datei As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(datei, "Kalkulationsblatt;B07X" & vbCrLf & "Lohn;10,00;;;;;;;;;;" & vbCrLf)
        ' VerbindungsOffizier holds the path the view reads. Its old value is kept and restored in
        ' Finally, so later tests see it unchanged.
        Dim vorher As Object = B03Tests.Glob("VerbindungsOffizier")
        B03Tests.Glob("VerbindungsOffizier") = datei
        Try
            ' The view is constructed without being shown; L_LESE_SE is called directly and the
            ' private table dtEX is read.
            Using frm As New BAR.KAX265
                GetType(BAR.KAX265).GetMethod("L_LESE_SE", Alle).Invoke(frm, Nothing)
                Dim dt As DataTable = CType(GetType(BAR.KAX265).GetField("dtEX", Alle).GetValue(frm), DataTable)
                ' LNR is the line number in two digits. The long line gives T01 Lohn and T02
                ' 10,00, and its empty fields add nothing to these columns.
                Assert.Equal({"01 Kalkulationsblatt | B07X ", "02 Lohn 10,00"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("LNR") & " " & r("T01") & " " & r("T02")).ToArray)
            End Using
        Finally
            B03Tests.Glob("VerbindungsOffizier") = vorher
            IO.File.Delete(datei)
        End Try
    End Sub

    ' KAL266 (EFB price sheets), opened from KABPR111's menu: F8 prints the positions marked for
    ' the sheets (KZ_WIEVOR) to PDF and closes its export file TMPDIR\KAL266_<user>.
    <Fact>
    Public Sub EFB_sheets_print_the_marked_positions_to_PDF()
        Dim l As New B03Tests.Lauf
        Dim export As String = Nothing
        ' danach reads the export file KAL266_IBS while the run still goes on; the PDF must also
        ' have pages.
        Assert.True(Drucke("KAL266", l, danach:=Sub(tmp) export = IO.File.ReadAllText(tmp & "KAL266_IBS")) > 0)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        ' The export must start with this first line, ended by CR LF.
        Assert.StartsWith("2008;N;N" & vbCrLf, export)
    End Sub

    ' KAL266 on the sample project B0708 after a cost element was typed in KABEN220 and KABSA113's
    ' F5 marked every position for the EFB sheets: F8 recalculates the project (KABNR220, which
    ' closes itself) and prints form 223 to PDF.
    <Fact>
    Public Sub EFB_sheets_print_the_sample_project_after_its_recalculation()
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B07E_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp & "DV")
        IO.File.WriteAllText(tmp & "DV" & IO.Path.DirectorySeparatorChar & "KAL266.LST", "")
        Dim seiten As Integer = 0
        Dim l As New B03Tests.Lauf
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABEN220"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   B06Tests.Erfasse(l.Offen("KABEN220"), "BEZ=Maurer KA_=1 STD=0,8")
                   B03Tests.Teil(l.Offen("KABEN220"), "F8").PerformClick()
               End Sub)
        l.Dann(Sub() l.Offen("KABEN220").Close())
        ' KABSA113 is opened from the main menu; its F5 in the next step marks the positions for
        ' the EFB sheets.
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABSA113"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub() B03Tests.Teil(l.Offen("KABSA113"), "F5").PerformClick())
        l.Dann(Sub() l.Offen("KABSA113").Close())
        l.Dann(Sub()
                   B03Tests.Glob("DRUCKVORLAGEN") = tmp & "DV"
                   B03Tests.Glob("TMPDIR") = tmp
                   CType(B03Tests.Teil(l.Haupt, "tsm_KAL266"), ToolStripMenuItem).PerformClick()
               End Sub)
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KAL266"), "CB_PDF").Checked = True
                   B03Tests.Teil(l.Offen("KAL266"), "F8").PerformClick()
               End Sub)
        l.Dann(Sub()
                   If IO.File.Exists(tmp & "KAL266_IBS.PDF") Then
                       Using pdf = PdfSharp.Pdf.IO.PdfReader.Open(tmp & "KAL266_IBS.PDF", PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                           seiten = pdf.PageCount
                       End Using
                   End If
                   If l.Offen("KAL266") IsNot Nothing Then l.Offen("KAL266").Close()
               End Sub)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.True(seiten > 0)
    End Sub

    ' KAL266 with Excel and its view (CB_EXL, CB_KAX266): F8 writes the marked positions to
    ' TMPDIR\KAL266_<user> and shows them in KAX266, whose F8 exports them to KAL266_<user>.xls.
    <Fact>
    Public Sub EFB_sheets_export_the_marked_positions_through_the_Excel_view()
        Dim l As New B03Tests.Lauf
        Dim zeilen As Integer = -1
        Dim xls As Boolean = False
        Drucke("KAL266", l, "CB_EXL,CB_KAX266", Sub(tmp)
                                                       Dim f As Form = l.Offen("KAX266")
                                                       zeilen = CType(B03Tests.Teil(f, "EXANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows.Count
                                                       B03Tests.Teil(f, "F8").PerformClick()
                                                       xls = IO.File.Exists(tmp & "KAL266_IBS.xls")
                                                   End Sub)
        Assert.True(zeilen > 0)
        Assert.True(xls)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
    End Sub

    ' POSUCH (search positions), opened with KABPR111's toolbar button: the filter for calculated
    ' unit prices unequal to the invoiced ones lists only such positions.
    <Fact>
    Public Sub Position_search_filter_lists_calculated_prices_unequal_to_the_invoiced_ones()
        Projekt("B07R")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            ' An OZ mask is set for the project before the search screen opens.
            Sql(cmd, "UPDATE KABPRO SET OZ_MASKE = 'S1S2PPPP' WHERE FIRMA = 1 AND NUMMER = 'B07R'")
            ' Beton's invoiced price equals its calculated one (80), while Schalung's 30 differs
            ' from its 40, so only Schalung may be listed.
            Sql(cmd, "UPDATE KABPOS SET EP_FAK = EP_KAL WHERE FIRMA = 1 AND PROJEKT = 'B07R' AND TEXT = 'Beton'")
            Sql(cmd, "UPDATE KABPOS SET EP_FAK = 30 WHERE FIRMA = 1 AND PROJEKT = 'B07R' AND TEXT = 'Schalung'")
        End Using
        Dim l As New B03Tests.Lauf
        Dim gefunden As New List(Of String)
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B07R")
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "F4").PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsb_POSUCH"), ToolStripItem).PerformClick())
        l.Dann(Sub()
                   Dim f As Form = l.Offen("POSUCH")
                   ' Filter 12 selects positions whose calculated unit price differs from the
                   ' invoiced one; the grid is read right after the value is set.
                   B03Tests.Teil(f, "DD_SUNA").Value = "12"
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(f, "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                       gefunden.Add(CStr(r.Cells("KURZ").Value).Trim)
                   Next
                   B03Tests.Teil(f, "DD_SUNA").Value = "00"
                   f.Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Contains("Schalung", gefunden)
        Assert.DoesNotContain("Beton", gefunden)
    End Sub

    ' Opens caller from KABPR111's menu for the project made current with F4, and from its menu
    ' the screen maske (tsm_<menue>); schritte run on that screen, then the screens still open
    ' are closed.
    Private Shared Function Unter(ByVal nr As String, ByVal caller As String, ByVal menue As String, ByVal maske As String, ByVal schritte As Action(Of B03Tests.Lauf, Form)) As B03Tests.Lauf
        ' Aktuell makes nr current. caller is then opened from the main menu, and the screen from
        ' caller's menu item tsm_<menue>.
        Dim l As New B03Tests.Lauf
        B03Tests.Aktuell(l, nr)
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_" & caller), ToolStripMenuItem).PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen(caller), "tsm_" & menue), ToolStripItem).PerformClick())
        l.Dann(Sub() schritte(l, l.Offen(maske)))
        ' Screens still open are closed in this order: a KABNR220 that a save started, then the
        ' screen, then its caller.
        For Each n In {"KABNR220", maske, caller}
            Dim offen As String = n
            l.Dann(Sub()
                       If l.Offen(offen) IsNot Nothing Then l.Offen(offen).Close()
                   End Sub)
        Next
        l.Starte("KABPR111")
        Return l
    End Function

    ' KABOP220 (price optimisation), opened from KABEN220's menu, lists the project's positions;
    ' a noted quantity and a target price typed into a position's row are stored in KABPOS with
    ' F8 ("OK"), which reports the positions saved.
    <Fact>
    Public Sub Price_optimisation_stores_the_noted_quantities_and_target_prices()
        Projekt("B07O")
        Dim zeilen As Integer = -1
        Dim l = Unter("B07O", "KABEN220", "KABOP220", "KABOP220", Sub(lauf, f)
                                                                       Dim grid = CType(B03Tests.Teil(f, "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                                                                       ' Only rows of TYP P are counted, that is the two
                                                                       ' positions; other row kinds are left out.
                                                                       zeilen = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Count(Function(r) CStr(r.Cells("TYP").Value) = "P")
                                                                       Dim z = Zeile(grid, "KURZ", "Beton")
                                                                       ' VAME 15 and EP_ZIEL 90 are typed into Beton's row,
                                                                       ' each through the grid's edit cycle.
                                                                       For Each w In {New String() {"VAME", "15"}, New String() {"EP_ZIEL", "90"}}
                                                                           grid.ActiveCell = z.Cells(w(0))
                                                                           z.Cells(w(0)).Value = w(1)
                                                                           grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                                                                           grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                                                                       Next
                                                                       B03Tests.Teil(f, "F8").PerformClick()
                                                                   End Sub)
        Dim dt As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT TEXT, VA_MENGE, EP_ZIEL FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B07O' AND KZ_STUFE = 'F' ORDER BY OZ")
        Dim werte = dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim & "=" & CDec(r(1)).ToString("0.00", Globalization.CultureInfo.InvariantCulture) & "/" & CDec(r(2)).ToString("0.00", Globalization.CultureInfo.InvariantCulture)).ToArray
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Equal(2, zeilen)
        Assert.Equal({"Beton=15.00/90.00", "Schalung=0.00/0.00"}, werte)
        ' F8 reports the two positions saved.
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Es wurden '2' Positionen"))
    End Sub

    ' KABPA218 (cost element pool), opened from KABEN220's menu, lists the project's cost elements
    ' by description; a new price of several digits typed key by key into EKO of a description
    ' and Enter go, after "OK", to every cost element of that description in the cost types
    ' shown, and KABEN220 then recalculates the project without an error.
    <Fact>
    Public Sub Cost_element_pool_gives_a_new_price_to_every_element_of_the_description()
        Projekt("B07A")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each t As String In {"KABKOA", "KABEKT", "KABTL"}
                Sql(cmd, "DELETE FROM " & t & " WHERE FIRMA = 1 AND PROJEKT = 'B07A'")
            Next
            Sql(cmd, "UPDATE KABPOS SET GRUPPE = 'A' WHERE FIRMA = 1 AND PROJEKT = 'B07A'")
            Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, KFAK, ZFAK, BFAK) VALUES (1, 'B07A', 'A', '2', 'Stoffe', 'Stoffe', 'M', 'M', 'F', 1, 1, 1)")
            ' Each array holds the position number in the OZ, NR, BEZ and STAMM. Kies appears
            ' under two positions with the same master B07A1, and Sand once; all three start at
            ' KOS 10.
            For Each z As Object() In {New Object() {"10", 1, "Kies", "B07A1"}, New Object() {"20", 2, "Kies", "B07A1"}, New Object() {"20", 3, "Sand", "B07A2"}}
                ' The OZ is built in SQL with || around the position number, so the ? takes only
                ' "10" or "20".
                Sql(cmd, "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, BEZ, STAMM, FAK, LEI, KOS) VALUES (1, 'B07A', '   :   :   :   :  1:      ' || ? || ':   ', 1, ?, '2', ?, ?, 1, 1, 10)", z)
            Next
        End Using
        Dim zeilen As New List(Of String)
        Dim l = Unter("B07A", "KABEN220", "KABPA218", "KABPA218", Sub(lauf, f)
                                                                       Dim grid = CType(B03Tests.Teil(f, "EKANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                                                                       For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In grid.Rows
                                                                           zeilen.Add(CStr(r.Cells("BEZ").Value).Trim)
                                                                       Next
                                                                       Dim z = Zeile(grid, "BEZ", "Kies")
                                                                       grid.ActiveCell = z.Cells("EKO")
                                                                       grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                                                                       ' The keys go to the edit control of the grid's
                                                                       ' inner DataGridView, which exists once edit mode
                                                                       ' has started.
                                                                       Dim feld As Control = grid.Controls.OfType(Of DataGridView).Single().EditingControl
                                                                       For Each c As Char In "95,5"
                                                                           ' Each character goes in first as WM_KEYDOWN through
                                                                           ' Taste and then as WM_CHAR (&H102) to WndProc.
                                                                           ' Digits map to their Keys value (AscW("9") = 57 =
                                                                           ' Keys.D9), but AscW(",") = 44 is Keys.PrintScreen,
                                                                           ' so the comma key is sent as Keys.Oemcomma.
                                                                           Taste(feld, If(c = ","c, Keys.Oemcomma, CType(AscW(c), Keys)))
                                                                           GetType(Control).GetMethod("WndProc", Alle).Invoke(feld, {Message.Create(feld.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)})
                                                                       Next
                                                                       ' Enter takes the typed 95,5.
                                                                       Taste(feld, Keys.Enter)
                                                                   End Sub)
        Dim dt As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT BEZ, KOS FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B07A' ORDER BY NR")
        Dim werte = dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim & "=" & CDec(r(1)).ToString("0.00", Globalization.CultureInfo.InvariantCulture)).ToArray
        Assert.Equal({"Kies", "Sand"}, zeilen.ToArray)
        ' Both Kies elements get 95,50, and Sand keeps 10,00.
        Assert.Equal({"Kies=95.50", "Kies=95.50", "Sand=10.00"}, werte)
        ' The message reports the two elements changed.
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Es wurden '2' EKT's"))
        Assert.Equal(New String() {}, l.Fehler.ToArray)
    End Sub

    ' KABKR215 (takeover into the reference project), opened with KABEN220's F11 on the position
    ' shown: with a new number and a heading typed, F8 writes the heading and the position (text,
    ' unit, quantity) into the project's reference project and copies the position's sub-items
    ' there, and the screen closes.
    <Fact>
    Public Sub Takeover_writes_the_position_and_its_sub_items_into_the_reference_project()
        Projekt("B07C")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            ' Each entry holds a table and its condition, and the single ? takes B07Q. This clears
            ' B07Q's positions and the sub-items of both projects.
            For Each t As String In {"KABPOS WHERE FIRMA = 1 AND PROJEKT = ?", "KABTL WHERE FIRMA = 1 AND PROJEKT IN ('B07C', ?)"}
                Sql(cmd, "DELETE FROM " & t, "B07Q")
            Next
            Sql(cmd, "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B07Q'")
            Sql(cmd, "INSERT INTO KABPRO (FIRMA, NUMMER, KUERZEL, STATUS, KUBEZ1) VALUES (1, 'B07Q', 'REF', 'A', 'Referenz')")
            ' B07C's reference project is B07Q, where the takeover writes.
            Sql(cmd, "UPDATE KABPRO SET REFERENZ = 'B07Q' WHERE FIRMA = 1 AND NUMMER = 'B07C'")
            ' Unit m3 on B07C's positions, which the copied position must carry.
            Sql(cmd, "UPDATE KABPOS SET DIM = 'm3' WHERE FIRMA = 1 AND PROJEKT = 'B07C'")
            ' One sub-item under position 10, to be copied along with the position.
            Sql(cmd, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, ME, RAF, FAK, LEI) VALUES (1, 'B07C', '   :   :   :   :  1:      10:   ', 1, 'Beton liefern', 'm3', '1', 1, 1)")
        End Using
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B07C")
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "F4").PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABEN220"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim en As Form = l.Offen("KABEN220")
                   Dim grid = CType(B03Tests.Teil(en, "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                   ' Position 10 is made the active row, so F11 works on it.
                   grid.ActiveRow = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value).EndsWith("10:   "))
                   B03Tests.Teil(en, "F11").PerformClick()
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABKR215")
                   ' A stage-1 heading with number 1 and text Rohbau, and the new position number
                   ' 1/30.
                   B03Tests.Teil(f, "ST1_NR").Value = "1"
                   B03Tests.Teil(f, "ST1_TX").Value = "Rohbau"
                   B03Tests.Teil(f, "NEU_ST1").Value = "1"
                   B03Tests.Teil(f, "NEU_POS").Value = "30"
                   B03Tests.Teil(f, "F8").PerformClick()
               End Sub)
        For Each n In {"KABKR215", "KABEN220"}
            Dim maske As String = n
            l.Dann(Sub()
                       If l.Offen(maske) IsNot Nothing Then l.Offen(maske).Close()
                   End Sub)
        Next
        Try
            l.Starte("KABPR111")
        Finally
            ' KABEN220 made the project's reference project the program's one.
            B03Tests.Glob("PROJEKT_REF") = ""
        End Try
        ' Convert.ToString turns the heading's NULL DIM into an empty string, where CStr would
        ' throw on DBNull.
        Dim pos = B03Tests.Abfrage(CnnKAIBS, "SELECT OZ, KZ_STUFE, TEXT, DIM, LV_MENGE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B07Q' ORDER BY OZ").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)) & "|" & CStr(r(1)) & "|" & CStr(r(2)).Trim & "|" & Convert.ToString(r(3)).Trim & "|" & CDec(r(4)).ToString("0.00", Globalization.CultureInfo.InvariantCulture)).ToArray
        Dim tl = B03Tests.Abfrage(CnnKAIBS, "SELECT OZ, BEZ FROM KABTL WHERE FIRMA = 1 AND PROJEKT = 'B07Q'").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)) & "|" & CStr(r(1)).Trim).ToArray
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        ' No message about the reference project may appear.
        Assert.DoesNotContain(l.Meldungen, Function(m) m.Contains("Referenzprojekt"))
        ' The heading at stage 1 has a blank position field, KZ_STUFE T, no unit and quantity 0.
        ' The position at 30 has Beton, m3 and 12,50.
        Assert.Equal({"   :   :   :   :  1:        :   |T|Rohbau||0.00", "   :   :   :   :  1:      30:   |F|Beton|m3|12.50"}, pos)
        Assert.Equal({"   :   :   :   :  1:      30:   |Beton liefern"}, tl)
    End Sub

    ' KABEX215 (takeover from the reference project), opened with KABEN220's F2 on the position
    ' shown, lists the reference project's positions; on one of them the sub-items marked in
    ' TLEKT are copied with F3 into the position shown in KABEN220, with their cost elements.
    <Fact>
    Public Sub Takeover_from_the_reference_project_copies_the_marked_sub_items()
        Projekt("B07X")
        Projekt("B07Y")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            ' Sub-items, elements and cost types of both projects are cleared.
            For Each t As String In {"KABTL", "KABEKT", "KABKOA"}
                Sql(cmd, "DELETE FROM " & t & " WHERE FIRMA = 1 AND PROJEKT IN ('B07X', 'B07Y')")
            Next
            Sql(cmd, "UPDATE KABPRO SET REFERENZ = 'B07Y' WHERE FIRMA = 1 AND NUMMER = 'B07X'")
            Sql(cmd, "UPDATE KABPOS SET GRUPPE = 'A' WHERE FIRMA = 1 AND PROJEKT IN ('B07X', 'B07Y')")
            For Each p As String In {"B07X", "B07Y"}
                ' The same wage type 1 (ML 45) in both projects.
                Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, ML, KFAK, ZFAK, BFAK) VALUES (1, ?, 'A', '1', 'Lohn', 'Lohn', 'L', 'S', 'F', 45, 1, 1, 1)", p)
            Next
            ' Reference position 20 gets sub-items 1 and 2, each with one element of KOS 5.
            For Each z As Object() In {New Object() {1, "Schalung stellen"}, New Object() {2, "Schalung reinigen"}}
                Sql(cmd, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, ME, RAF, FAK, LEI) VALUES (1, 'B07Y', '   :   :   :   :  1:      20:   ', ?, ?, 'm2', '1', 1, 1)", z)
                Sql(cmd, "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, BEZ, FAK, LEI, KOS) VALUES (1, 'B07Y', '   :   :   :   :  1:      20:   ', ?, 1, '1', ?, 1, 1, 5)", z)
            Next
        End Using
        Dim zeilen As New List(Of String)
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B07X")
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "F4").PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABEN220"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim en As Form = l.Offen("KABEN220")
                   Dim grid = CType(B03Tests.Teil(en, "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                   grid.ActiveRow = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value).EndsWith("10:   "))
                   B03Tests.Teil(en, "F2").PerformClick()
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABEX215")
                   Dim ro = CType(B03Tests.Teil(f, "ROANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                   ro.ActiveRow = ro.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value).EndsWith("20:   "))
                   Dim tl = CType(B03Tests.Teil(f, "TLEKT"), Infragistics.Win.UltraWinGrid.UltraGrid)
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In tl.Rows
                       zeilen.Add(CStr(r.Cells("BEZ").Value))
                   Next
                   ' Only sub-item 2 is marked.
                   tl.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CInt(r.Cells("TNR").Value) = 2).Cells("MAR").Value = True
                   B03Tests.Teil(f, "F3").PerformClick()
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
        Dim tls = B03Tests.Abfrage(CnnKAIBS, "SELECT OZ, NR, BEZ FROM KABTL WHERE FIRMA = 1 AND PROJEKT = 'B07X'").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)) & "|" & CInt(r(1)) & "|" & CStr(r(2)).Trim).ToArray
        Dim ekt = B03Tests.Abfrage(CnnKAIBS, "SELECT OZ, TL, BEZ, KOS FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B07X'").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)) & "|" & CInt(r(1)) & "|" & CStr(r(2)).Trim & "|" & CDec(r(3)).ToString("0.00", Globalization.CultureInfo.InvariantCulture)).ToArray
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Equal({"Schalung stellen", "Schalung reinigen"}, zeilen.ToArray)
        ' Sub-item 2 arrives as the target's first sub-item, NR 1 under position 10, with its
        ' element's KOS 5.
        Assert.Equal({"   :   :   :   :  1:      10:   |1|Schalung reinigen"}, tls)
        Assert.Equal({"   :   :   :   :  1:      10:   |1|Schalung reinigen|5.00"}, ekt)
    End Sub

    ' KABEX215 opened with KABEN220's F2 on B07V's position 10, B07W being B07V's reference
    ' project with the sub-items 1 and 2 at its position 20 (and what zeilen inserts); schritt
    ' runs on it.
    Private Shared Function Uebernahme(ByVal schritt As Action(Of Form), ParamArray zeilen() As String) As B03Tests.Lauf
        ' Sub-items, elements, cost types and variables of both projects are cleared. The
        ' statements in zeilen then add the rows a test needs, as whole statements without
        ' parameters.
        Projekt("B07V")
        Projekt("B07W")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each t As String In {"KABTL", "KABEKT", "KABKOA", "KABPOV"}
                Sql(cmd, "DELETE FROM " & t & " WHERE FIRMA = 1 AND PROJEKT IN ('B07V', 'B07W')")
            Next
            Sql(cmd, "UPDATE KABPRO SET REFERENZ = 'B07W' WHERE FIRMA = 1 AND NUMMER = 'B07V'")
            Sql(cmd, "UPDATE KABPOS SET GRUPPE = 'A' WHERE FIRMA = 1 AND PROJEKT IN ('B07V', 'B07W')")
            For Each p As String In {"B07V", "B07W"}
                Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, ML, KFAK, ZFAK, BFAK) VALUES (1, ?, 'A', '1', 'Lohn', 'Lohn', 'L', 'S', 'F', 45, 1, 1, 1)", p)
            Next
            For Each z As Object() In {New Object() {1, "Schalung stellen"}, New Object() {2, "Schalung reinigen"}}
                Sql(cmd, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, ME, RAF, FAK, LEI) VALUES (1, 'B07W', '   :   :   :   :  1:      20:   ', ?, ?, 'm2', '1', 1, 1)", z)
            Next
            For Each z As String In zeilen
                Sql(cmd, z)
            Next
        End Using
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B07V")
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "F4").PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABEN220"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim en As Form = l.Offen("KABEN220")
                   Dim grid = CType(B03Tests.Teil(en, "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                   grid.ActiveRow = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value).EndsWith("10:   "))
                   B03Tests.Teil(en, "F2").PerformClick()
               End Sub)
        ' schritt receives the KABEX215 screen.
        l.Dann(Sub() schritt(l.Offen("KABEX215")))
        For Each n In {"KABEX215", "KABEN220"}
            Dim maske As String = n
            l.Dann(Sub()
                       If l.Offen(maske) IsNot Nothing Then l.Offen(maske).Close()
                   End Sub)
        Next
        ' PROJEKT_REF is cleared in Finally, as in the tests above, whether or not the run throws.
        Try
            l.Starte("KABPR111")
        Finally
            B03Tests.Glob("PROJEKT_REF") = ""
        End Try
        Return l
    End Function

    ' The grid TLEKT of KABEX215 f, showing the sub-items of B07W's position 20 once it is
    ' activated in ROANZ.
    Private Shared Function Position20(ByVal f As Form) As Infragistics.Win.UltraWinGrid.UltraGrid
        ' Activating position 20 in ROANZ is what lets TLEKT show that position's sub-items.
        Dim ro = CType(B03Tests.Teil(f, "ROANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
        ro.ActiveRow = ro.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value).EndsWith("20:   "))
        Return CType(B03Tests.Teil(f, "TLEKT"), Infragistics.Win.UltraWinGrid.UltraGrid)
    End Function

    ' KABEX215's F3 copies with each marked sub-item the variables of the source position
    ' (KABPOV): one that the target position already holds is skipped, the others are copied,
    ' also with the second marked sub-item, and no error comes.
    <Fact>
    Public Sub Takeover_copies_the_variables_that_the_target_position_lacks()
        Dim l = Uebernahme(Sub(f)
                               ' Both sub-items are marked, so the variables come up once with
                               ' each of them.
                               For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In Position20(f).Rows
                                   r.Cells("MAR").Value = True
                               Next
                               B03Tests.Teil(f, "F3").PerformClick()
                           End Sub, "INSERT INTO KABPOV (FIRMA, PROJEKT, OZ, NUMMER, WERT) VALUES (1, 'B07W', '   :   :   :   :  1:      20:   ', 'A', 1.5), (1, 'B07W', '   :   :   :   :  1:      20:   ', 'B', 2.5), (1, 'B07V', '   :   :   :   :  1:      10:   ', 'A', 9)")
        Dim pov = B03Tests.Abfrage(CnnKAIBS, "SELECT NUMMER, WERT FROM KABPOV WHERE FIRMA = 1 AND PROJEKT = 'B07V' ORDER BY NUMMER").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim & "=" & CDec(r(1)).ToString("0.0", Globalization.CultureInfo.InvariantCulture)).ToArray
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Equal(2, B03Tests.Abfrage(CnnKAIBS, "SELECT NR FROM KABTL WHERE FIRMA = 1 AND PROJEKT = 'B07V'").Rows.Count)
        ' A keeps 9 and B arrives once with 2,5, although two sub-items were copied.
        Assert.Equal({"A=9.0", "B=2.5"}, pov)
    End Sub

    ' With the option tsm_VERDI KABEX215 shows a sub-item's cost elements as one total row per
    ' catalog (SNR), with the hours STD and the price EP_ of the elements of that catalog.
    <Fact>
    Public Sub Takeover_grouped_by_catalog_shows_a_total_row_per_catalog()
        Dim zeilen As New List(Of String)
        Uebernahme(Sub(f)
                       CType(B03Tests.Teil(f, "tsm_VERDI"), ToolStripMenuItem).PerformClick()
                       ' Child band 0 of the first sub-item holds the catalog rows.
                       For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In Position20(f).Rows(0).ChildBands(0).Rows
                           zeilen.Add((CStr(r.Cells("SNR").Value) & "|" & CStr(r.Cells("STD").Value) & "|" & CStr(r.Cells("EP_").Value)).Replace(",", "."))
                       Next
                   End Sub, "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, BEZ, KATALOG, STD, FAK, LEI, KOF) VALUES (1, 'B07W', '   :   :   :   :  1:      20:   ', 1, 1, '1', 'Schalen', 'K1', 2, 1, 1, 1), (1, 'B07W', '   :   :   :   :  1:      20:   ', 1, 2, '1', 'Reinigen', 'K2', 3, 1, 1, 1)")
        Assert.Equal({"K1|2.0000|90.00", "K2|3.0000|135.00"}, zeilen.ToArray)
    End Sub

    ' KABNO220 (new BGK factors), opened from KABKK213's menu, lists the project's cost types
    ' with their BGK factor; a new factor typed into BGN is stored with F8 ("OK") as BGK and as
    ' the cost type's total factor BFAK, and the cost of each of its cost elements is scaled
    ' down by the same ratio (the default choice "EKT"), so their price stays as it was.
    <Fact>
    Public Sub New_BGK_factors_change_the_cost_types_and_keep_the_element_prices()
        Projekt("B07B")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each t As String In {"KABKOA", "KABEKT", "KABTL"}
                Sql(cmd, "DELETE FROM " & t & " WHERE FIRMA = 1 AND PROJEKT = 'B07B'")
            Next
            Sql(cmd, "UPDATE KABPOS SET GRUPPE = 'A' WHERE FIRMA = 1 AND PROJEKT = 'B07B'")
            ' Material type 2 with every factor, BGK and BFAK at 1.
            Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, KFAK, ZFAK, AGK, WUG, BGK, BFAK) VALUES (1, 'B07B', 'A', '2', 'Stoffe', 'Stoffe', 'M', 'M', 'F', 1, 1, 1, 1, 1, 1)")
            Sql(cmd, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, FAK, LEI) VALUES (1, 'B07B', '   :   :   :   :  1:      10:   ', 1, 'Beton', 1, 1)")
            Sql(cmd, "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, BEZ, FAK, LEI, KOS) VALUES (1, 'B07B', '   :   :   :   :  1:      10:   ', 1, 1, '2', 'Beton', 1, 1, 10)")
        End Using
        Dim l = Unter("B07B", "KABKK213", "KABNO220", "KABNO220", Sub(lauf, f)
                                                                       Dim grid = CType(B03Tests.Teil(f, "KAANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                                                                       ' Cost type 2's row, whose BGN gets 1,25.
                                                                       Dim z = Zeile(grid, "NUMMER", "2")
                                                                       grid.ActiveCell = z.Cells("BGN")
                                                                       z.Cells("BGN").Value = "1,25"
                                                                       grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                                                                       grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                                                                       B03Tests.Teil(f, "F8").PerformClick()
                                                                   End Sub)
        Dim koa = B03Tests.Abfrage(CnnKAIBS, "SELECT BGK, BFAK FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B07B'").Rows(0)
        Dim ekt = B03Tests.Abfrage(CnnKAIBS, "SELECT FAK, KOS FROM KABEKT WHERE FIRMA = 1 AND PROJEKT = 'B07B'").Rows(0)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Equal("1.25/1.25", CDec(koa(0)).ToString("0.00", Globalization.CultureInfo.InvariantCulture) & "/" & CDec(koa(1)).ToString("0.00", Globalization.CultureInfo.InvariantCulture))
        ' The element's KOS goes from 10 to 10 / 1,25 = 8,00 and FAK stays 1, so its price 8 x
        ' 1,25 is still 10.
        Assert.Equal("1.00/8.00", CDec(ekt(0)).ToString("0.00", Globalization.CultureInfo.InvariantCulture) & "/" & CDec(ekt(1)).ToString("0.00", Globalization.CultureInfo.InvariantCulture))
        Assert.Contains(l.Meldungen, Function(m) m.Contains("Es wurden '1' Kostenarten"))
        ' The recalculation (KABNR220) that follows prices the position as before: 8 x 1.25.
        Assert.Equal(10D, CDec(B03Tests.Abfrage(CnnKAIBS, "SELECT EP_KAL FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B07B' AND TEXT = 'Beton'").Rows(0)(0)))
    End Sub

    ' KABUB220 (site overhead costs), opened from KABKK213's menu: the project's stored overhead
    ' lines (KABULV, count x formula) are spread over its cost types by their costs ("A"), each
    ' type's share shown as amount and BGK percentage; F8 stores the line again and each type's
    ' BGK factor (5 % gives 1.05).
    <Fact>
    Public Sub Site_overheads_are_spread_over_the_cost_types_as_their_BGK_factor()
        Projekt("B07G")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each t As String In {"KABKOA", "KABULV", "KABTL", "KABEKT"}
                Sql(cmd, "DELETE FROM " & t & " WHERE FIRMA = 1 AND PROJEKT = 'B07G'")
            Next
            Sql(cmd, "UPDATE KABPOS SET GRUPPE = 'A' WHERE FIRMA = 1 AND PROJEKT = 'B07G'")
            ' Costs 12.5 x 80 = 1,000 of type 1 (Beton) and 3 x 1,000 = 3,000 of type 2 (Schalung).
            For Each z As Object() In {New Object() {"1", "Lohn", "Lohn", "L"}, New Object() {"2", "Stoffe", "Stoffe", "M"}}
                Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, KFAK, ZFAK, AGK, WUG, BGK, BFAK) VALUES (1, 'B07G', 'A', ?, ?, ?, ?, 'M', 'F', 1, 1, 1, 1, 1, 1)", z)
            Next
            For Each z As Object() In {New Object() {"10", "1", 80D}, New Object() {"20", "2", 1000D}}
                Sql(cmd, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, FAK, LEI) VALUES (1, 'B07G', '   :   :   :   :  1:      ' || ? || ':   ', 1, 'TL', 1, 1)", z(0))
                Sql(cmd, "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, BEZ, FAK, LEI, KOS) VALUES (1, 'B07G', '   :   :   :   :  1:      ' || ? || ':   ', 1, 1, ?, 'EKT', 1, 1, ?)", z)
            Next
            ' One overhead line: count 2 x formula 100 = 200. Spread by cost, 200 x 1.000 / 4.000
            ' = 50 goes to type 1 and 200 x 3.000 / 4.000 = 150 to type 2, which is 5 % of each
            ' type's cost.
            Sql(cmd, "INSERT INTO KABULV (FIRMA, PROJEKT, VERFAHREN, NUMMER, BEZ, FORMEL, FAK, ANZ) VALUES (1, 'B07G', 'A', 9000, 'Bauleitung', '100', 200, 2)")
        End Using
        Dim anteile As New List(Of String)
        Dim l = Unter("B07G", "KABKK213", "KABUB220", "KABUB220", Sub(lauf, f)
                                                                       For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(f, "KAANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                                                                           ' BGB is a type's share as an amount, BGP the same
                                                                           ' share as a percentage.
                                                                           anteile.Add(CStr(r.Cells("NUMMER").Value).Trim & "=" & CStr(r.Cells("BGB").Value) & "/" & CStr(r.Cells("BGP").Value))
                                                                       Next
                                                                       B03Tests.Teil(f, "F8").PerformClick()
                                                                   End Sub)
        Dim bgk = B03Tests.Abfrage(CnnKAIBS, "SELECT NUMMER, BGK, BFAK FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B07G' ORDER BY NUMMER").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim & "=" & CDec(r(1)).ToString("0.0000", Globalization.CultureInfo.InvariantCulture) & "/" & CDec(r(2)).ToString("0.0000", Globalization.CultureInfo.InvariantCulture)).ToArray
        Dim ulv = B03Tests.Abfrage(CnnKAIBS, "SELECT NUMMER, BEZ FROM KABULV WHERE FIRMA = 1 AND PROJEKT = 'B07G'").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)) & "=" & CStr(r(1)).Trim).ToArray
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Equal({"1=50,00/5,00", "2=150,00/5,00"}, anteile.ToArray)
        ' The overhead line is stored again, still under number 9000.
        Assert.Equal({"9000=Bauleitung"}, ulv)
        ' 5 % gives BGK and BFAK 1,05 for both types.
        Assert.Equal({"1=1.0500/1.0500", "2=1.0500/1.0500"}, bgk)
    End Sub


    ' KABML220 (average wage), opened from KABKK213's menu, shows the project's wage lines
    ' (KABULV, count x hourly wage); a changed wage gives the new average, which F8 stores as the
    ' wage cost type's ML in KABKOA, with the lines.
    <Fact>
    Public Sub Average_wage_goes_to_the_wage_cost_type()
        Projekt("B07L")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each t As String In {"KABKOA", "KABULV"}
                Sql(cmd, "DELETE FROM " & t & " WHERE FIRMA = 1 AND PROJEKT = 'B07L'")
            Next
            Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, KFAK, ZFAK, AGK, WUG, BGK, BFAK, ML) VALUES (1, 'B07L', 'A', '1', 'Lohn', 'Lohn', 'L', 'S', 'F', 1, 1, 1, 1, 1, 1, 20)")
            ' Each array holds NUMMER, BEZ, ANZ and FAK: 1 x 30 and 3 x 20, averaging (30 + 60) /
            ' 4 = 22,50.
            For Each z As Object() In {New Object() {9000, "Polier", 1D, 30D}, New Object() {9001, "Maurer", 3D, 20D}}
                Sql(cmd, "INSERT INTO KABULV (FIRMA, PROJEKT, VERFAHREN, NUMMER, BEZ, ANZ, FAK) VALUES (1, 'B07L', 'M', ?, ?, ?, ?)", z)
            Next
        End Using
        Dim mittel As New List(Of String)
        Dim l = Unter("B07L", "KABKK213", "KABML220", "KABML220", Sub(lauf, f)
                                                                       mittel.Add(CStr(B03Tests.Teil(f, "ML_N1").Value))
                                                                       Dim grid = CType(B03Tests.Teil(f, "MLEIN"), Infragistics.Win.UltraWinGrid.UltraGrid)
                                                                       Dim z = Zeile(grid, "BEZ", "Maurer")
                                                                       grid.ActiveCell = z.Cells("FAK")
                                                                       ' Maurer's wage becomes 25, giving (30 + 75) / 4 =
                                                                       ' 26,25.
                                                                       z.Cells("FAK").Value = "25"
                                                                       grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                                                                       grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                                                                       mittel.Add(CStr(B03Tests.Teil(f, "ML_N1").Value))
                                                                       B03Tests.Teil(f, "F8").PerformClick()
                                                                   End Sub)
        Dim ulv = B03Tests.Abfrage(CnnKAIBS, "SELECT BEZ, ANZ, FAK FROM KABULV WHERE FIRMA = 1 AND PROJEKT = 'B07L' AND VERFAHREN = 'M' ORDER BY NUMMER").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim & "=" & CDec(r(1)).ToString("0.00", Globalization.CultureInfo.InvariantCulture) & "x" & CDec(r(2)).ToString("0.00", Globalization.CultureInfo.InvariantCulture)).ToArray
        Dim ml = B03Tests.Abfrage(CnnKAIBS, "SELECT ML FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B07L'").Rows(0)(0)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        ' The average before and after the edit.
        Assert.Equal({22.5D, 26.25D}, mittel.Select(Function(m) CDec(m)).ToArray)
        Assert.Equal(26.25D, CDec(ml))
        Assert.Equal({"Polier=1.00x30.00", "Maurer=3.00x25.00"}, ulv)
    End Sub

    ' KABUR255 (original costing print), opened from KABPR111's menu: F11 opens the print panel,
    ' F8 with PDF chosen recalculates the project and prints it with the template KABUR220 to
    ' KABUR220_<user>.PDF.
    <Fact>
    Public Sub Original_costing_prints_the_project_to_PDF()
        Dim l As New B03Tests.Lauf
        Assert.True(Drucke("KABUR255", l, vorlage:="KABUR220", taste:="F11") > 0)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
    End Sub

    ' KABUR255 on fresh sample data, opened from KABPR111's menu for B0708: F11 offers the sample
    ' template KABUR220 (db/ka_home/DRUCKVORLAGEN) and F8 with PDF chosen prints; the second F11
    ' and F8 print again. F8's recalculation (KABNR220) runs a dialog's loop, where the timer goes
    ' on: each step waits for the print to end before the next F11.
    <Fact>
    Public Sub Original_costing_prints_twice_with_the_sample_template()
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B07U_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        Dim seiten As New List(Of Integer)
        Dim fertig As Boolean = False
        Dim l As New B03Tests.Lauf
        ' One print: F11 opens the panel, PDF is chosen and F8 prints. fertig becomes True only
        ' after F8 has returned.
        Dim drucke As Action = Sub()
                                   Dim f As Form = l.Offen("KABUR255")
                                   fertig = False
                                   B03Tests.Teil(f, "F11").PerformClick()
                                   B03Tests.Teil(f, "CB_PDF").Checked = True
                                   B03Tests.Teil(f, "F8").PerformClick()
                                   fertig = True
                               End Sub
        Dim lies As Action = Nothing
        ' lies queues itself again as long as the print has not returned. It then records the page
        ' count (0 without a PDF) and deletes the file, so the second count comes from a new file.
        ' Finally it queues the second print, or closes the screen after two.
        lies = Sub()
                   If Not fertig Then l.Dann(lies) : Exit Sub
                   seiten.Add(0)
                   If IO.File.Exists(tmp & "KABUR220_IBS.PDF") Then
                       Using pdf = PdfSharp.Pdf.IO.PdfReader.Open(tmp & "KABUR220_IBS.PDF", PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                           seiten(seiten.Count - 1) = pdf.PageCount
                       End Using
                       IO.File.Delete(tmp & "KABUR220_IBS.PDF")
                   End If
                   ' After the first reading, the print and another reading are queued in a chain.
                   If seiten.Count < 2 Then l.Dann(drucke).Dann(lies) Else l.Offen("KABUR255").Close()
               End Sub
        ' Only TMPDIR is redirected here; DRUCKVORLAGEN is left as it is.
        l.Dann(Sub() B03Tests.Glob("TMPDIR") = tmp)
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABUR255"), ToolStripMenuItem).PerformClick())
        l.Dann(drucke).Dann(lies)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.DoesNotContain(l.Meldungen, Function(m) m.Contains("keine Druckvorlage"))
        ' Both prints must have produced pages.
        Assert.Equal(2, seiten.Where(Function(n) n > 0).Count)
    End Sub

    ' KAL285 (price comparison print), opened from KABPR111's menu with a template: a click ticks
    ' the project's trade and F8 with PDF chosen prints it to KAL285_<user>.PDF in TMPDIR.
    <Fact>
    Public Sub Price_comparison_prints_the_ticked_trade_to_PDF()
        Projekt("B07P")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM KABGOZ WHERE FIRMA = 1 AND PROJEKT = 'B07P'")
            ' Trade 01 on position 10: the SUB 0 row without a price, and SUB 7 at 90.
            Sql(cmd, "INSERT INTO KABGOZ (FIRMA, PROJEKT, OZ, GEWERK, SUB, EP) VALUES (1, 'B07P', '   :   :   :   :  1:      10:   ', '01', 0, NULL), (1, 'B07P', '   :   :   :   :  1:      10:   ', '01', 7, 90)")
        End Using
        Dim l As New B03Tests.Lauf
        Dim druck = Preisspiegel(l, "B07P")
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        ' The click must have ticked DRU.
        Assert.Equal(True, druck.Tick)
        Assert.True(druck.Seiten > 0)
    End Sub

    ' KAL285 after the prices of two bidders were typed in KABGO115 (Gebote): the comparison of
    ' trade 01 lists both bidders on its positions and prints to PDF, also when F8 prints it again
    ' from the screen, which stays open after a print.
    <Fact>
    Public Sub Price_comparison_prints_the_two_bidders_typed_in_the_tender()
        Dim l As New B03Tests.Lauf
        Gebote(l)
        ' KABGO115 is closed before KAL285 opens.
        l.Dann(Sub() l.Offen("KABGO115").Close())
        Dim druck = Preisspiegel(l, "B0708", 2)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.True(druck.Seiten > 0)
        ' The report's rows list bidder 7002 before 7001.
        Assert.Equal({"Bau Zwei", "Bau Eins"}, druck.Bieter)
    End Sub

    ''' <summary>
    ''' KAL285 from KABPR111's menu for project nr with the template KAL285.LST: a click ticks the
    ''' first trade, F8 prints with PDF chosen (drucke times). Gives the tick, the PDF's pages and
    ''' the bidders the report was handed.
    ''' </summary>
    Private Shared Function Preisspiegel(l As B03Tests.Lauf, nr As String, Optional drucke As Integer = 1) As (Tick As Object, Seiten As Integer, Bieter As String())
        ' A unique temp folder and an empty KAL285.LST template.
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B07P_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp & "DV")
        IO.File.WriteAllText(tmp & "DV" & IO.Path.DirectorySeparatorChar & "KAL285.LST", "")
        ' Results are captured by the queued steps. f is filled by a later step and read by the
        ' extra F8 steps.
        Dim tick As Object = Nothing, seiten As Integer = 0, bieter As String() = {}, f As Form = Nothing
        l.Dann(Sub()
                   B03Tests.Glob("DRUCKVORLAGEN") = tmp & "DV"
                   B03Tests.Glob("TMPDIR") = tmp
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = nr
               End Sub)
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "F4").PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KAL285"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim gw As Infragistics.Win.UltraWinGrid.UltraGrid = CType(B03Tests.Teil(l.Offen("KAL285"), "GWANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                   Dim view As DataGridView = gw.Controls.OfType(Of DataGridView)().Single()
                   ' The centre of the DRU cell in row 0. Mouse down, up and click are raised on
                   ' the inner DataGridView at that point, in that order.
                   Dim r As Drawing.Rectangle = view.GetCellDisplayRectangle(view.Columns("DRU").Index, 0, False)
                   For Each m In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
                       GetType(DataGridView).GetMethod(m, Alle).Invoke(view, {New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)})
                   Next
                   tick = gw.Rows(0).Cells("DRU").Value
               End Sub)
        l.Dann(Sub()
                   f = l.Offen("KAL285")
                   B03Tests.Teil(f, "CB_PDF").Checked = True
                   B03Tests.Teil(f, "F8").PerformClick()
               End Sub)
        ' For drucke 2 and more, further F8 presses are queued. Their lambdas read f when they
        ' run, which is after the step above has set it.
        For i As Integer = 2 To drucke
            l.Dann(Sub() B03Tests.Teil(f, "F8").PerformClick())
        Next
        l.Dann(Sub()
                   If IO.File.Exists(tmp & "KAL285_IBS.PDF") Then
                       Using pdf = PdfSharp.Pdf.IO.PdfReader.Open(tmp & "KAL285_IBS.PDF", PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                           seiten = pdf.PageCount
                       End Using
                   End If
                   ' The bidders handed to the report are taken from the POSITION rows of GRUPPE
                   ' 252 in the screen's LLDRUCK data set, each name trimmed.
                   bieter = CType(B03Tests.Teil(f, "LLDRUCK"), DataSet).Tables("POSITION").Select("GRUPPE = '252'").Select(Function(r) GL.GLModule.iBSStr(r("Bieter_Name1")).Trim).ToArray
                   If l.Offen("KAL285") IsNot Nothing Then l.Offen("KAL285").Close()
               End Sub)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        ' The named tuple carries the tick, the page count and the bidders.
        Return (tick, seiten, bieter)
    End Function

    ' KAL280 (tender print), opened from KABPR111's menu for project B0708 with its trade 01 ticked:
    ' "Bieter" takes the addresses chosen in GLADRESSEN as bidders, and F8 with PDF and the
    ' template KAL280_STD prints the tender for each to KAL280_01_Rohbau_<user>.PDF and records
    ' them as the project's bidders (KABPRI).
    <Fact>
    Public Sub Tender_print_prints_for_the_chosen_bidders_and_records_them()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            ' Trade 01 on both positions of B0708.
            Sql(cmd, "DELETE FROM KABGOZ WHERE FIRMA = 1 AND PROJEKT = 'B0708'")
            Sql(cmd, "INSERT INTO KABGOZ (FIRMA, PROJEKT, OZ, GEWERK, SUB) VALUES (1, 'B0708', '   :   :   :   :  1:      10:   ', '01', 0), (1, 'B0708', '   :   :   :   :  1:      20:   ', '01', 0)")
        End Using
        ' Addresses 7001 and 7002 go into GLADRES in the other database (CnnDBIBS) and are
        ' recreated for each run.
        B03Tests.Abfrage(B03Tests.CnnDBIBS, "DELETE FROM GLADRES WHERE IDENT IN (7001, 7002)")
        B03Tests.Abfrage(B03Tests.CnnDBIBS, "INSERT INTO GLADRES (IDENT, FIRMA, NAME1, STATUS, E_MAIL1) VALUES (7001, 1, 'Bau Eins', 'A', 'eins@bau.example'), (7002, 1, 'Bau Zwei', 'A', 'zwei@bau.example')")
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B07A_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp & "DV")
        IO.File.WriteAllText(tmp & "DV" & IO.Path.DirectorySeparatorChar & "KAL280_STD.LST", "")
        Dim bieter As New List(Of String)
        Dim seiten As Integer = 0
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Glob("DRUCKVORLAGEN") = tmp & "DV"
                   B03Tests.Glob("TMPDIR") = tmp
               End Sub)
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KAL280"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub() B03Tests.Teil(l.Offen("KAL280"), "B_BIETER").PerformClick())
        l.Dann(Sub() B03Tests.Teil(l.Offen("GLADRESSEN"), "btnSpeichern").PerformClick())
        l.Dann(Sub()
                   Dim adressen As Form = l.Offen("GLADRESSEN")
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(adressen, "ugAnzeige"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                       ' Exactly 7001 and 7002 are selected, and every other row is unselected.
                       r.Selected = {7001L, 7002L}.Contains(CLng(r.Cells("IDENT").Value))
                   Next
                   B03Tests.Teil(adressen, "btnAdresseZuruek").PerformClick()
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KAL280")
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(f, "BIANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                       bieter.Add(CStr(r.Cells("BEZ").Value))
                   Next
                   B03Tests.Teil(f, "CB_PDF").Checked = True
                   B03Tests.Teil(f, "F8").PerformClick()
               End Sub)
        l.Dann(Sub()
                   If IO.File.Exists(tmp & "KAL280_01_Rohbau_IBS.PDF") Then
                       Using pdf = PdfSharp.Pdf.IO.PdfReader.Open(tmp & "KAL280_01_Rohbau_IBS.PDF", PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                           seiten = pdf.PageCount
                       End Using
                   End If
                   If l.Offen("KAL280") IsNot Nothing Then l.Offen("KAL280").Close()
               End Sub)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Equal({"Bau Eins", "Bau Zwei"}, bieter)
        Assert.True(seiten > 0)
        ' Both bidders are recorded in KABPRI under their address numbers.
        Assert.Equal("7001=Bau Eins 7002=Bau Zwei", String.Join(" ", B03Tests.Abfrage(CnnKAIBS, "SELECT ADRESSE, BIETER FROM KABPRI WHERE FIRMA = 1 AND PROJEKT = 'B0708' ORDER BY ADRESSE").Rows.Cast(Of DataRow).Select(Function(r) r(0) & "=" & CStr(r(1)).Trim)))
    End Sub

    ' KAL280 as above, for project B0708 whose bidders list holds number 2 only (number 1 was
    ' deleted): the chosen bidders are recorded under the next free numbers, 3 and 4.
    <Fact>
    Public Sub Tender_print_records_new_bidders_above_the_highest_number()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM KABGOZ WHERE FIRMA = 1 AND PROJEKT = 'B0708'")
            Sql(cmd, "INSERT INTO KABGOZ (FIRMA, PROJEKT, OZ, GEWERK, SUB) VALUES (1, 'B0708', '   :   :   :   :  1:      10:   ', '01', 0)")
            Sql(cmd, "DELETE FROM KABPRI WHERE FIRMA = 1 AND PROJEKT = 'B0708'")
            ' An existing bidder number 2 and no number 1. New bidders must be numbered above 2
            ' and not fill the gap at 1.
            Sql(cmd, "INSERT INTO KABPRI (FIRMA, PROJEKT, NUMMER, ADRESSE, BIETER) VALUES (1, 'B0708', 2, 7003, 'Bau Drei')")
        End Using
        B03Tests.Abfrage(B03Tests.CnnDBIBS, "DELETE FROM GLADRES WHERE IDENT IN (7001, 7002)")
        B03Tests.Abfrage(B03Tests.CnnDBIBS, "INSERT INTO GLADRES (IDENT, FIRMA, NAME1, STATUS) VALUES (7001, 1, 'Bau Eins', 'A'), (7002, 1, 'Bau Zwei', 'A')")
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B07N_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp & "DV")
        IO.File.WriteAllText(tmp & "DV" & IO.Path.DirectorySeparatorChar & "KAL280_STD.LST", "")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Glob("DRUCKVORLAGEN") = tmp & "DV"
                   B03Tests.Glob("TMPDIR") = tmp
               End Sub)
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KAL280"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub() B03Tests.Teil(l.Offen("KAL280"), "B_BIETER").PerformClick())
        l.Dann(Sub() B03Tests.Teil(l.Offen("GLADRESSEN"), "btnSpeichern").PerformClick())
        l.Dann(Sub()
                   Dim adressen As Form = l.Offen("GLADRESSEN")
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(adressen, "ugAnzeige"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                       r.Selected = {7001L, 7002L}.Contains(CLng(r.Cells("IDENT").Value))
                   Next
                   B03Tests.Teil(adressen, "btnAdresseZuruek").PerformClick()
               End Sub)
        l.Dann(Sub()
                   B03Tests.Teil(l.Offen("KAL280"), "CB_PDF").Checked = True
                   B03Tests.Teil(l.Offen("KAL280"), "F8").PerformClick()
               End Sub)
        l.Dann(Sub() If l.Offen("KAL280") IsNot Nothing Then l.Offen("KAL280").Close())
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        ' 2 stays, and the new bidders get 3 and 4.
        Assert.Equal("2=Bau Drei 3=Bau Eins 4=Bau Zwei", String.Join(" ", B03Tests.Abfrage(CnnKAIBS, "SELECT NUMMER, BIETER FROM KABPRI WHERE FIRMA = 1 AND PROJEKT = 'B0708' ORDER BY NUMMER").Rows.Cast(Of DataRow).Select(Function(r) r(0) & "=" & CStr(r(1)).Trim)))
    End Sub

    ' KABPS115 (price comparison), opened from KABPR111's menu for project B0708 with trade 01 on
    ' its positions: the trade list DD_GW, which has the focus at the start, lies within the window
    ' (the panel that holds it is sized to the screen once the window has its size), and the trade
    ' chosen there lists the trade's positions.
    <Fact>
    Public Sub Price_comparison_screen_lists_the_positions_of_the_trade_chosen_in_its_trade_list()
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABGOZ WHERE FIRMA = 1 AND PROJEKT = 'B0708'")
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABGOZ (FIRMA, PROJEKT, OZ, GEWERK, SUB) VALUES (1, 'B0708', '   :   :   :   :  1:      10:   ', '01', 0), (1, 'B0708', '   :   :   :   :  1:      20:   ', '01', 0)")
        Dim imFenster As Boolean = False, aktiv As String = ""
        Dim zeilen As New List(Of String)
        Dim l As New B03Tests.Lauf
        ' GEWERK_NR is cleared, so no trade is preset.
        l.Dann(Sub() B03Tests.Glob("GEWERK_NR") = "")
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABPS115"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABPS115")
                   Dim gw As Control = CType(B03Tests.Teil(f, "DD_GW"), Control)
                   ' The list's rectangle in screen coordinates, turned into the form's client
                   ' coordinates, must lie within the client area.
                   imFenster = f.ClientRectangle.Contains(f.RectangleToClient(gw.RectangleToScreen(gw.ClientRectangle)))
                   ' The focus is in the list's box, where the user types.
                   aktiv = If(f.ActiveControl.Parent Is gw, gw, f.ActiveControl).Name
                   ' The first trade is chosen in the list's ComboBox.
                   gw.Controls.OfType(Of ComboBox)().Single().SelectedIndex = 0
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABPS115")
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(f, "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                       ' Cell 0's value with blanks trimmed; & "" turns a Nothing value into an
                       ' empty string.
                       zeilen.Add((r.Cells(0).Value & "").Trim)
                   Next
               End Sub)
        l.Dann(Sub() l.Offen("KABPS115").Close())
        l.Starte("KABPR111")
        Assert.True(imFenster)
        Assert.Equal("DD_GW", aktiv)
        ' The first two rows are positions 10 and 20, their OZ trimmed at both ends.
        Assert.Equal({":   :   :   :  1:      10:", ":   :   :   :  1:      20:"}, zeilen.Take(2))
    End Sub

    ''' <summary>A click into a grid's cell as the mouse gives it (down, up, click).</summary>
    Friend Shared Sub Klicke(grid As Object, zeile As Integer, spalte As String)
        ' Works on the DataGridView inside the grid control and clicks at the centre of the cell
        ' in row zeile, column spalte. OnClick follows the three mouse events.
        Dim view As DataGridView = CType(grid, Control).Controls.OfType(Of DataGridView)().Single()
        Dim r As Drawing.Rectangle = view.GetCellDisplayRectangle(view.Columns(spalte).Index, zeile, False)
        For Each m In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            GetType(DataGridView).GetMethod(m, Alle).Invoke(view, {New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)})
        Next
        GetType(DataGridView).GetMethod("OnClick", Alle).Invoke(view, {EventArgs.Empty})
    End Sub

    ''' <summary>Presses a key in a control as the message loop hands it on (the form's and the grid's key handling first).</summary>
    Friend Shared Sub Taste(ctl As Control, taste As Keys)
        ' WM_KEYDOWN (&H100) with the key in wParam. PreProcessMessage returns True when the key
        ' was handled on the way; only otherwise does the control's own WndProc receive the
        ' message.
        Dim m As Message = Message.Create(ctl.Handle, &H100, New IntPtr(taste), IntPtr.Zero)
        If Not ctl.PreProcessMessage(m) Then GetType(Control).GetMethod("WndProc", Alle).Invoke(ctl, {m})
    End Sub

    ' KABGO115 (trades and bidders), opened from KABPR111's menu for project B0708 whose trade 01
    ' has two bidders without prices: in price entry (tsm_PREIN) a click on a bidder opens its
    ' prices, the prices typed there (each taken with Enter) are stored with the key F8, and F4 ranks the
    ' bidders by their totals: 12,5 x 90 + 3 x 40 = 1.245,00 (rank 2) and 12,5 x 70 + 3 x 30 =
    ' 965,00 (rank 1).
    <Fact>
    Public Sub Tender_prices_typed_for_two_bidders_are_stored_and_ranked_by_their_totals()
        Dim l As New B03Tests.Lauf
        Dim go = Function() l.Offen("KABGO115")
        Dim rang As New List(Of String)
        Gebote(l)
        ' F4 ranks the bidders once Gebote's queued steps have stored their prices.
        l.Dann(Sub() B03Tests.Teil(go(), "F4").PerformClick())
        l.Dann(Sub()
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(go(), "BIANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                       rang.Add(CStr(r.Cells("NAM").Value) & "=" & CStr(r.Cells("SUM").Value) & "=" & CStr(r.Cells("RNG").Value))
                   Next
                   go().Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        ' The totals are 12,5 x 70 + 3 x 30 = 965,00 (rank 1) and 12,5 x 90 + 3 x 40 = 1.245,00
        ' (rank 2).
        Assert.Equal({"Bau Zwei=965,00=1", "Bau Eins=1.245,00=2"}, rang)
        ' Prices are grouped by SUB, each formatted without decimals and joined by a comma.
        ' "90,40" is therefore 90 on position 10 and 40 on position 20, not a decimal number.
        Assert.Equal("7001=90,40 7002=70,30", String.Join(" ", B03Tests.Abfrage(CnnKAIBS, "SELECT SUB, EP FROM KABGOZ WHERE FIRMA = 1 AND PROJEKT = 'B0708' AND SUB > 0 ORDER BY SUB, OZ").Rows.Cast(Of DataRow).GroupBy(Function(r) CInt(r(0))).Select(Function(g) g.Key & "=" & String.Join(",", g.Select(Function(r) CDec(r(1)).ToString("0"))))))
    End Sub

    ' KABGO115 for project B0708, whose bidder 7 offers 85 on position 10: a comment typed at that
    ' position in the bidder grid and taken with Enter is stored, and the position keeps its price.
    <Fact>
    Public Sub Tender_comment_typed_at_a_bidder_position_keeps_its_price()
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABGOZ WHERE FIRMA = 1 AND PROJEKT = 'B0708'")
        ' Bidder 7 offers 85 on position 10; SUB 0 is the base row of the trade.
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABGOZ (FIRMA, PROJEKT, OZ, GEWERK, SUB, EP) VALUES (1, 'B0708', '   :   :   :   :  1:      10:   ', '01', '0', 0), (1, 'B0708', '   :   :   :   :  1:      10:   ', '01', '7', 85)")
        Dim l As New B03Tests.Lauf
        Dim go = Function() l.Offen("KABGO115")
        Dim bieter = Function() CType(B03Tests.Teil(go(), "BIANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABGO115"), ToolStripMenuItem).PerformClick())
        ' Clicking the trade row in PGANZ shows the trade's bidders in BIANZ.
        l.Dann(Sub() Klicke(B03Tests.Teil(go(), "PGANZ"), 0, "BEZ"))
        l.Dann(Sub()
                   ' The KOM cell of the first bidder's first position row in the child band is
                   ' activated, then edit mode begins.
                   bieter().Rows(0).ChildBands(0).Rows(0).Cells("KOM").Activated = True
                   bieter().PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
               End Sub)
        l.Dann(Sub()
                   Dim feld As Control = bieter().Controls.OfType(Of DataGridView).Single().EditingControl
                   ' The text is set on the edit control and taken with Enter through Taste.
                   feld.Text = "Nachfrage"
                   Taste(feld, Keys.Enter)
               End Sub)
        l.Dann(Sub() go().Close())
        l.Starte("KABPR111")
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Dim zeile As DataRow = B03Tests.Abfrage(CnnKAIBS, "SELECT EP, KOM FROM KABGOZ WHERE FIRMA = 1 AND PROJEKT = 'B0708' AND SUB = '7'").Rows(0)
        Assert.Equal("85 Nachfrage", CDec(zeile(0)).ToString("0") & " " & CStr(zeile(1)))
    End Sub

    ' KABGO115 opened from KABPR111's menu with the user's stored layout (KAVOR) holding the main
    ' splitter at 300: the splitter opens there, and the bidder maximise button (tsb_MIMA) shows
    ' checked after its first click and unchecked after the second, which restores the layout.
    <Fact>
    Public Sub Tender_screen_opens_at_the_stored_splitter_and_its_maximise_button_toggles_back()
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KAVOR WHERE PROGRAMM = 'KABGO115' AND BENUTZER = 'IBS'")
        ' DRVOR holds key=value entries separated by the ESC character Chr(27): here MERKER_MAX=T
        ' and SPLITTER_GES=300.
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('KABGO115', 'IBS', ?)", "MERKER_MAX=T" & Chr(27) & "SPLITTER_GES=300")
        Dim l As New B03Tests.Lauf
        Dim go = Function() l.Offen("KABGO115")
        Dim stand As New List(Of String)
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABGO115"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   stand.Add(CStr(CType(B03Tests.Teil(go(), "SPLITTER_GES"), SplitContainer).SplitterDistance))
                   Dim mima As ToolStripButton = CType(B03Tests.Teil(go(), "tsb_MIMA"), ToolStripButton)
                   ' Two clicks: the first should show the button checked, the second unchecked.
                   For i As Integer = 1 To 2
                       mima.PerformClick()
                       stand.Add(mima.CheckState.ToString)
                   Next
                   go().Close()
               End Sub)
        l.Starte("KABPR111")
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Equal({"300", "Checked", "Unchecked"}, stand)
    End Sub

    ''' <summary>
    ''' B0708 made current and KABGO115 opened from the menu: the prices of trade 01's two bidders,
    ''' Bau Eins (90 and 40) and Bau Zwei (70 and 30), typed in its price entry and stored with F8.
    ''' </summary>
    Private Shared Sub Gebote(l As B03Tests.Lauf)
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABGOZ WHERE FIRMA = 1 AND PROJEKT = 'B0708'")
        ' A base row SUB 0 and one row each for bidders 7001 and 7002, on both positions, with EP
        ' 0. The same value goes to the ? of both tuples.
        For Each gebot In {"0", "7001", "7002"}
            B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABGOZ (FIRMA, PROJEKT, OZ, GEWERK, SUB, EP) VALUES (1, 'B0708', '   :   :   :   :  1:      10:   ', '01', ?, 0), (1, 'B0708', '   :   :   :   :  1:      20:   ', '01', ?, 0)", CInt(gebot), CInt(gebot))
        Next
        B03Tests.Abfrage(B03Tests.CnnDBIBS, "DELETE FROM GLADRES WHERE IDENT IN (7001, 7002)")
        B03Tests.Abfrage(B03Tests.CnnDBIBS, "INSERT INTO GLADRES (IDENT, FIRMA, NAME1, STATUS) VALUES (7001, 1, 'Bau Eins', 'A'), (7002, 1, 'Bau Zwei', 'A')")
        Dim go = Function() l.Offen("KABGO115")
        Dim bieter = Function() CType(B03Tests.Teil(go(), "BIANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
        B03Tests.Aktuell(l, "B0708")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABGO115"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub() Klicke(B03Tests.Teil(go(), "PGANZ"), 0, "BEZ"))
        ' Price entry is switched on.
        l.Dann(Sub() B03Tests.Teil(go(), "tsm_PREIN").Checked = True)
        For Each gebot In {"Bau Eins=90=40", "Bau Zwei=70=30"}
            Dim w() As String = gebot.Split("="c)
            ' The row index of the bidder with that name, clicked in its NAM cell.
            l.Dann(Sub() Klicke(bieter(), bieter().Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("NAM").Value) = w(0)).Index, "NAM"))
            ' Each price is typed into PREIN's edit control and taken with Enter, in a step of its
            ' own.
            For Each ep In w.Skip(1)
                Dim preis As String = ep
                l.Dann(Sub()
                           Dim feld As Control = CType(B03Tests.Teil(go(), "PREIN"), Control).Controls.OfType(Of DataGridView).Single().EditingControl
                           feld.Text = preis
                           Taste(feld, Keys.Enter)
                       End Sub)
            Next
            l.Dann(Sub()
                       Dim view As DataGridView = CType(B03Tests.Teil(go(), "PREIN"), Control).Controls.OfType(Of DataGridView).Single()
                       ' F8 goes to the edit control while a cell is being edited, and otherwise
                       ' to the view.
                       Taste(If(view.EditingControl, view), Keys.F8)
                   End Sub)
        Next
    End Sub

    ' KABML220 for a project with wage lines and no surcharge lines: the shown average wage
    ' (ML_N2) is worked out at the start, and F8 at once stores it as the wage cost type's ML.
    <Fact>
    Public Sub Average_wage_without_surcharge_lines_is_stored_with_F8_at_once()
        MittellohnProjekt()
        Dim netto As String = ""
        Dim l = Unter("B07M", "KABKK213", "KABML220", "KABML220", Sub(lauf, f)
                                                                       ' ML_N2 is read straight after opening and must
                                                                       ' already hold 22,50.
                                                                       netto = CStr(B03Tests.Teil(f, "ML_N2").Value)
                                                                       B03Tests.Teil(f, "F8").PerformClick()
                                                                   End Sub)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Equal(22.5D, CDec(netto))
        Assert.Equal(22.5D, CDec(B03Tests.Abfrage(CnnKAIBS, "SELECT ML FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B07M'").Rows(0)(0)))
    End Sub

    ' KABML220's page keys: PageUp in the wage lines pages up, PageDown in the surcharge lines
    ' goes to the first line, each onto the description (BEZ).
    <Fact>
    Public Sub Average_wage_page_keys_go_to_the_description()
        MittellohnProjekt()
        Dim orte As New List(Of String)
        Dim l = Unter("B07M", "KABKK213", "KABML220", "KABML220", Sub(lauf, f)
                                                                       For Each w In {"MLEIN", "ZLEIN"}
                                                                           Dim grid = CType(B03Tests.Teil(f, w), Infragistics.Win.UltraWinGrid.UltraGrid)
                                                                           ' Row 40's FAK cell is made active, so both grids
                                                                           ' must offer a row at index 40.
                                                                           grid.ActiveCell = grid.Rows(40).Cells("FAK")
                                                                           ' PageUp on MLEIN and PageDown on ZLEIN, raised
                                                                           ' through OnKeyDown by reflection.
                                                                           GetType(Control).GetMethod("OnKeyDown", Alle).Invoke(grid, {New KeyEventArgs(If(w = "MLEIN", Keys.PageUp, Keys.PageDown))})
                                                                           ' Records the column key, whether the row moved
                                                                           ' below 40, and whether it reached row 0.
                                                                           orte.Add(grid.ActiveCell.Column.Key & If(grid.ActiveRow.Index < 40, "<40", "") & If(grid.ActiveRow.Index = 0, "=0", ""))
                                                                       Next
                                                                   End Sub)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        ' Both keys end on BEZ; PageDown in the surcharge lines lands on row 0.
        Assert.Equal({"BEZ<40", "BEZ<40=0"}, orte.ToArray)
    End Sub

    ' B07M with the wage lines 1 x 30 and 3 x 20 (average 22.50), no surcharge lines, and the
    ' wage cost type at ML 20.
    Private Shared Sub MittellohnProjekt()
        Projekt("B07M")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each t As String In {"KABKOA", "KABULV"}
                Sql(cmd, "DELETE FROM " & t & " WHERE FIRMA = 1 AND PROJEKT = 'B07M'")
            Next
            ' Wage type 1 at ML 20, which differs from the 22,50 average, so the stored ML shows
            ' the new value.
            Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, KFAK, ZFAK, AGK, WUG, BGK, BFAK, ML) VALUES (1, 'B07M', 'A', '1', 'Lohn', 'Lohn', 'L', 'S', 'F', 1, 1, 1, 1, 1, 1, 20)")
            For Each z As Object() In {New Object() {9000, "Polier", 1D, 30D}, New Object() {9001, "Maurer", 3D, 20D}}
                Sql(cmd, "INSERT INTO KABULV (FIRMA, PROJEKT, VERFAHREN, NUMMER, BEZ, ANZ, FAK) VALUES (1, 'B07M', 'M', ?, ?, ?, ?)", z)
            Next
        End Using
    End Sub

    ' KABNR220 from KABUM218's L_NR prices a position counted in percent ("%") at its unit price
    ' times the quantity over 100, as it does with a target price.
    <Fact>
    Public Sub Recalculation_prices_a_percent_position_at_a_hundredth()
        Projekt("B07P")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each t As String In {"KABKOA", "KABEKT", "KABTL"}
                Sql(cmd, "DELETE FROM " & t & " WHERE FIRMA = 1 AND PROJEKT = 'B07P'")
            Next
            ' Every position is counted in %.
            Sql(cmd, "UPDATE KABPOS SET GRUPPE = 'A', DIM = '%' WHERE FIRMA = 1 AND PROJEKT = 'B07P'")
            Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KAART, ART, BGK_AUS, KFAK, ZFAK, BFAK) VALUES (1, 'B07P', 'A', '2', 'Stoffe', 'M', 'M', 'F', 1, 1, 1.2)")
            Sql(cmd, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, FAK, LEI) VALUES (1, 'B07P', '   :   :   :   :  1:      10:   ', 1, 'Beton', 1, 1)")
            Sql(cmd, "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, FAK, LEI, KOS) VALUES (1, 'B07P', '   :   :   :   :  1:      10:   ', 1, 1, '2', 1, 1, 10)")
        End Using
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B07P")
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "F4").PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABKK213"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABKK213"), "tsm_KABUM218"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABUM218")
                   f.GetType().GetMethod("L_NR", Alle).Invoke(f, Nothing)
                   f.Close()
               End Sub)
        l.Dann(Sub() l.Offen("KABKK213").Close())
        l.Starte("KABPR111")
        Dim r As DataRow = B03Tests.Abfrage(CnnKAIBS, "SELECT EP_KAL, LV_MENGE, GP_KAL FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B07P' AND TEXT = 'Beton'").Rows(0)
        Assert.NotEqual(0D, CDec(r(0)))
        ' GP = round(EP x quantity / 100, 2). With EP 10 x 1,2 = 12, this is 12 x 12,5 / 100 =
        ' 1,50.
        Assert.Equal(Math.Round(CDec(r(0)) * CDec(r(1)) / 100, 2), CDec(r(2)))
    End Sub

    ' KABOP220 sums: a position whose position type is a unit-price-only one (KABPOA NEP) shows
    ' "NEP" and adds nothing to the totals, and a target price typed and then removed again
    ' leaves no difference behind when F5 recalculates: 12,5 x 80 = 1.000,00, no difference.
    <Fact>
    Public Sub Price_optimisation_totals_leave_out_unit_price_only_positions_and_removed_target_prices()
        Projekt("B07N")
        ' Position type 2 with NEP 'T'; the next statement gives it to Schalung.
        B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NEP) VALUES (1, 'B07N', 2, 'E', 'Nur Einheitspreis', 'T')")
        B03Tests.Abfrage(CnnKAIBS, "UPDATE KABPOS SET POSART = '2' WHERE FIRMA = 1 AND PROJEKT = 'B07N' AND TEXT = 'Schalung'")
        Dim werte As New List(Of String)
        Dim l = Unter("B07N", "KABEN220", "KABOP220", "KABOP220", Sub(lauf, f)
                                                                       Dim grid = CType(B03Tests.Teil(f, "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                                                                       ' First 90, then empty, each followed by F5; the
                                                                       ' empty value removes the target price again.
                                                                       For Each ep In {"90", ""}
                                                                           Dim z = Zeile(grid, "KURZ", "Beton")
                                                                           grid.ActiveCell = z.Cells("EP_ZIEL")
                                                                           z.Cells("EP_ZIEL").Value = ep
                                                                           grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                                                                           grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                                                                           B03Tests.Teil(f, "F5").PerformClick()
                                                                       Next
                                                                       werte.Add(CStr(Zeile(grid, "KURZ", "Schalung").Cells("NEP").Value))
                                                                       Dim summe = Zeile(grid, "KURZ", "***Gesamtsummen")
                                                                       werte.Add(CStr(summe.Cells("GP_KALK").Value) & "/" & CStr(summe.Cells("ANG_DIF_LV").Value))
                                                                   End Sub)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        ' Schalung shows NEP. The totals row holds only Beton's 12,5 x 80 = 1.000,00, with
        ' difference 0,00.
        Assert.Equal({"NEP", "1.000,00/0,00"}, werte.ToArray)
    End Sub

    ' KABKR215 into a reference project numbered in five levels: a level-3 and a level-1 heading
    ' typed, with the levels between them standing already, take those levels from the new
    ' position's number (not left blank) into their own numbers.
    <Fact>
    Public Sub Takeover_puts_new_headings_under_the_levels_of_the_new_number()
        Projekt("B07C")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B07S'")
            Sql(cmd, "DELETE FROM KABPRO WHERE FIRMA = 1 AND NUMMER = 'B07S'")
            ' Reference project B07S with one digit for each of its five levels.
            Sql(cmd, "INSERT INTO KABPRO (FIRMA, NUMMER, KUERZEL, STATUS, KUBEZ1, OZ_S5_STELLEN, OZ_S4_STELLEN, OZ_S3_STELLEN, OZ_S2_STELLEN, OZ_S1_STELLEN) VALUES (1, 'B07S', 'REF', 'A', 'Referenz', 1, 1, 1, 1, 1)")
            Sql(cmd, "UPDATE KABPRO SET REFERENZ = 'B07S' WHERE FIRMA = 1 AND NUMMER = 'B07C'")
        End Using
        Dim l As New B03Tests.Lauf
        B03Tests.Aktuell(l, "B07C")
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABEN220"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim grid = CType(B03Tests.Teil(l.Offen("KABEN220"), "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                   grid.ActiveRow = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("OZ").Value).EndsWith("10:   "))
                   B03Tests.Teil(l.Offen("KABEN220"), "F11").PerformClick()
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABKR215")
                   ' Headings are typed for level 3 (number 3, Rohbau) and level 1 (number 5,
                   ' Mauern), with the new number 1.2.3.4.5 and position 30. NEU_ST5 fills the
                   ' first OZ field and NEU_ST1 the fifth.
                   For Each w In {"ST3_NR=3", "ST3_TX=Rohbau", "ST1_NR=5", "ST1_TX=Mauern", "NEU_ST5=1", "NEU_ST4=2", "NEU_ST3=3", "NEU_ST2=4", "NEU_ST1=5", "NEU_POS=30"}
                       B03Tests.Teil(f, w.Split("="c)(0)).Value = w.Split("="c)(1)
                   Next
                   B03Tests.Teil(f, "F8").PerformClick()
               End Sub)
        For Each n In {"KABKR215", "KABEN220"}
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
        Dim oz = B03Tests.Abfrage(CnnKAIBS, "SELECT OZ FROM KABPOS WHERE FIRMA = 1 AND PROJEKT = 'B07S' ORDER BY OZ").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray
        ' The level-3 heading takes 1 and 2 from the new number for the levels above it, and the
        ' level-1 heading takes 1 to 4. ORDER BY OZ puts both headings before the position.
        Assert.Equal({"  1:  2:  3:   :   :        :   ", "  1:  2:  3:  4:  5:        :   ", "  1:  2:  3:  4:  5:      30:   "}, oz)
    End Sub

    ' KABPF220 opened for the first time (no settings row) starts with the factor range 1.2 to
    ' 0.8 (stored scaled by 100000), and marks a position whose own kind is an NEP kind as NEP,
    ' beside a normal one (the kind read for the position, not the first row of another list).
    <Fact>
    Public Sub Position_factors_start_at_the_default_range_and_mark_positions_of_an_NEP_kind()
        Projekt("B07Q")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            ' KAVOR rows of KABPF220 are removed for every user, so the screen opens without
            ' settings.
            Sql(cmd, "DELETE FROM KAVOR WHERE PROGRAMM = 'KABPF220'")
            Sql(cmd, "INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, BEZEICHNUNG, NEP) VALUES (1, 'B07Q', 2, 'E', 'Eventualposition', 'T')")
            Sql(cmd, "UPDATE KABPOS SET GP_KAL = LV_MENGE * EP_KAL WHERE FIRMA = 1 AND PROJEKT = 'B07Q'")
            Sql(cmd, "UPDATE KABPOS SET POSART = '2' WHERE FIRMA = 1 AND PROJEKT = 'B07Q' AND TEXT = 'Schalung'")
        End Using
        Dim werte As New List(Of String)
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B07Q")
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "F4").PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABKK213"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABKK213"), "tsm_KABPF220"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABPF220")
                   ' The factor bounds in invariant format, expected 1,2 and 0,8.
                   werte.Add(CDec(B03Tests.Teil(f, "FAKTOR_MAX").Value).ToString("0.0", Globalization.CultureInfo.InvariantCulture))
                   werte.Add(CDec(B03Tests.Teil(f, "FAKTOR_MIN").Value).ToString("0.0", Globalization.CultureInfo.InvariantCulture))
                   For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(f, "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                       werte.Add(CStr(r.Cells("KURZ").Value) & "=" & CStr(r.Cells("NEP_").Value))
                   Next
                   f.Close()
               End Sub)
        l.Dann(Sub() l.Offen("KABKK213").Close())
        l.Starte("KABPR111")
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        ' Beton (type 1, NEP 'F') shows nothing in NEP_, and Schalung (type 2, NEP 'T') shows NEP.
        Assert.Equal({"1.2", "0.8", "Beton=", "Schalung=NEP"}, werte.ToArray)
    End Sub

    ' KABPA218 takes the unit of each summary row of material from its master record in KASMAT,
    ' for every description listed, not only the last.
    <Fact>
    Public Sub Cost_element_pool_shows_each_material_summary_with_its_master_unit()
        Projekt("B07H")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each t As String In {"KABKOA", "KABEKT", "KABTL"}
                Sql(cmd, "DELETE FROM " & t & " WHERE FIRMA = 1 AND PROJEKT = 'B07H'")
            Next
            Sql(cmd, "DELETE FROM KASMAT WHERE FIRMA = 1 AND KATALOG = 'B07H'")
            Sql(cmd, "UPDATE KABPOS SET GRUPPE = 'A' WHERE FIRMA = 1 AND PROJEKT = 'B07H'")
            Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, KFAK, ZFAK, BFAK) VALUES (1, 'B07H', 'A', '2', 'Stoffe', 'Stoffe', 'M', 'M', 'F', 1, 1, 1)")
            ' Kies and Sand under different positions and different masters.
            For Each z As Object() In {New Object() {"10", 1, "Kies", "B07H1"}, New Object() {"20", 2, "Sand", "B07H2"}}
                Sql(cmd, "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, BEZ, STAMM, FAK, LEI, KOS) VALUES (1, 'B07H', '   :   :   :   :  1:      ' || ? || ':   ', 1, ?, '2', ?, ?, 1, 1, 10)", z)
            Next
            ' Masters in catalog B07H: B07H1 with unit t, B07H2 with unit m3.
            For Each z As Object() In {New Object() {"B07H1", "t"}, New Object() {"B07H2", "m3"}}
                Sql(cmd, "INSERT INTO KASMAT (FIRMA, KATALOG, NUMMER, ME, KPREIS) VALUES (1, 'B07H', ?, ?, 10)", z)
            Next
        End Using
        Dim zeilen As New List(Of String)
        Dim l = Unter("B07H", "KABEN220", "KABPA218", "KABPA218", Sub(lauf, f)
                                                                       Dim grid = CType(B03Tests.Teil(f, "EKANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                                                                       For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In grid.Rows
                                                                           ' Convert.ToString gives an empty string for a NULL
                                                                           ' unit.
                                                                           zeilen.Add(CStr(r.Cells("BEZ").Value).Trim & "=" & Convert.ToString(r.Cells("ME_").Value).Trim)
                                                                       Next
                                                                   End Sub)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Equal({"Kies=t", "Sand=m3"}, zeilen.ToArray)
    End Sub

    ' KABPV215 on a position with a variable already stored: a new variable typed below it is
    ' stored beside it with F8, although the stored one's insert fails on its key first.
    <Fact>
    Public Sub Position_variables_store_a_new_variable_below_a_stored_one()
        Projekt("B07E")
        B03Tests.Abfrage(CnnKAIBS, "DELETE FROM KABPOV WHERE FIRMA = 1 AND PROJEKT = ?", "B07E")
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B07E")
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "F4").PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABEN220"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   ' The stored variable L is inserted once KABEN220 is open, keyed by the
                   ' position it reports in OZAktuell.
                   B03Tests.Abfrage(CnnKAIBS, "INSERT INTO KABPOV (FIRMA, PROJEKT, OZ, NUMMER, WERT, BEZ) VALUES (1, 'B07E', ?, 'L', 2.5, 'Laenge')", CStr(B03Tests.Glob("OZAktuell")))
                   CType(B03Tests.Teil(l.Offen("KABEN220"), "tsm_KABPV215"), ToolStripMenuItem).PerformClick()
               End Sub)
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KABPV215")
                   ' Row 1 is the empty row below the stored L.
                   Dim z = CType(B03Tests.Teil(f, "PVEIN"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows(1)
                   z.Cells("VNR").Value = "B"
                   z.Cells("VWE").Value = "1,5"
                   z.Cells("BEZ").Value = "Breite"
                   B03Tests.Teil(f, "F8").PerformClick()
               End Sub)
        For Each n In {"KABNR220", "KABPV215", "KABEN220"}
            Dim maske As String = n
            l.Dann(Sub()
                       If l.Offen(maske) IsNot Nothing Then l.Offen(maske).Close()
                   End Sub)
        Next
        l.Starte("KABPR111")
        Dim dt As DataTable = B03Tests.Abfrage(CnnKAIBS, "SELECT NUMMER, WERT FROM KABPOV WHERE FIRMA = 1 AND PROJEKT = 'B07E' ORDER BY NUMMER")
        ' Both variables are present, B with 1,50 and L with 2,50.
        Assert.Equal("B/1.50,L/2.50", String.Join(",", dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("NUMMER")).Trim & "/" & CDec(r("WERT")).ToString("0.00", Globalization.CultureInfo.InvariantCulture))))
    End Sub
    ' KABPU220 on a position without quantity (GP 200): a levy of 50 typed into its FAK_ gives the
    ' remaining 150 as its new target price, as for a quantity that cannot be read.
    <Fact>
    Public Sub Levies_on_a_position_without_quantity_leave_the_remaining_price()
        Projekt("B07P")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            ' Beton without quantity, with GP 200.
            Sql(cmd, "UPDATE KABPOS SET LV_MENGE = 0, GP_KAL = 200 WHERE FIRMA = 1 AND PROJEKT = 'B07P' AND TEXT = 'Beton'")
            Sql(cmd, "DELETE FROM KABAOP WHERE FIRMA = 1 AND PROJEKT = 'B07P'")
        End Using
        Dim neu As String = Nothing
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B07P")
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "F4").PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KABKK213"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Offen("KABKK213"), "tsm_KABPU220"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim grid = CType(B03Tests.Teil(l.Offen("KABPU220"), "OZANZ"), Infragistics.Win.UltraWinGrid.UltraGrid)
                   Dim z = Zeile(grid, "KURZ", "Beton")
                   grid.ActiveCell = z.Cells("FAK_")
                   z.Cells("FAK_").Value = "50"
                   grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                   grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                   neu = CStr(z.Cells("NEU_").Value)
               End Sub)
        For Each n In {"KABPU220", "KABKK213"}
            Dim maske As String = n
            l.Dann(Sub()
                       If l.Offen(maske) IsNot Nothing Then l.Offen(maske).Close()
                   End Sub)
        Next
        l.Starte("KABPR111")
        ' 200 - 50 = 150,00.
        Assert.Equal("150,00", neu)
    End Sub

    ' KABSK210 marks the project it works in (KAVOR 210START) for the other users: this user's new
    ' mark holds the project and nothing of another user's mark read before it.
    <Fact>
    Public Sub Quick_costing_marks_its_project_without_another_users_data()
        Projekt("B07S")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM KAVOR WHERE PROGRAMM = '210START'")
            ' Another user's mark with project B0708 and SPALTE=7, ESC-separated.
            Sql(cmd, "INSERT INTO KAVOR (PROGRAMM, BENUTZER, DRVOR) VALUES ('210START', 'MEIER', ?)", "PROJEKT_NR=B0708" & ChrW(27) & "SPALTE=7" & ChrW(27))
        End Using
        Dim marke As String = Nothing
        ' The mark is read while KABSK210 is open.
        Menue("B07S", "KABSK210", Sub(l, f) marke = CStr(B03Tests.Abfrage(CnnKAIBS, "SELECT DRVOR FROM KAVOR WHERE PROGRAMM = '210START' AND BENUTZER = 'IBS'").Rows(0)(0)))
        Assert.Contains("PROJEKT_NR=B07S", marke)
        Assert.DoesNotContain("SPALTE", marke)
    End Sub

    ' KABUB220: an amount above 100 typed into BGK is taken as an amount; answered with
    ' "Eingabeprozentsatz-->BGK" (F2), its share of the overheads (150 of 2,000 = 7.5 %) goes straight
    ' into the BGK factor of the non-wage cost types, not the amount as a percentage.
    <Fact>
    Public Sub Site_overheads_amount_taken_as_direct_percentage_stores_its_share()
        Projekt("B07GB")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each t As String In {"KABKOA", "KABULV", "KABTL", "KABEKT"}
                Sql(cmd, "DELETE FROM " & t & " WHERE FIRMA = 1 AND PROJEKT = 'B07GB'")
            Next
            Sql(cmd, "UPDATE KABPOS SET GRUPPE = 'A' WHERE FIRMA = 1 AND PROJEKT = 'B07GB'")
            For Each z As Object() In {New Object() {"1", "Lohn", "Lohn", "L"}, New Object() {"2", "Stoffe", "Stoffe", "M"}}
                Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, KFAK, ZFAK, AGK, WUG, BGK, BFAK) VALUES (1, 'B07GB', 'A', ?, ?, ?, ?, 'M', 'F', 1, 1, 1, 1, 1, 1)", z)
            Next
            For Each z As Object() In {New Object() {"10", "1", 80D}, New Object() {"20", "2", 1000D}}
                Sql(cmd, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, FAK, LEI) VALUES (1, 'B07GB', '   :   :   :   :  1:      ' || ? || ':   ', 1, 'TL', 1, 1)", z(0))
                Sql(cmd, "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, BEZ, FAK, LEI, KOS) VALUES (1, 'B07GB', '   :   :   :   :  1:      ' || ? || ':   ', 1, 1, ?, 'EKT', 1, 1, ?)", z)
            Next
            ' Overheads are count 2 with FAK 2.000; type 1 again costs 12,5 x 80 = 1.000 and type
            ' 2 3 x 1.000 = 3.000.
            Sql(cmd, "INSERT INTO KABULV (FIRMA, PROJEKT, VERFAHREN, NUMMER, BEZ, FORMEL, FAK, ANZ) VALUES (1, 'B07GB', 'A', 9000, 'Bauleitung', '1000', 2000, 2)")
        End Using
        Dim l = Unter("B07GB", "KABKK213", "KABUB220", "KABUB220", Sub(lauf, f)
                                                                        Dim feld As Object = B03Tests.Teil(f, "BGK")
                                                                        feld.Value = "150"
                                                                        ' A Windows Forms timer ticks on the UI thread
                                                                        ' whenever messages are pumped, including inside the
                                                                        ' question's modal loop. Each tick sets the answer:
                                                                        ' F2 for the percentage question and F1 for any
                                                                        ' other.
                                                                        Using antwort As New Timer With {.Interval = 100}
                                                                            AddHandler antwort.Tick, Sub() lauf.Antwort = If(CStr(B03Tests.Glob("ASKText")).Contains("Eingabeprozentsatz"), "F2", "F1")
                                                                            antwort.Start()
                                                                            ' BGK_Leave is invoked with the field and empty
                                                                            ' event args, as its Leave event would call it.
                                                                            f.GetType().GetMethod("BGK_Leave", Alle).Invoke(f, {feld, EventArgs.Empty})
                                                                        End Using
                                                                        ' The answer goes back to F1 for any later dialog.
                                                                        lauf.Antwort = "F1"
                                                                    End Sub)
        Dim bgk = B03Tests.Abfrage(CnnKAIBS, "SELECT NUMMER, BGK FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B07GB' ORDER BY NUMMER").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)).Trim & "=" & CDec(r(1)).ToString("0.0000", Globalization.CultureInfo.InvariantCulture)).ToArray
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("(=7,50 %)"))
        ' Wage type 1 keeps 1,0000, and type 2 gets 1,0750.
        Assert.Equal({"1=1.0000", "2=1.0750"}, bgk)
    End Sub

    ' KABUB220: a percentage typed into BGK while no non-wage cost type has costs puts the whole
    ' overheads (200) on wage, without an error.
    <Fact>
    Public Sub Site_overheads_percentage_without_non_wage_costs_goes_to_wage()
        Projekt("B07GC")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each t As String In {"KABKOA", "KABULV", "KABTL", "KABEKT"}
                Sql(cmd, "DELETE FROM " & t & " WHERE FIRMA = 1 AND PROJEKT = 'B07GC'")
            Next
            Sql(cmd, "UPDATE KABPOS SET GRUPPE = 'A' WHERE FIRMA = 1 AND PROJEKT = 'B07GC'")
            For Each z As Object() In {New Object() {"1", "Lohn", "Lohn", "L"}, New Object() {"2", "Stoffe", "Stoffe", "M"}}
                Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, KFAK, ZFAK, AGK, WUG, BGK, BFAK) VALUES (1, 'B07GC', 'A', ?, ?, ?, ?, 'M', 'F', 1, 1, 1, 1, 1, 1)", z)
            Next
            Sql(cmd, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, FAK, LEI) VALUES (1, 'B07GC', '   :   :   :   :  1:      10:   ', 1, 'TL', 1, 1)")
            ' Only a wage element (type 1, KOS 80), so no non-wage type has costs.
            Sql(cmd, "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, BEZ, FAK, LEI, KOS) VALUES (1, 'B07GC', '   :   :   :   :  1:      10:   ', 1, 1, '1', 'EKT', 1, 1, 80)")
            Sql(cmd, "INSERT INTO KABULV (FIRMA, PROJEKT, VERFAHREN, NUMMER, BEZ, FORMEL, FAK, ANZ) VALUES (1, 'B07GC', 'A', 9000, 'Bauleitung', '100', 200, 2)")
        End Using
        Dim fehler As String = "", anteile As New List(Of String)
        Dim l = Unter("B07GC", "KABKK213", "KABUB220", "KABUB220", Sub(lauf, f)
                                                                        Dim feld As Object = B03Tests.Teil(f, "BGK")
                                                                        feld.Value = "10"
                                                                        ' Called through reflection, the handler's exception
                                                                        ' arrives wrapped in a TargetInvocationException,
                                                                        ' whose inner message is kept.
                                                                        Try
                                                                            f.GetType().GetMethod("BGK_Leave", Alle).Invoke(f, {feld, EventArgs.Empty})
                                                                        Catch ex As TargetInvocationException
                                                                            fehler = ex.InnerException.Message
                                                                        End Try
                                                                        For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In CType(B03Tests.Teil(f, "KAANZ"), Infragistics.Win.UltraWinGrid.UltraGrid).Rows
                                                                            anteile.Add(CStr(r.Cells("NUMMER").Value).Trim & "=" & CStr(r.Cells("BGB").Value))
                                                                        Next
                                                                    End Sub)
        Assert.Equal("", fehler)
        Assert.Equal(New String() {}, l.Fehler.ToArray)
        ' Only type 1 is listed, with the whole 200,00.
        Assert.Equal({"1=200,00"}, anteile.ToArray)
    End Sub

    ' KABZG220 (surcharges, from KABEN220's menu) on a project whose status is archived (KASPST
    ' ARCHIV 'T'): the screen says the surcharges are protected, and F8 stays off.
    <Fact>
    Public Sub Surcharges_of_an_archived_project_cannot_be_saved()
        Projekt("B07P")
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Sql(cmd, "DELETE FROM KASPST WHERE FIRMA = 1 AND STATUS = 'B7'")
            ' Status B7 is made an archive status, and the project is given that status.
            Sql(cmd, "INSERT INTO KASPST (FIRMA, STATUS, ARCHIV) VALUES (1, 'B7', 'T')")
            Sql(cmd, "UPDATE KABPRO SET STATUS = 'B7' WHERE FIRMA = 1 AND NUMMER = 'B07P'")
            Sql(cmd, "DELETE FROM KABKOA WHERE FIRMA = 1 AND PROJEKT = 'B07P'")
            Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, KFAK, ZFAK, AGK, WUG, BGK, BFAK) VALUES (1, 'B07P', 'A', '1', 'Lohn', 'LO', 'L', 'L', 'F', 1, 1, 1, 1, 1, 1)")
        End Using
        ' Starts True, so the assert fails unless the step ran and found F8 disabled.
        Dim f8 As Boolean = True
        Dim l = Unter("B07P", "KABEN220", "KABZG220", "KABZG220", Sub(lauf, f) f8 = CType(B03Tests.Teil(f, "F8"), Control).Enabled)
        Assert.Contains(l.Meldungen, Function(m) m.Contains("[-->Projektstatus]"))
        Assert.False(f8)
    End Sub

    ' KAL266's list of cost types (tsm_KA) for project B07J: an hourly wage element (rate 40,
    ' 0.5 hours, quantity factor KOF 2) adds 40 * 2 * 0.5 = 40.00, the factor taken once.
    <Fact>
    Public Sub EFB_cost_type_list_takes_the_quantity_factor_once()
        Projekt("B07J")
        Dim oz As String = "   :   :   :   :  1:      10:   "
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            For Each t As String In {"KABKOA", "KABEKT", "KABTL"}
                Sql(cmd, "DELETE FROM " & t & " WHERE FIRMA = 1 AND PROJEKT = 'B07J'")
            Next
            Sql(cmd, "UPDATE KABPOS SET GRUPPE = 'A', KZ_WIEVOR = 'T' WHERE FIRMA = 1 AND PROJEKT = 'B07J' AND TEXT = 'Beton'")
            Sql(cmd, "INSERT INTO KABKOA (FIRMA, PROJEKT, GRUPPE, NUMMER, BEZ, KBEZ, KAART, ART, BGK_AUS, KFAK, ZFAK, BFAK, ML) VALUES (1, 'B07J', 'A', '1', 'Lohn', 'Lohn', 'L', 'S', 'F', 1, 1, 1, 40)")
            Sql(cmd, "INSERT INTO KABTL (FIRMA, PROJEKT, OZ, NR, BEZ, FAK, LEI) VALUES (1, 'B07J', ?, 1, 'Beton', 1, 1)", oz)
            ' The element has FAK 1, LEI 1, KOF 2 and STD 0,5, under wage type 1 at ML 40: 40 x 2
            ' x 0,5 = 40,00. Taking KOF twice would give 80,00.
            Sql(cmd, "INSERT INTO KABEKT (FIRMA, PROJEKT, OZ, TL, NR, KA, BEZ, FAK, LEI, KOF, STD) VALUES (1, 'B07J', ?, 1, 1, '1', 'Maurer', 1, 1, 2, 0.5)", oz)
        End Using
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "B07J_" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp & "DV")
        IO.File.WriteAllText(tmp & "DV" & IO.Path.DirectorySeparatorChar & "KAL266.LST", "")
        Dim betrag As Object = Nothing
        Dim l As New B03Tests.Lauf
        l.Dann(Sub()
                   B03Tests.Glob("DRUCKVORLAGEN") = tmp & "DV"
                   B03Tests.Glob("TMPDIR") = tmp
                   B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B07J"
               End Sub)
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "F4").PerformClick())
        l.Dann(Sub() CType(B03Tests.Teil(l.Haupt, "tsm_KAL266"), ToolStripMenuItem).PerformClick())
        l.Dann(Sub()
                   Dim f As Form = l.Offen("KAL266")
                   CType(B03Tests.Teil(f, "tsm_KA"), ToolStripItem).PerformClick()
                   ' dtKA is the private table behind the list. The value is read only if the
                   ' table, a first row and the column 1/Lohn all exist.
                   Dim dt As DataTable = CType(GetType(BAR.KAL266).GetField("dtKA", Alle).GetValue(f), DataTable)
                   If dt IsNot Nothing AndAlso dt.Rows.Count > 0 AndAlso dt.Columns.Contains("1/Lohn") Then betrag = dt.Rows(0)("1/Lohn")
                   If l.Offen("KAL266") IsNot Nothing Then l.Offen("KAL266").Close()
               End Sub)
        l.Starte("KABPR111")
        IO.Directory.Delete(tmp, True)
        ' CDec(Nothing) is 0, so a missing table or column fails this assert with 0 instead of an
        ' exception.
        Assert.Equal(40D, CDec(betrag))
    End Sub

End Class
