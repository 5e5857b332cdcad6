' Builds a cost listing from the KABKOS table for one company, a project range, an ARNR range and
' a date range, and then exports it. One of three sort modes, chosen by checkbox, fixes the ORDER
' BY and the grouping. The fetched rows are rewritten into a string-only DataTable of detail rows
' plus "***Summe" group rows and bound to the EPANZ grid. The grid can then be recoloured black on
' white or have long text cut down, and is exported to an .xls file opened in Excel and/or to a
' PDF that is displayed and can be handed on to Word. User dialogs are built by filling ASKText
' through PutItemID, setting DollarStatus to 0 and calling ASK; caught exceptions are passed to
' Fehlermeldung.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Shared
Imports Infragistics.Documents.Reports.Report
Imports Infragistics.Documents.Reports.Report.Text
Imports Infragistics.Documents.Reports.Report.Section
Imports GL


Partial Friend Class KABKO500
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Runs the whole report in one pass on the UI thread: validate input, query, group and total,
    ''' bind the grid, adjust cells, export, then call L_KO_ANZ. Any Exit Sub in between also skips
    ''' that final call.
    ''' </summary>
    Private Sub B_OK_Click(sender As System.Object, e As System.EventArgs) Handles B_OK.Click
        ' Base output path without an extension. ".xls" and ".pdf" are appended below, so each run
        ' reuses and overwrites the same two files per TMPDIR/BENUTZER combination.
        Dim AUS_Pfad As String = TMPDIR & BENUTZER
        Dim AUS_Pfad_Name_XLS As String = ""
        Dim AUS_Pfad_Name_PDF As String = ""
        '----------------------------------------------------------------------------
        If AR_VON.Value = "" And AR_BIS.Value = "" And KS_VON.Value = "" And KS_BIS.Value = "" Then
            ' The dialog appears only when all four range fields are empty; filling any one of
            ' them lets the query run. The date fields are not part of this check. BI is "W" for
            ' these notices, while file problems below use "F" and the Word question uses "?".
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben nichts eingegeben!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            ' Focus returns to the first range field so the user can type a value right away.
            AR_VON.Focus()
            Exit Sub
        End If

        ' If the upper ARNR bound compares lower than the lower bound, it is raised to equal it,
        ' so the range is never inverted. For example, AR_VON "1000" with AR_BIS "" also becomes
        ' "1000"→"1000", which is a single ARNR. The project bounds KS_VON/KS_BIS get no such
        ' adjustment.
        If AR_BIS.Value < AR_VON.Value Then AR_BIS.Value = AR_VON.Value

        ' Unbinds the grid first, so a rejected or failed run leaves it empty rather than showing
        ' the previous result.
        EPANZ.DataSource = Nothing

        ' Refresh forces a repaint, so the status text is visible before the blocking database
        ' call starts.
        iBS_SetStatusText("Datenbankabfrage aktiv...")
        Me.Refresh()

        '------------------------------------------------------------------
        'Datenbank lesen
        '------------------------------------------------------------------
        Dim KABKOS_SELECT_CMD As New OdbcCommand
        ' The three branches differ only in ORDER BY. The grouping loop below depends on the
        ' grouping key (ARNR here, PROJEKT in the other two) being the leading sort column, so
        ' that each group is one contiguous block of rows.
        If CB_SOA.Checked Then  'Sortierung Arbeitsbereich laden...
            Try
                ' ODBC binds "?" placeholders by position, not by name. The Add calls must stay in
                ' the same order as the placeholders: FIRMA, PROJEKT from/to, ARNR from/to, DATUM
                ' from/to. All bounds are inclusive (>= and <=).
                KABKOS_SELECT_CMD.Parameters.Clear()
                KABKOS_SELECT_CMD.Connection = cnnPGMKAIBS
                KABKOS_SELECT_CMD.CommandText = "SELECT * FROM KABKOS where FIRMA = ? AND PROJEKT >= ? AND PROJEKT <= ? AND ARNR >= ? AND ARNR <= ? AND DATUM >= ? AND DATUM <= ? ORDER BY ARNR ASC, PROJEKT ASC, DATUM ASC"
                KABKOS_SELECT_CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                KABKOS_SELECT_CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = KS_VON.Value
                KABKOS_SELECT_CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = KS_BIS.Value
                KABKOS_SELECT_CMD.Parameters.Add("ARNR", OdbcType.Char).Value = AR_VON.Value
                KABKOS_SELECT_CMD.Parameters.Add("ARNR", OdbcType.Char).Value = AR_BIS.Value
                KABKOS_SELECT_CMD.Parameters.Add("DATUM", OdbcType.DateTime).Value = DA_VON.Value
                KABKOS_SELECT_CMD.Parameters.Add("DATUM", OdbcType.DateTime).Value = DA_BIS.Value
                KABKOS_SELECT_CMD.CommandType = CommandType.Text

                daKABKOS.SelectCommand = KABKOS_SELECT_CMD
                ' A new DataTable is created before Fill because Fill appends to an existing
                ' table; reusing the old one would mix in rows from the previous click.
                dtKABKOS = New DataTable
                daKABKOS.Fill(dtKABKOS)

                ' An empty result ends the run here with a notice. This also guarantees that the
                ' loop below can read Rows(0).
                If dtKABKOS.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Daten gefunden!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    AR_VON.Focus()
                    Exit Sub
                End If

            Catch Exp As Exception
                ' The exception and the current stack go to Fehlermeldung, and the sub exits so
                ' nothing later works on a missing or partial table.
                Dim stack As New StackTrace()
                Dim M_Exp As Fehlermeldung = New Fehlermeldung(stack, Exp, False, "")
                Exit Sub

            Finally

            End Try
        ElseIf CB_SOK.Checked Then 'Sortierung Kostenstelle laden...
            Try
                KABKOS_SELECT_CMD.Parameters.Clear()
                KABKOS_SELECT_CMD.Connection = cnnPGMKAIBS
                ' Project sort: PROJEKT, then DATUM, then ARNR. The loop groups by PROJEKT and
                ' emits one project total per block.
                KABKOS_SELECT_CMD.CommandText = "SELECT * FROM KABKOS where FIRMA = ? AND PROJEKT >= ? AND PROJEKT <= ? AND ARNR >= ? AND ARNR <= ? AND DATUM >= ? AND DATUM <= ? ORDER BY PROJEKT ASC, DATUM ASC, ARNR ASC"
                KABKOS_SELECT_CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                KABKOS_SELECT_CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = KS_VON.Value
                KABKOS_SELECT_CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = KS_BIS.Value
                KABKOS_SELECT_CMD.Parameters.Add("ARNR", OdbcType.Char).Value = AR_VON.Value
                KABKOS_SELECT_CMD.Parameters.Add("ARNR", OdbcType.Char).Value = AR_BIS.Value
                KABKOS_SELECT_CMD.Parameters.Add("DATUM", OdbcType.DateTime).Value = DA_VON.Value
                KABKOS_SELECT_CMD.Parameters.Add("DATUM", OdbcType.DateTime).Value = DA_BIS.Value
                KABKOS_SELECT_CMD.CommandType = CommandType.Text

                daKABKOS.SelectCommand = KABKOS_SELECT_CMD
                dtKABKOS = New DataTable
                daKABKOS.Fill(dtKABKOS)

                If dtKABKOS.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Daten gefunden!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    AR_VON.Focus()
                    Exit Sub
                End If

            Catch Exp As Exception
                Dim stack As New StackTrace()
                Dim M_Exp As Fehlermeldung = New Fehlermeldung(stack, Exp, False, "")
                Exit Sub

            Finally

            End Try
        ElseIf CB_SOL.Checked Then 'Sortierung Kostenstelle/Lieferant laden...
            Try
                KABKOS_SELECT_CMD.Parameters.Clear()
                KABKOS_SELECT_CMD.Connection = cnnPGMKAIBS
                ' Project/supplier sort: PROJEKT leads, so grouping is still by project, but
                ' within a project the rows are ordered by LIEFERANT before DATUM.
                KABKOS_SELECT_CMD.CommandText = "SELECT * FROM KABKOS where FIRMA = ? AND PROJEKT >= ? AND PROJEKT <= ? AND ARNR >= ? AND ARNR <= ? AND DATUM >= ? AND DATUM <= ? ORDER BY PROJEKT ASC, LIEFERANT, DATUM ASC"
                KABKOS_SELECT_CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                KABKOS_SELECT_CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = KS_VON.Value
                KABKOS_SELECT_CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = KS_BIS.Value
                KABKOS_SELECT_CMD.Parameters.Add("ARNR", OdbcType.Char).Value = AR_VON.Value
                KABKOS_SELECT_CMD.Parameters.Add("ARNR", OdbcType.Char).Value = AR_BIS.Value
                KABKOS_SELECT_CMD.Parameters.Add("DATUM", OdbcType.DateTime).Value = DA_VON.Value
                KABKOS_SELECT_CMD.Parameters.Add("DATUM", OdbcType.DateTime).Value = DA_BIS.Value
                KABKOS_SELECT_CMD.CommandType = CommandType.Text

                daKABKOS.SelectCommand = KABKOS_SELECT_CMD
                dtKABKOS = New DataTable
                daKABKOS.Fill(dtKABKOS)

                If dtKABKOS.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Daten gefunden!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    AR_VON.Focus()
                    Exit Sub
                End If

            Catch Exp As Exception
                Dim stack As New StackTrace()
                Dim M_Exp As Fehlermeldung = New Fehlermeldung(stack, Exp, False, "")
                Exit Sub

            Finally

            End Try
        End If

        ' Every column is String, so quantities and amounts are stored already formatted and
        ' appear the same in the grid, Excel and PDF. Rows.Add below fills these eleven columns by
        ' position: ANR, ATX, KNR, KTX, LIE, LNR, DAT, MEN, ME_, EP_, GP_.
        Dim EDTPANZ As New DataTable
        EDTPANZ.Columns.Add("ANR", GetType(String))
        EDTPANZ.Columns.Add("ATX", GetType(String))

        EDTPANZ.Columns.Add("KNR", GetType(String))
        EDTPANZ.Columns.Add("KTX", GetType(String))

        EDTPANZ.Columns.Add("LIE", GetType(String))
        EDTPANZ.Columns.Add("LNR", GetType(String))
        EDTPANZ.Columns.Add("DAT", GetType(String))
        EDTPANZ.Columns.Add("MEN", GetType(String))
        EDTPANZ.Columns.Add("ME_", GetType(String))
        EDTPANZ.Columns.Add("EP_", GetType(String))
        EDTPANZ.Columns.Add("GP_", GetType(String))

        ' The OLD_* variables keep the values of the last processed row. A group total is written
        ' only when the next row's key differs, and by then only these variables still hold the
        ' finished group's ARNR, text and unit.
        Dim OLD_ANR As String = ""
        Dim OLD_ATX As String = ""

        Dim OLD_KNR As String = ""
        Dim OLD_KTX As String = ""

        Dim OLD_DAT As String = ""
        Dim OLD_MEN As String = ""
        Dim OLD_PRE As String = ""
        Dim OLD_GES As String = ""
        Dim OLD_ME_ As String = ""
        Dim OLD_KOMM As String = ""
        Dim OLD_LINR As String = ""

        ' GP_Sum and Menge_Sum collect the current group's rounded line totals and quantities.
        ' Both are reset whenever a group total is closed.
        Dim GP_Sum As Decimal = 0
        Dim GP As Decimal = 0

        Dim Menge_Sum As Decimal = 0

        Dim Menge As Decimal = 0

        Dim EP_Durchschnitt As Decimal = 0

        ' TDS holds the group's average unit price, GP_Sum / Menge_Sum, rounded to two places.
        Dim TDS As Decimal = 0

        'Werte für die Arbeitsnummer- bzw. die Kostenstellen-Summe initialisieren
        Dim Summe_PROJEKT As String = GL.iBSStr(dtKABKOS.Rows(0).Item("PROJEKT")).Trim
        ' The group keys are seeded from the first row, so that row does not close an empty group.
        Dim Summe_ARNR As String = GL.iBSStr(dtKABKOS.Rows(0).Item("ARNR")).Trim

        iBS_SetStatusText("Sortierung aktiv...")
        Me.Refresh()

        Try
            ' Each row first checks whether it starts a new group and closes the previous one if
            ' so, then captures its own values, then adds its detail row and its amounts to the
            ' running sums.
            For z = 0 To (dtKABKOS.Rows.Count - 1)

                'Hinweis: durch die geschachtelte Abfrage werden Summen auch richtig berechnet, wenn die Summe in KS mit mehreren Arbeitsnummern belegt sind...
                If CB_SOA.Checked = True Then  'Prüfen auf Arbeitsnummer...
                    ' A changed ARNR closes the previous ARNR group. Example: rows with quantity 2
                    ' at 5.00 and quantity 1 at 5.00 give GP_Sum 15.00 and Menge_Sum 3, so TDS =
                    ' 5.00.
                    If Summe_ARNR <> GL.iBSStr(dtKABKOS.Rows(z).Item("ARNR")).Trim Then
                        ' A zero quantity sum would divide by zero, so TDS is set to 0 instead.
                        If Menge_Sum = 0 Then
                            TDS = Menge_Sum
                        Else
                            TDS = Math.Round(GP_Sum / Menge_Sum, 2, MidpointRounding.AwayFromZero)
                        End If
                        'Durchschnittsbetrag ausrechnen, unabhängig vom PM-Relevanz

                        If GP_Sum > 0 Then
                            ' The total row and a blank separator row are written only when GP_Sum
                            ' is above zero. Groups that sum to zero or less get no total row, but
                            ' their sums are still reset below. The total puts "***Summe: " plus
                            ' the ARNR in the first column, the quantity with three decimals, the
                            ' average price and the sum.
                            EDTPANZ.Rows.Add("***Summe: " & OLD_ANR, OLD_ATX, "", "", "", "", "", Menge_Sum.ToString("###,###,##0.000"), OLD_ME_, TDS.ToString("###,###,##0.00"), GP_Sum.ToString("###,###,##0.00"))
                            EDTPANZ.Rows.Add("", "", "", "", "", "", "", "", "", "", "")
                        End If
                        Summe_ARNR = GL.iBSStr(dtKABKOS.Rows(z).Item("ARNR")).Trim
                        Menge_Sum = 0
                        GP_Sum = 0
                    End If
                End If

                ' Both project-based sort modes close groups on a PROJEKT change. Their total row
                ' carries only the amount, with no quantity or average price.
                If CB_SOK.Checked = True Or CB_SOL.Checked Then
                    If Summe_PROJEKT <> GL.iBSStr(dtKABKOS.Rows(z).Item("PROJEKT")).Trim Then
                        If GP_Sum > 0 Then
                            EDTPANZ.Rows.Add("", "", "***Summe: " & OLD_KNR, OLD_KTX, "", "", "", "", "", "", GP_Sum.ToString("###,###,##0.00"))
                            EDTPANZ.Rows.Add("", "", "", "", "", "", "", "", "", "")
                        End If
                        Summe_PROJEKT = GL.iBSStr(dtKABKOS.Rows(z).Item("PROJEKT")).Trim
                        Menge_Sum = 0
                        GP_Sum = 0
                    End If
                End If

                '-------------------------------------------------------------------------------------------------------
                OLD_ANR = GL.iBSStr(dtKABKOS.Rows(z).Item("ARNR")).Trim
                ' These values are read only after the group check above, so that a total written
                ' there still used the previous row's values.
                OLD_ATX = GL.iBSStr(dtKABKOS.Rows(z).Item("BEZ")).Trim

                OLD_KNR = GL.iBSStr(dtKABKOS.Rows(z).Item("PROJEKT")).Trim
                OLD_KOMM = GL.iBSStr(dtKABKOS.Rows(z).Item("KOMMENTAR")).Trim

                ' KOMMENTAR goes into the LIE column and LINR into the LNR column of the detail
                ' row.
                OLD_LINR = GL.iBSStr(dtKABKOS.Rows(z).Item("LINR")).Trim
                '-------------------------------------------------------------------------------------------------------

                L_LESE_PR(GL.iBSStr(dtKABKOS.Rows(z).Item("PROJEKT")), OLD_KTX)

                ' MENGE and PREIS are read as Decimal through GL.iBSDec.
                Menge = GL.iBSDec(dtKABKOS.Rows(z).Item("MENGE"))
                EP_Durchschnitt = GL.iBSDec(dtKABKOS.Rows(z).Item("PREIS"))

                ' A zero quantity counts as 1 for the line total and for Menge_Sum. The MEN column
                ' still shows the original quantity, because it is read again from the row below.
                ' Example: MENGE 0 with PREIS 12.50 gives a line total of 12.50.
                If Menge = 0 Then Menge = 1

                ' The line total is rounded to two places, away from zero: 3 × 1.255 = 3.765
                ' becomes 3.77.
                GP = Math.Round(Menge * EP_Durchschnitt, 2, MidpointRounding.AwayFromZero)
                OLD_PRE = GP.ToString("###,###,##0.00")

                ' Takes the first ten characters of the culture-dependent text form of DATUM. A
                ' DBNull value gives an empty string, Substring then throws, and the outer Catch
                ' ends the run.
                OLD_DAT = dtKABKOS.Rows(z).Item("DATUM").ToString.Substring(0, 10)
                OLD_MEN = GL.iBSDec(dtKABKOS.Rows(z).Item("MENGE")).ToString("###,###,##0.000")
                OLD_ME_ = GL.iBSStr(dtKABKOS.Rows(z).Item("ME")).Trim
                ' OLD_GES holds the unit price and fills the EP_ column, while OLD_PRE holds the
                ' line total and fills the GP_ column.
                OLD_GES = GL.iBSDec(dtKABKOS.Rows(z).Item("PREIS")).ToString("###,###,##0.00")

                'hier alle für EDTPANZ verwurschteln...
                If CB_SOA.Checked = True Then   'Arbeitsnummersortierung...
                    ' When CB_ARS is checked, no detail rows are written and only group totals
                    ' remain. The sums still accumulate, because the additions after this If run
                    ' for every row.
                    If CB_ARS.Checked = False Then
                        ' In ARNR mode the ARNR and its text are left blank on detail rows, since
                        ' the group's total row carries them.
                        EDTPANZ.Rows.Add("", "", OLD_KNR, OLD_KTX, OLD_KOMM, OLD_LINR, OLD_DAT, OLD_MEN, OLD_ME_, OLD_GES, OLD_PRE)
                    End If
                ElseIf CB_SOK.Checked = True Or CB_SOL.Checked Then 'Kostenstellensortierung...
                    ' CB_KOS works the same way for the project modes: detail rows are suppressed,
                    ' totals are kept, and the ARNR stays visible on each detail row.
                    If CB_KOS.Checked = False Then
                        EDTPANZ.Rows.Add(OLD_ANR, OLD_ATX, "", "", OLD_KOMM, OLD_LINR, OLD_DAT, OLD_MEN, OLD_ME_, OLD_GES, OLD_PRE)
                    End If
                End If
                Menge_Sum += Menge
                GP_Sum += GP
            Next z
        Catch Exp As Exception
            ' A failure on any row abandons the whole report, and the grid stays unbound.
            Dim stack As New StackTrace()
            Dim M_Exp As Fehlermeldung = New Fehlermeldung(stack, Exp, False, "")
            Exit Sub

        Finally
        End Try

        ' The last group never sees a key change, so its total is computed and written here after
        ' the loop, using the same zero-quantity guard, but without a blank row after it.
        If Menge_Sum = 0 Then
            TDS = Menge_Sum
        Else
            TDS = Math.Round(GP_Sum / Menge_Sum, 2, MidpointRounding.AwayFromZero)
        End If
        'Durchschnittsbetrag ausrechnen, unabhängig vom PM-Relevanz

        If CB_SOA.Checked Then
            If GP_Sum > 0 Then EDTPANZ.Rows.Add("***Summe: " & OLD_ANR, OLD_ATX, "", "", "", "", "", Menge_Sum.ToString("###,###,##0.000"), OLD_ME_, TDS.ToString("###,###,##0.00"), GP_Sum.ToString("###,###,##0.00"))
        ElseIf CB_SOK.Checked Or CB_SOL.Checked Then
            If GP_Sum > 0 Then EDTPANZ.Rows.Add("", "", "***Summe: " & OLD_KNR, OLD_KTX, "", "", "", "", "", "", GP_Sum.ToString("###,###,##0.00"))
        End If

        ' The grid is bound to the table's DefaultView. All later cell changes and both exports
        ' work on this bound grid.
        EPANZ.DataSource = EDTPANZ.DefaultView

        EPANZ.Width = 1200

        GB_EINZEL.Hide()
        '-----------------------------------------------------------------------
        L_PB_ANZ("AUS", 0)
        '-----------------------------------------------------------------------
        If tsm_SW.Checked = True Then   'In Schwarz-Weiß-Mode alle Zellen schwarz auf weiß darstellen.
            ' In black-and-white mode each cell's own appearance is set to black on white. This
            ' happens before either export runs.
            For Each Row As UltraGridRow In EPANZ.Rows
                For Each Cell As UltraGridCell In Row.Cells
                    Cell.Appearance.ForeColor = Color.Black
                    Cell.Appearance.BackColor = Color.White
                Next
            Next
        End If
        '-----------------------------------------------------------------------
        'Spaltenbreite je nach Einstellung beachten.
        '-----------------------------------------------------------------------
        If tsm_EXART_PDF.Checked = True And iBSInt(tst_TLB.Text) > 0 Then
            ' Text columns are cut only for PDF output with a positive tst_TLB value. For example,
            ' with a limit of 20, a 35-character KTX keeps its first 20 characters. The grid cells
            ' themselves are changed, so an Excel export in the same run also gets the shortened
            ' text.
            For Each Row As UltraGridRow In EPANZ.Rows
                If iBSInt(tst_TLB.Text) > 0 Then
                    Try
                        ' Value is read late-bound as an Object. Each column has its own empty
                        ' Catch, so a cell without a usable string is left as it is and the loop
                        ' continues.
                        If Row.Cells("KTX").Value.Length > GL.iBSInt(tst_TLB.Text) Then
                            Row.Cells("KTX").Value = Row.Cells("KTX").Value.Substring(0, GL.iBSInt(tst_TLB.Text))
                        End If
                    Catch Exp As Exception
                    Finally
                    End Try

                    Try
                        If Row.Cells("LIE").Value.Length > GL.iBSInt(tst_TLB.Text) Then
                            Row.Cells("LIE").Value = Row.Cells("LIE").Value.Substring(0, GL.iBSInt(tst_TLB.Text))
                        End If
                    Catch Exp As Exception
                    Finally
                    End Try

                    Try
                        If Row.Cells("ATX").Value.Length > GL.iBSInt(tst_TLB.Text) Then
                            Row.Cells("ATX").Value = Row.Cells("ATX").Value.Substring(0, GL.iBSInt(tst_TLB.Text))
                        End If
                    Catch Exp As Exception
                    Finally
                    End Try
                End If
            Next
        End If

        '-----------------------------------------------------------------------
        If Not tsm_EXART_EXCEL.Checked And
           Not tsm_EXART_PDF.Checked _
        Then tsm_EXART_EXCEL.Checked = True

        ' The statement just before makes Excel the default when neither export type is chosen, so
        ' at least one export always runs.
        If tsm_EXART_EXCEL.Checked = True Then
            ' Only an empty TMPDIR is rejected here; whether the directory exists is not checked.
            If TMPDIR = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor
            '-----------------------------------------------------------------------
            'EXCEL-Pfad zusammenbauen.
            '-----------------------------------------------------------------------
            AUS_Pfad_Name_XLS = AUS_Pfad & ".xls"
            '-----------------------------------------------------------------------
            'Falls die Datei schon existiert, vorher löschen.
            '-----------------------------------------------------------------------
            Try 'Excel-Datei evt. löschen
                ' An old file is deleted first. If that fails, for example because the file is
                ' still open, the notice is shown but the run continues to the export, whose own
                ' Catch reports any failure.
                If IO.File.Exists(AUS_Pfad_Name_XLS) Then IO.File.Delete(AUS_Pfad_Name_XLS)
            Catch Exp As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & AUS_Pfad_Name_XLS & "'kann nicht geöffnet werden!")
                PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            End Try
            '-----------------------------------------------------------------------
            'XLS-Datei exportieren und dann anzeigen.
            '-----------------------------------------------------------------------
            Try 'Excel-Blatt öffnen
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & AUS_Pfad_Name_XLS & "]")
                Me.Refresh()
                ' The grid is exported and Excel is started with the file as its argument. Either
                ' failure goes to Fehlermeldung without stopping the rest of the handler.
                UltraGridExcelExporter.Export(EPANZ, AUS_Pfad_Name_XLS)
                System.Diagnostics.Process.Start("excel.exe", AUS_Pfad_Name_XLS)
            Catch Exp As Exception
                Dim stack As New StackTrace()
                Dim M_Exp As Fehlermeldung = New Fehlermeldung(stack, Exp, False, "")
            End Try

            ' The status text and the cursor are reset after the Excel step.
            iBS_SetStatusText("")
            Me.Refresh()
            Cursor.Current = Cursors.Arrow
            '-----------------------------------------------------------------------
            GB_EINZEL.Hide()
            KST.Focus()

            ' B_OK's caption is set to "OK" after an Excel export.
            B_OK.Text = "OK"
        End If
        ' A PDF is produced when PDF is chosen and also when landscape (tsm_QUER) is checked, so
        ' both exports can run one after the other in the same click.
        If tsm_EXART_PDF.Checked = True Or tsm_QUER.Checked Then

            AUS_Pfad_Name_PDF = AUS_Pfad & ".pdf"
            Try 'PDF-Datei evt. löschen
                If IO.File.Exists(AUS_Pfad_Name_PDF) Then IO.File.Delete(AUS_Pfad_Name_PDF)
            Catch Exp As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & AUS_Pfad_Name_PDF & "'kann nicht geöffnet werden!")
                PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            End Try
            '-----------------------------------------------------------------------
            iBS_SetStatusText("Export-->PDF aktiv...[-->" & AUS_Pfad_Name_PDF & "]")
            Me.Refresh()

            ' The page header is a numbering template: the [Page #] and [TotalPages] placeholders
            ' are filled in by the report engine on each page.
            Dim rpt As New Report
            Dim StandardSection As ISection = rpt.AddSection()
            Dim PG As PageNumbering = StandardSection.PageNumbering

            ' With a single project, the header uses OLD_KNR/OLD_KTX from the last processed row,
            ' which then belong to that one project.
            If KS_VON.Value = KS_BIS.Value Then
                PG.Template = OLD_KNR & " - " & OLD_KTX & " Seite [Page #] von [TotalPages] - " & Date.Today & " - " & BEZ_FIRMA
            Else
                PG.Template = "Kostenstellenauswertung - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & BEZ_FIRMA
            End If

            ' Numbering starts at 1 and is printed on the first page too, at the top left.
            PG.SkipFirst = False
            PG.Alignment.Vertical = Alignment.Top
            PG.Alignment.Horizontal = Alignment.Left
            PG.First = 1
            '-----------------------------------------------------------------------
            'Papier-Ausrichtung beachten.
            '-----------------------------------------------------------------------
            UltraGridDocumentExporter.TargetPaperSize = PageSizes.A4
            ' The paper size is fixed at A4; only the orientation follows tsm_QUER.
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = PageOrientation.Portrait
            End If
            '-----------------------------------------------------------------------
            UltraGridDocumentExporter.Export(EPANZ, StandardSection)
            '-----------------------------------------------------------------------
            'Und ab die Post.
            '-----------------------------------------------------------------------
            Try 'PDF-Datei erzeugen
                ' The PDF is written and then passed to PDF_Anzeige. An exception from either call
                ' drops into the fallback Catch below, which starts AcroRd32.exe directly.
                rpt.Publish(AUS_Pfad_Name_PDF, FileFormat.PDF)
                PDF_Anzeige("A", AUS_Pfad_Name_PDF)
                '-----------------------------------------------------------------------
                'Nach verwurschteln direkt einen Start des WORD auslösen...
                '-----------------------------------------------------------------------
                If WORD_Aufruf Then

                    ' Asks whether to open the PDF in Word, with "Nein" as B0 and "Ja" as B1. The
                    ' code treats DollarStatus 2 after ASK as the go-ahead.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Nein")
                    PutItemID(ASKText, "B1", "Ja")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0
                    ASK()

                    If DollarStatus = 2 Then
                        '-----------------------------------------------------------------------
                        'WORD starten.
                        '-----------------------------------------------------------------------
                        Try
                            ' The path is wrapped in quotes so that spaces survive as one
                            ' argument. Since it was built with ".pdf", the first branch is the
                            ' one taken.
                            If AUS_Pfad_Name_PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & AUS_Pfad_Name_PDF & """")
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & AUS_Pfad_Name_PDF & ".pdf""")
                            End If

                        Catch Exp As Exception
                            Dim stack As New StackTrace()
                            Dim M_Exp As Fehlermeldung = New Fehlermeldung(stack, Exp, False, "")

                        Finally

                        End Try

                    End If

                End If

            Catch Exp As Exception
                Try
                    ' The fallback viewer is started with the file path. It then offers the same
                    ' Word prompt as the main path.
                    System.Diagnostics.Process.Start("AcroRd32.exe", AUS_Pfad_Name_PDF)
                    '-----------------------------------------------------------------------
                    'Nach verwurschteln direkt einen Start des WORD auslösen...
                    '-----------------------------------------------------------------------
                    If WORD_Aufruf Then

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Nein")
                        PutItemID(ASKText, "B1", "Ja")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()

                        If DollarStatus = 2 Then
                            '-----------------------------------------------------------------------
                            'WORD starten.
                            '-----------------------------------------------------------------------
                            Try
                                If AUS_Pfad_Name_PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & AUS_Pfad_Name_PDF & """")
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & AUS_Pfad_Name_PDF & ".pdf""")
                                End If

                            Catch Exp1 As Exception
                                Dim stack As New StackTrace()
                                Dim M_Exp As Fehlermeldung = New Fehlermeldung(stack, Exp1, False, "")

                            Finally

                            End Try

                        End If

                    End If

                Catch Exp1 As Exception

                    ' Shown when even the fallback viewer could not be started. The message names
                    ' the file and the configured PDFVIEWER, and Exit Sub skips L_KO_ANZ.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & AUS_Pfad_Name_PDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCr & vbCr &
                              "" & PDFVIEWER & vbCr & vbCr & "eingestellt!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    Exit Sub

                End Try

            End Try

        End If

        ' L_KO_ANZ is reached only on runs that did not exit early above.
        L_KO_ANZ()

    End Sub

End Class
