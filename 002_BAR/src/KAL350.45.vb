' Builds a quantity comparison for one project: for each KABPOS position with KZ_STUFE false, the
' bill quantity (LV_MENGE) is set against an actual quantity from L_SOLL_IST_IM, or against
' FA_MENGE when that lookup returns zero. Difference, percentage, surplus and shortfall amounts
' are then derived from them. Each position goes into two places: DATBL, a table of formatted text
' columns plus decimal copies that is bound to the grid DRANZ, and dtEX, a table of
' semicolon-separated lines. The menu flags decide the output after binding: tsm_PDF publishes the
' grid as a PDF, tsm_MAKRO writes dtEX to a text file for KASOUT.OUTEXCEL, and otherwise the grid
' is exported to an .xls file and opened in Excel. Dialogs follow one protocol: ASKText is filled
' through GL.PutItemID, DollarStatus is zeroed, and ASK is called.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports System.Windows.Forms
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports System.Drawing.Printing

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Runs the whole comparison. It reads the positions, fills DATBL and dtEX row by row, binds
    ''' DRANZ, and then takes exactly one output path. An empty result, a user abort, the PDF path
    ''' and any exception in the main block all leave the method before the Excel and text-file
    ''' outputs that follow the Try.
    ''' </summary>
    Private Sub L_SOLL_IST()
        '-----------------------------
        '25.06.2012 zuerst Sollwerte (KABPOS) aufbauen und Ist-Werte später aufaddieren , nicht doppelte Positionen !!!
        '------------------------------------
        '30.05.2012   nur EL Stellen !!!
        '21.08.2008   Formularausdrucke
        '15.12.2015   Aufruf vom WORD ein- und ausschaltbar
        '---------------
        DRANZ.DataSource = Nothing
        ' The wait cursor stays up until one of the exits resets it to Arrow or Default.
        Cursor.Current = Cursors.WaitCursor
        ' The command is disposed in the Finally block. This also happens on every Exit Sub taken
        ' inside the Try.
        Dim CMD As New Odbc.OdbcCommand
        Dim HIER As String
        CMD.Parameters.Clear()
        Try
            ' Uses the shared ODBC connection cnnPGMKAIBS. It is not opened or closed here, so it
            ' must already be usable.
            CMD.Connection = cnnPGMKAIBS
            'Alle Positionen einlesen  
            CMD.CommandText = _
                "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY OZ"
            CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' OZ is compared as a character value against this fixed string, and only positions
            ' sorting after it are read. ORDER BY OZ fixes the row order of the grid and of the
            ' export.
            CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
            ' The boolean KZ_STUFE parameter is built by the shared helper, so only rows with the
            ' flag false are returned.
            GL.DBZugriff.MacheCmdParameterBool(CMD, "KZ_STUFE", False)
            CMD.CommandType = CommandType.Text
            daKABPOS.SelectCommand = CMD
            dtKABPOS = New Data.DataTable
            ' dtKABPOS is replaced on each run, so positions from an earlier call do not carry
            ' over.
            daKABPOS.Fill(dtKABPOS)
            ' No matching positions: an information dialog is shown and the method returns. DRANZ
            ' was already cleared above, so the grid stays empty.
            If dtKABPOS.Rows.Count = 0 Then
                'Tabelle leer 
                ASKText = ""
                ' Dialog protocol: T0 to T5 are text lines, B0 to B5 are button captions (empty
                ' means no button), and BI is a one-letter icon code. The same pattern repeats for
                ' every dialog below.
                GL.PutItemID(ASKText, "T0", "Keine Positionen gefunden")
                GL.PutItemID(ASKText, "T1", "")
                GL.PutItemID(ASKText, "T2", "")
                GL.PutItemID(ASKText, "T3", "")
                GL.PutItemID(ASKText, "T4", "")
                GL.PutItemID(ASKText, "T5", "")
                GL.PutItemID(ASKText, "B0", "OK")
                GL.PutItemID(ASKText, "B1", "")
                GL.PutItemID(ASKText, "B2", "")
                GL.PutItemID(ASKText, "B3", "")
                GL.PutItemID(ASKText, "B4", "")
                GL.PutItemID(ASKText, "B5", "")
                GL.PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
            ' Starts the progress display with the row count. Every later exit that got past this
            ' point calls L_PB_ANZ with "AUS" to close it.
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            ' The cost-centre prefix "[KTR] " is added only when it is not already there, so
            ' repeated runs on the same form do not stack it.
            If DD_KTR.Text <> "" AndAlso Not ProjektExcel.StartsWith("[" & DD_KTR.Text & "] ") Then ProjektExcel = "[" & DD_KTR.Text & "] " & ProjektExcel
            ' dtEX is rebuilt from scratch. Its first three rows are a title, a sheet-range line
            ' and a column header, and each position then adds one line.
            dtEX.Rows.Clear()
            dtEX.Columns.Clear()
            dtEX.Columns.Add("SATZ", GetType(System.String))
            dtEX.Rows.Add(";;" & "Mengen Soll/Istvergleich vom " & Today & " für: " & ProjektExcel)

            dtEX.Rows.Add(";Blatt Von: 0 / Blatt bis: ZZZZZZZZZZ")
            ' The header names the fields in the same order as the data lines written in the loop.
            ' Each line starts with a record tag, which leaves the header's first field empty.
            dtEX.Rows.Add(";Ordnungszahl;Sollmenge;Istmenge;Absolut;Prozent;EP;ME;PA;Leistungsbeschreibung")
            '--------------------------------------------

            Dim DATBL As New System.Data.DataTable
            ' The string columns hold display text for the grid and PDF. The decimal columns
            ' (ending in N) hold the same values unformatted, for the Excel export of the grid.
            DATBL.Columns.Add("DOZ", GetType(System.String))           'DIFFERENZ ORDNUNGSZAHL
            DATBL.Columns.Add("SOL", GetType(System.String))           'SOLL-MENGEN
            DATBL.Columns.Add("IST", GetType(System.String))           'IST MENGEN
            DATBL.Columns.Add("DIF", GetType(System.String))           'DIFFERENZ MENGEN
            DATBL.Columns.Add("PRO", GetType(System.String))           'PROZENT MENGEN
            DATBL.Columns.Add("ME_", GetType(System.String))
            DATBL.Columns.Add("BEZ", GetType(System.String))
            DATBL.Columns.Add("EPF", GetType(System.String))
            DATBL.Columns.Add("GPF", GetType(System.String))
            DATBL.Columns.Add("MIN", GetType(System.String))
            DATBL.Columns.Add("MER", GetType(System.String))
            DATBL.Columns.Add("HER", GetType(System.String))
            DATBL.Columns.Add("SON", GetType(System.Decimal))           'SOLL-MENGEN FÜR Excelexport
            DATBL.Columns.Add("ISN", GetType(System.Decimal))           'IST MENGEN FÜR Excelexport
            DATBL.Columns.Add("DIN", GetType(System.Decimal))           'DIFFERENZ MENGEN FÜR Excelexport
            DATBL.Columns.Add("PRN", GetType(System.Decimal))           'PROZENT MENGEN FÜR Excelexport
            DATBL.Columns.Add("EPN", GetType(System.Decimal))
            DATBL.Columns.Add("GPN", GetType(System.Decimal))
            DATBL.Columns.Add("NIN", GetType(System.Decimal))
            DATBL.Columns.Add("MEN", GetType(System.Decimal))
            Dim X As Integer
            Dim SATZ As Integer = 0
            ' These accumulators are declared once, outside the loop. MER and MIN are only
            ' assigned in their own branch, so each keeps its last value across positions.
            Dim ANZ_DE, SOL, DIN, PRZ, EP, GPF, MIN, MER As Decimal
            ANZ_DE = 0
            SOL = 0
            DIN = 0
            PRZ = 0
            EP = 0
            GPF = 0
            MIN = 0
            MER = 0
            HIER = ""

            Try
                ' Reading row 0 throws when dtKABPRO is Nothing or has no rows. The catch then
                ' calls L_HOLE_PR, so the project data is reloaded only in that case.
                If GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim() = "" Then
                    PROJEKT_AKT = PROJEKT_AKT
                End If
            Catch ex As Exception
                L_HOLE_PR()
            End Try
            '------------------------------
            If DD_KTR.Text <> "" AndAlso Not ProjektExcel.StartsWith("[" & DD_KTR.Text & "] ") Then ProjektExcel = "[" & DD_KTR.Text & "] " & ProjektExcel
            '----------------------------
            Dim ROW As System.Data.DataRow = DATBL.NewRow
            ' The first DATBL row carries only the title in DOZ. When tsm_PDF is set, this row is
            ' deleted again before binding.
            ROW.Item("DOZ") = "Mengen Soll/Istvergleich für: " & ProjektExcel & " vom: " & Today
            DATBL.Rows.Add(ROW)

            ' LEI_BEZ holds a double quote character. It wraps the position number and text in
            ' each export line so that semicolons inside them do not split fields.
            Dim LEI_BEZ As String = ChrW(34)
            Dim LV_ART_BEZ As String = ""
            iBS_SetStatusText("Soll/Istvergleich aktiv...")
            Refresh()
            ' DruckenAktiv is set before the loop and only checked after DoEvents. Any code that
            ' runs during DoEvents and clears it makes the loop stop at the next progress step.
            DruckenAktiv = True
            '30.04.2010
            'HIER Einlesen der Positionen !!!!!!!!!

            For X = 0 To dtKABPOS.Rows.Count - 1

                ' The progress step interval grows with the row count so that the bar advances a
                ' bounded number of times. For example, 750 rows fall into the Mod 100 band,
                ' giving steps at X = 100, 200 … 700, which is seven steps. Below 50 rows SATZ
                ' stays 0, and since X > 0 is also required, every position after the first
                ' triggers an update.
                If dtKABPOS.Rows.Count < 50 Then
                    SATZ = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    SATZ = X Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    SATZ = X Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    SATZ = X Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    SATZ = X Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    SATZ = X Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    SATZ = X Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    SATZ = X Mod 500
                Else
                    SATZ = X Mod 1000
                End If
                If SATZ = 0 And X > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & X & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                    ' DoEvents keeps the form responsive during the loop and lets pending input
                    ' run before DruckenAktiv is tested.
                    Application.DoEvents()
                    If Not DruckenAktiv Then
                        ASKText = ""
                        GL.PutItemID(ASKText, "T0", "Der Druckvorgang wurde vom Benutzer abgebrochen!")
                        GL.PutItemID(ASKText, "T1", "")
                        GL.PutItemID(ASKText, "T2", "")
                        GL.PutItemID(ASKText, "T3", "")
                        GL.PutItemID(ASKText, "T4", "")
                        GL.PutItemID(ASKText, "T5", "")
                        GL.PutItemID(ASKText, "B0", "OK")
                        GL.PutItemID(ASKText, "B1", "")
                        GL.PutItemID(ASKText, "B2", "")
                        GL.PutItemID(ASKText, "B3", "")
                        GL.PutItemID(ASKText, "B4", "")
                        GL.PutItemID(ASKText, "B5", "")
                        GL.PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        ASK()
                        ' Abort path: the F7 caption is reset, progress is closed, L_ENDE is
                        ' called and nothing is bound or exported. DRANZ remains empty from the
                        ' start of the method.
                        F7.Text = "F7: Ende"
                        DruckenAktiv = False
                        L_PB_ANZ("AUS", 0)
                        Cursor.Current = Cursors.Default
                        L_ENDE()
                        Exit Sub
                    End If
                End If
                '--------------------------------------
                HIER = ""                       'SOLL Ist -Stichwort
                ' OZ and the G_ fields are handed to KAS113_LSHIFT. G_DROZ, read afterwards, is
                ' the position number shown in the grid and written to the export line.
                KAS113.KAS113_LSHIFT(dtKABPOS.Rows(X).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                ' Looks up the position type text for POSART into LV_ART_BEZ. That value is not
                ' used further in this method.
                L_LESE_PA(GL.GLModule.iBSStr(dtKABPOS.Rows(X).Item("POSART")).Trim(), LV_ART_BEZ)
                ' SOL receives the actual quantity and HIER a keyword for its source. If the
                ' lookup gives zero and FA_MENGE is positive, FA_MENGE is used instead, tagged
                ' "Gesamtmengenfaktura".
                L_SOLL_IST_IM(dtKABPOS.Rows(X).Item("OZ"), SOL, HIER)
                If SOL = 0 Then
                    If GL.GLModule.iBSDec(dtKABPOS.Rows(X).Item("FA_MENGE")) > 0 Then
                        SOL = GL.GLModule.iBSDec(dtKABPOS.Rows(X).Item("FA_MENGE"))
                        HIER = "Gesamtmengenfaktura"
                    End If
                End If
                ' Without tsm_HER the source keyword is dropped, so the HER column stays empty.
                If tsm_HER.Checked = False Then HIER = ""
                ' With tsm_IST set, positions with no actual quantity are skipped entirely, in
                ' both the grid and dtEX.
                If tsm_IST.Checked And SOL = 0 Then
                    Continue For
                End If
                '--------30.05.2012---------------
                'SOLL und Ist auswählbar
                '----------------------------------------
                ANZ_DE = GL.GLModule.iBSDec(dtKABPOS.Rows(X).Item("LV_MENGE"))
                EP = GL.GLModule.iBSDec(dtKABPOS.Rows(X).Item("EP_FAK"))
                ' DIN is actual minus bill quantity, so a negative value means less was done than
                ' billed. Note the column mapping: "SOL" shows LV_MENGE (ANZ_DE), and "IST" shows
                ' the looked-up actual (SOL).
                DIN = SOL - ANZ_DE
                Dim ROW2 As System.Data.DataRow = DATBL.NewRow
                ROW2.Item("DOZ") = G_DROZ
                ' Text-file mode formats without digit grouping and leaves the decimal copies
                ' SON/ISN/DIN unset. Grid mode groups digits, blanks zeros and fills the decimal
                ' copies.
                If tsm_MAKRO.Checked = True Then
                    ROW2.Item("SOL") = ANZ_DE.ToString("########0.000")
                    ROW2.Item("IST") = SOL.ToString("########0.000")
                    ROW2.Item("DIF") = DIN.ToString("########0.000")
                Else
                    ROW2.Item("SOL") = ANZ_DE.ToString("###,###,##0.000")
                    ROW2.Item("IST") = SOL.ToString("###,###,##0.000")
                    ' Zero blanking compares against "0,000", which is a zero formatted with a
                    ' comma as the decimal separator. The same holds for "0,00" further below.
                    If ROW2.Item("IST") = "0,000" Then ROW2.Item("IST") = ""
                    ROW2.Item("DIF") = DIN.ToString("###,###,##0.000")
                    If ROW2.Item("DIF") = "0,000" Then ROW2.Item("DIF") = ""
                    ROW2.Item("SON") = ANZ_DE
                    ROW2.Item("ISN") = SOL
                    ROW2.Item("DIN") = DIN
                End If
                ' A zero bill quantity would divide by zero, so the percentage is left blank and
                ' PRN is set to 0.
                If ANZ_DE = 0 Then
                    PRZ = 0
                    ROW2.Item("PRO") = ""
                    ROW2.Item("PRN") = 0
                Else
                    ' Actual as a percentage of the bill quantity, rounded to 2 places away from
                    ' zero. For example, LV_MENGE 200 and actual 150 give 150*100/200 = 75.00.
                    PRZ = Math.Round(((SOL * 100) / ANZ_DE), 2, MidpointRounding.AwayFromZero)
                    If tsm_MAKRO.Checked = True Then
                        ROW2.Item("PRO") = PRZ.ToString("########0.00")
                    Else
                        ROW2.Item("PRO") = PRZ.ToString("###,###,##0.00")
                    End If
                    ROW2.Item("PRN") = PRZ
                End If
                ' A surplus (DIN ≥ 0) is valued as MER = DIN*EP; for example, DIN 30 and EP 12.50
                ' give 375.00. A shortfall is valued as MIN = -(DIN*EP); for example, DIN -50 and
                ' EP 12.50 give 625.00. That value goes into MIN/NIN, and MEN ends as 0.
                If DIN >= 0 Then
                    ROW2.Item("MIN") = ""
                    MER = Math.Round(DIN * EP, 2, MidpointRounding.AwayFromZero)
                    If tsm_MAKRO.Checked = True Then
                        ROW2.Item("MER") = MER.ToString("########0.00")
                    Else
                        ROW2.Item("MER") = MER.ToString("###,###,##0.00")
                    End If
                    ROW2.Item("NIN") = 0
                    ROW2.Item("MEN") = MER
                Else
                    ROW2.Item("MEN") = 0
                    ROW2.Item("MEN") = MER
                    MIN = Math.Round(((-1) * (DIN * EP)), 2, MidpointRounding.AwayFromZero)
                    If tsm_MAKRO.Checked = True Then
                        ROW2.Item("MIN") = MIN.ToString("########0.00")
                    Else
                        ROW2.Item("MIN") = MIN.ToString("###,###,##0.00")
                    End If
                    ROW2.Item("NIN") = MIN
                    ROW2.Item("MEN") = 0
                End If

                '------------------------------------
                If tsm_MAKRO.Checked = True Then
                    ROW2.Item("EPF") = GL.GLModule.iBSDec(dtKABPOS.Rows(X).Item("EP_FAK")).ToString("########0.00")
                    ' For a position with NEP_Position set, the total price column shows "0.00" or
                    ' stays blank. GPN below still receives SOL*EP.
                    If NEP_Position Then
                        ROW2.Item("GPF") = "0.00"
                    Else
                        ' The total is actual quantity times the unit price EP_FAK, rounded to 2
                        ' places. For example, 150 × 12.50 = 1875.00.
                        ROW2.Item("GPF") = (Math.Round(SOL * EP, 2, MidpointRounding.AwayFromZero)).ToString("########0.00")
                    End If

                Else
                    ROW2.Item("EPF") = GL.GLModule.iBSDec(dtKABPOS.Rows(X).Item("EP_FAK")).ToString("###,###,##0.00")
                    If ROW2.Item("EPF") = "0,00" Then ROW2.Item("EPF") = ""
                    If NEP_Position Then
                        ROW2.Item("GPF") = ""
                    Else
                        ROW2.Item("GPF") = (Math.Round(SOL * EP, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                        If ROW2.Item("GPF") = "0,00" Then ROW2.Item("GPF") = ""
                    End If
                End If
                ROW2.Item("EPN") = GL.GLModule.iBSDec(dtKABPOS.Rows(X).Item("EP_FAK"))
                ROW2.Item("GPN") = (Math.Round(SOL * EP, 2, MidpointRounding.AwayFromZero))
                ROW2.Item("BEZ") = GL.GLModule.iBSStr(dtKABPOS.Rows(X).Item("TEXT")).Trim()
                ' For PDF output with tsm_PDF_1 set, the description is flattened to one line and
                ' cut to its first 40 characters so that it fits the print column.
                If tsm_PDF.Checked And tsm_PDF_1.Checked Then
                    '-----------------------------------------------
                    '13.05.2012  Falls als PDF ausgegeben wird auf Druckfeldbreite kürzen
                    ROW2.Item("BEZ") = ROW2.Item("BEZ").replace(vbCrLf, " ")
                    If ROW2.Item("BEZ").length > 40 Then
                        ROW2.Item("BEZ") = ROW2.Item("BEZ").substring(0, 40)
                    End If
                    '--------------------------------------
                End If
                ROW2.Item("ME_") = GL.GLModule.iBSStr(dtKABPOS.Rows(X).Item("DIM")).Trim()
                ROW2.Item("HER") = HIER
                ' Export text is made single-line: CRLF becomes a space, then any remaining lone
                ' LF or CR is removed, so one position yields exactly one line.
                Dim Text As String = GL.GLModule.iBSStr(dtKABPOS.Rows(X).Item("TEXT")).Trim().Replace(vbCrLf, " ")
                Text = Text.Replace(vbLf, "")
                Text = Text.Replace(vbCr, "")
                DATBL.Rows.Add(ROW2)

                ' Line layout: record tag, quoted position number, bill quantity, actual,
                ' difference, percent, EP rounded to 2 places, unit, "NEP" or empty, quoted text.
                ' The numbers are concatenated with the current culture's formatting.
                If NEP_Position Then
                    dtEX.Rows.Add("A333PAAL;" & LEI_BEZ & G_DROZ & LEI_BEZ & ";" & ANZ_DE & ";" & SOL & ";" & DIN & ";" & PRZ & ";" & GL.GLModule.iBSDec(EP.ToString("########0.00")) & ";" & GL.GLModule.iBSStr(dtKABPOS.Rows(X).Item("DIM")).Trim() & ";" & "NEP;" & LEI_BEZ & Text & LEI_BEZ & ";")
                Else
                    dtEX.Rows.Add("A333PAAL;" & LEI_BEZ & G_DROZ & LEI_BEZ & ";" & ANZ_DE & ";" & SOL & ";" & DIN & ";" & PRZ & ";" & GL.GLModule.iBSDec(EP.ToString("########0.00")) & ";" & GL.GLModule.iBSStr(dtKABPOS.Rows(X).Item("DIM")).Trim() & ";" & ";" & LEI_BEZ & Text & LEI_BEZ & ";")
                End If
            Next
            '------------------------
            '-------------25.06.2012
            If tsm_PDF.Checked Then DATBL.Rows(0).Delete()
            '------------------------
            DRANZ.DataSource = DATBL

            ' PDF path: cells are forced to black on white so that the grid's screen colouring
            ' does not reach the document, and the grid is then exported as it is bound.
            If tsm_PDF.Checked Then
                Dim row3 As UltraGridRow
                For Each row3 In DRANZ.Rows
                    Dim cell As UltraGridCell
                    For Each cell In row3.Cells
                        cell.Appearance.ForeColor = Color.Black
                        cell.Appearance.BackColor = Color.White
                    Next
                Next

                ' The target is TMPDIR followed directly by the user name and ".pdf", with no
                ' separator added here. A file left over from an earlier run is deleted first.
                Dim Ziel As String = TMPDIR + AppVar.BENUTZER & ".pdf"
                Try
                    If System.IO.File.Exists(Ziel) Then 'evtl. vorhande Datei löschen 
                        'Datei löschen
                        System.IO.File.Delete(Ziel)
                    End If
                Catch ex As Exception
                    ' If the old file cannot be deleted, the user is told but the method carries
                    ' on. Publish below may then fail on the same file.
                    ASKText = ""
                    GL.PutItemID(ASKText, "T0", "Die Datei '" & Ziel & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
                    GL.PutItemID(ASKText, "T1", "")
                    GL.PutItemID(ASKText, "T2", "")
                    GL.PutItemID(ASKText, "T3", "")
                    GL.PutItemID(ASKText, "T4", "")
                    GL.PutItemID(ASKText, "T5", "")
                    GL.PutItemID(ASKText, "B0", "OK")
                    GL.PutItemID(ASKText, "B1", "")
                    GL.PutItemID(ASKText, "B2", "")
                    GL.PutItemID(ASKText, "B3", "")
                    GL.PutItemID(ASKText, "B4", "")
                    GL.PutItemID(ASKText, "B5", "")
                    GL.PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                End Try

                iBS_SetStatusText("Export-->PDF aktiv...[-->" & Ziel & "]")
                Refresh()
                Dim Report As New Infragistics.Documents.Reports.Report.Report
                Dim DSection As Infragistics.Documents.Reports.Report.Section.ISection = Report.AddSection
                Dim pg = DSection.PageNumbering

                ' Page numbering uses today's date as its template and is placed at the top left.
                ' SkipFirst leaves the first page without it.
                pg.Template = [Date].Today
                pg.SkipFirst = True
                pg.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Top
                pg.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
                pg.First = 1
                ' Paper size and orientation are set on the exporter before Export, so they apply
                ' to this section.
                UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait

                UltraGridDocumentExporter.Export(DRANZ, DSection)
                ' PDF_Erstellt separates a failure while publishing, which is only reported, from
                ' a failure after the file exists, which leads to a second attempt to display it
                ' in the catch.
                Dim PDF_Erstellt As Boolean = False
                Try
                    iBS_SetStatusText("Starten von PDF aktiv...[-->" & Ziel & "]")
                    Refresh()
                    Report.Publish(Ziel, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                    PDF_Erstellt = True
                    ' There is a short pause between publishing and opening the file in the
                    ' viewer.
                    System.Threading.Thread.Sleep(100)
                    PDF_Anzeige("A", Ziel)
                    If WORD_Aufruf Then
                        ASKText = ""
                        GL.PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                        GL.PutItemID(ASKText, "T1", "")
                        GL.PutItemID(ASKText, "T2", "")
                        GL.PutItemID(ASKText, "T3", "")
                        GL.PutItemID(ASKText, "T4", "")
                        GL.PutItemID(ASKText, "T5", "")
                        GL.PutItemID(ASKText, "B0", "Nein")
                        GL.PutItemID(ASKText, "B1", "Ja")
                        GL.PutItemID(ASKText, "B2", "")
                        GL.PutItemID(ASKText, "B3", "")
                        GL.PutItemID(ASKText, "B4", "")
                        GL.PutItemID(ASKText, "B5", "")
                        GL.PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()

                        ' Word is started only when the dialog returns DollarStatus 2. The path is
                        ' quoted so that spaces survive as a single argument, and ".pdf" is
                        ' appended only if the path lacks it.
                        If DollarStatus = 2 Then
                            '19.11.2020
                            Try
                                If Ziel.ToLower.IndexOf(".pdf") < 0 Then
                                    Process.Start("WINWORD.EXE", ChrW(34) & Ziel & ".pdf" & ChrW(34))
                                Else

                                    Process.Start("WINWORD.EXE", ChrW(34) & Ziel & ChrW(34))
                                End If
                            Catch ex As Exception
                                ' A failure to start Word is reported through GL.Fehlermeldung.
                                ' The PDF flow then continues.
                                Dim FM As GL.Fehlermeldung = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                            End Try

                        End If
                    End If
                Catch ex As Exception
                    ' Publishing did not finish: the error is reported and no viewer or Word step
                    ' follows.
                    If Not PDF_Erstellt Then
                        Dim FM As GL.Fehlermeldung = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    Else
                    Try
                        ' The file exists, so display and the optional Word step are tried once
                        ' more, in the same sequence as above.
                        PDF_Anzeige("A", Ziel)
                        If WORD_Aufruf Then
                            ASKText = ""
                            GL.PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                            GL.PutItemID(ASKText, "T1", "")
                            GL.PutItemID(ASKText, "T2", "")
                            GL.PutItemID(ASKText, "T3", "")
                            GL.PutItemID(ASKText, "T4", "")
                            GL.PutItemID(ASKText, "T5", "")
                            GL.PutItemID(ASKText, "B0", "Nein")
                            GL.PutItemID(ASKText, "B1", "Ja")
                            GL.PutItemID(ASKText, "B2", "")
                            GL.PutItemID(ASKText, "B3", "")
                            GL.PutItemID(ASKText, "B4", "")
                            GL.PutItemID(ASKText, "B5", "")
                            GL.PutItemID(ASKText, "BI", "?")
                            DollarStatus = 0
                            ASK()

                            If DollarStatus = 2 Then
                                '19.11.2020
                                Try
                                    If Ziel.ToLower.IndexOf(".pdf") < 0 Then
                                        Process.Start("WINWORD.EXE", ChrW(34) & Ziel & ".pdf" & ChrW(34))
                                    Else

                                        Process.Start("WINWORD.EXE", ChrW(34) & Ziel & ChrW(34))
                                    End If
                                Catch ex2 As Exception
                                    Dim FM As GL.Fehlermeldung = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex2, False, "")
                                End Try

                            End If
                        End If
                    Catch ex3 As Exception
                        ASKText = ""
                        Dim meldung As String = ""
                        ' The message names the configured viewer: PDFVIEWER_USER takes precedence
                        ' over PDFVIEWER, and "Acrord32" is named when both are empty.
                        If PDFVIEWER_USER <> "" Then


                            meldung = "Die Datei '" & Ziel & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER_USER & vbCrLf & "eingestellt!"
                        ElseIf PDFVIEWER <> "" Then

                            meldung = "Die Datei '" & Ziel & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!"
                        Else

                            meldung = "Die Datei '" & Ziel & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & "Acrord32" & vbCrLf & "eingestellt!"

                        End If

                        GL.PutItemID(ASKText, "T0", meldung)
                        GL.PutItemID(ASKText, "T1", "")
                        GL.PutItemID(ASKText, "T2", "")
                        GL.PutItemID(ASKText, "T3", "")
                        GL.PutItemID(ASKText, "T4", "")
                        GL.PutItemID(ASKText, "T5", "")
                        GL.PutItemID(ASKText, "B0", "OK")
                        GL.PutItemID(ASKText, "B1", "")
                        GL.PutItemID(ASKText, "B2", "")
                        GL.PutItemID(ASKText, "B3", "")
                        GL.PutItemID(ASKText, "B4", "")
                        GL.PutItemID(ASKText, "B5", "")
                        GL.PutItemID(ASKText, "BI", "F")
                        DollarStatus = 0
                        ASK()

                    End Try
                    End If
                End Try
                Cursor.Current = Cursors.Arrow
                L_PB_ANZ("AUS", 0)
                iBS_SetStatusText("Fertig")
                Refresh()

                ' PDF mode ends here. The Finally block disposes the command, and the text-file
                ' and Excel outputs after the Try do not run.
                Exit Sub
            Else
                ' Non-PDF modes only update the status here. Their output follows after the Try.
                iBS_SetStatusText("Fertig")
                Refresh()
            End If
        Catch ex As Exception
            ' Any exception from reading, the loop or binding is reported and ends the method.
            ' Progress is not switched off and the cursor is not reset on this path.
            Dim FM As GL.Fehlermeldung = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        Finally
            If Not IsNothing(CMD) Then CMD.Dispose()
        End Try
        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)
        ' Text-file mode: dtEX is written to a file in TMPDIR named "KAL373_" plus the user name,
        ' with no extension, and then KASOUT.OUTEXCEL is called with the workbook KASEX373.XLS.
        If tsm_MAKRO.Checked Then
            Dim MAKRO As String = TMPDIR & "\KAL373_" & AppVar.BENUTZER
            Try
                ' File.Delete does not throw for a missing file, so the catch is reached only when
                ' an existing file cannot be removed. In that case nothing is written and the
                ' method returns.
                System.IO.File.Delete(MAKRO)
            Catch ex As Exception
                ASKText = ""

                GL.PutItemID(ASKText, "T0", "Fehler beim Zugriff auf die Ausgabedatei:" & vbCrLf & MAKRO & vbCrLf & "Die Ausgabedatei wird von einem anderen Programm benutzt!")
                GL.PutItemID(ASKText, "T1", "")
                GL.PutItemID(ASKText, "T2", "")
                GL.PutItemID(ASKText, "T3", "")
                GL.PutItemID(ASKText, "T4", "")
                GL.PutItemID(ASKText, "T5", "")
                GL.PutItemID(ASKText, "B0", "OK")
                GL.PutItemID(ASKText, "B1", "")
                GL.PutItemID(ASKText, "B2", "")
                GL.PutItemID(ASKText, "B3", "")
                GL.PutItemID(ASKText, "B4", "")
                GL.PutItemID(ASKText, "B5", "")
                GL.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Exit Sub
            End Try

            '-----------------------------------------
            'öä in txt umschalten und  obere Ausgabe löschen

            Dim rowE As DataRow
            Dim Zeile As String = ""
            ' The file is recreated for each run, and every dtEX row becomes one CRLF-terminated
            ' line.
            Using ausgabe As StreamWriter = System.IO.File.CreateText(MAKRO)
            For Each rowE In dtEX.Rows
                Zeile = rowE.Item("SATZ")
                ' German umlauts, ß, and the superscripts in m² and m³ are replaced by ASCII
                ' spellings, so the file holds ASCII text for these characters. Any CRLF left in a
                ' row becomes a space.
                Zeile = Zeile.Replace("ä", "ae")
                Zeile = Zeile.Replace("ö", "oe")
                Zeile = Zeile.Replace("ü", "ue")
                Zeile = Zeile.Replace("Ä", "Ae")
                Zeile = Zeile.Replace("Ö", "Oe")
                Zeile = Zeile.Replace("Ü", "Ue")
                Zeile = Zeile.Replace("ß", "ss")
                Zeile = Zeile.Replace("m²", "m2")
                Zeile = Zeile.Replace("m³", "m3")
                Zeile = Zeile.Replace(vbCrLf, " ")
                ausgabe.Write(Zeile & vbCrLf)
            Next
            ausgabe.Close()
            End Using
            '----------------------------------------
            ' Starten und Ausgabe aufrufen 
            Dim MAKRO1, SPEICHERE As String
            MAKRO1 = ExcelVerzeichnis & "\KASEX373.XLS"
            SPEICHERE = ""
            ' The file path is put on the clipboard. The message that follows tells the user to
            ' paste it into the next input with Ctrl+V.
            System.Windows.Forms.Clipboard.SetText(TMPDIR & "\KAL373_" & AppVar.BENUTZER)
            If tsm_MAKRO.Checked Then
                MessageBox.Show("In der folgenden Eingabe den angezeigten Pfadnamen markieren und mit 'Strg+V' den aktuellen einfügen!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' SPEICHERE is passed as an empty string.
            KASOUT.OUTEXCEL(MAKRO1, SPEICHERE)
        Else
            '14.09.2009   nur EL Stellen !!!
            '7.12.2011
            If TMPDIR = "" Then
                ' Excel mode requires a TMPDIR. An empty value stops the export with an error
                ' dialog.
                ASKText = ""
                GL.PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!")
                GL.PutItemID(ASKText, "T1", "")
                GL.PutItemID(ASKText, "T2", "")
                GL.PutItemID(ASKText, "T3", "")
                GL.PutItemID(ASKText, "T4", "")
                GL.PutItemID(ASKText, "T5", "")
                GL.PutItemID(ASKText, "B0", "OK")
                GL.PutItemID(ASKText, "B1", "")
                GL.PutItemID(ASKText, "B2", "")
                GL.PutItemID(ASKText, "B3", "")
                GL.PutItemID(ASKText, "B4", "")
                GL.PutItemID(ASKText, "B5", "")
                GL.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
            '---------------------------------------
            Dim NEWPT As String = TMPDIR & AppVar.BENUTZER
            Dim EXCEL1 As String = ""
            '---------------------------------------------------------------

            Cursor.Current = Cursors.WaitCursor

            Dim row1 As UltraGridRow
            For Each row1 In DRANZ.Rows
                Dim cell As UltraGridCell
                For Each cell In row1.Cells
                    ' The same black-on-white reset as in the PDF path, so that grid colouring
                    ' does not carry into the spreadsheet.
                    cell.Appearance.ForeColor = Color.Black
                    cell.Appearance.BackColor = Color.White
                Next
            Next
            EXCEL1 = NEWPT & ".xls"
            Try
                ' A leftover file is removed first. A failed delete is reported, but the export is
                ' still attempted.
                If System.IO.File.Exists(EXCEL1) Then 'evtl. vorhande Datei löschen 
                    'Datei löschen
                    System.IO.File.Delete(EXCEL1)
                End If
            Catch ex As Exception
                ASKText = ""
                GL.PutItemID(ASKText, "T0", "Die Datei '" & EXCEL1 & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
                GL.PutItemID(ASKText, "T1", "")
                GL.PutItemID(ASKText, "T2", "")
                GL.PutItemID(ASKText, "T3", "")
                GL.PutItemID(ASKText, "T4", "")
                GL.PutItemID(ASKText, "T5", "")
                GL.PutItemID(ASKText, "B0", "OK")
                GL.PutItemID(ASKText, "B1", "")
                GL.PutItemID(ASKText, "B2", "")
                GL.PutItemID(ASKText, "B3", "")
                GL.PutItemID(ASKText, "B4", "")
                GL.PutItemID(ASKText, "B5", "")
                GL.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            End Try

            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & EXCEL1 & "]")
                Refresh()
                ' The grid as bound is written to EXCEL1 and then opened in Excel, with the path
                ' quoted as a single argument. A failure in either step shows the same "cannot be
                ' opened" message.
                UltraGridExcelExporter.Export(DRANZ, EXCEL1)
                Process.Start("excel.exe", ChrW(34) & EXCEL1 & ChrW(34))
            Catch ex As Exception
                ASKText = ""
                GL.PutItemID(ASKText, "T0", "Die Datei '" & EXCEL1 & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
                GL.PutItemID(ASKText, "T1", "")
                GL.PutItemID(ASKText, "T2", "")
                GL.PutItemID(ASKText, "T3", "")
                GL.PutItemID(ASKText, "T4", "")
                GL.PutItemID(ASKText, "T5", "")
                GL.PutItemID(ASKText, "B0", "OK")
                GL.PutItemID(ASKText, "B1", "")
                GL.PutItemID(ASKText, "B2", "")
                GL.PutItemID(ASKText, "B3", "")
                GL.PutItemID(ASKText, "B4", "")
                GL.PutItemID(ASKText, "B5", "")
                GL.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            End Try
        End If
    End Sub

End Class
