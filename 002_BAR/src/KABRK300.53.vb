' Turns a cost-accounting range selection into a report grid and an Excel file, all inside one
' click handler for B_OK. When the button reads "-->Excel", a click only exports the grid EPANZ to
' a per-user .xlsx in TMPDIR and opens it. Otherwise the click checks the filters and runs a
' parameterised ODBC query over KABRKO, KABRDA and KASMAT into dtKABRDA. It then sorts the rows
' and walks them once to build a string table of detail lines and group totals. That table is
' bound to EPANZ, the filter controls are hidden, and the grid is written to a per-user .xls and
' opened in Excel; the group totals rely on the sort happening before the walk.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Excel
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Public Class KABRK300
    Inherits iBSForm
    ''' <summary>
    ''' Which mode runs depends only on the current caption of B_OK. Most error paths show a message
    ''' through ASK and leave the handler. A failed delete of an old export file is reported, but
    ''' the export is still attempted.
    ''' </summary>
    Private Sub B_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_OK.Click
        Dim Z As Integer
        Dim oKABRDA As OdbcCommand

        ' Export mode: the grid already holds a report, so no query runs and the filter fields are
        ' not read again.
        If B_OK.Text = "-->Excel" Then
            ' Without a TMP directory there is nowhere to write the file, so a one-line message
            ' with a single OK button is shown and nothing is exported.
            If TMPDIR = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis ist nicht definiert!")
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
                ' DollarStatus is set to 0 right before ASK is called, as in every message block
                ' of this handler.
                DollarStatus = 0
                ASK()
            Else
                ' The file name is TMPDIR followed directly by the user name, so TMPDIR has to end
                ' with a path separator for the file to land inside that directory.
                Dim USERDAT As String = TMPDIR & AppVar.BENUTZER
                Dim FIREXL As String = ""
                Dim FIREXL2 As String = ""

                Cursor.Current = Cursors.WaitCursor
                FIREXL = USERDAT & ".xlsx"
                Try
                    ' The old export is removed first so the exporter writes a fresh file. If that
                    ' file is locked, for example still open in Excel, the delete throws and a
                    ' message names the file, but the export below is still attempted.
                    If System.IO.File.Exists(FIREXL) = True Then
                        System.IO.File.Delete(FIREXL)
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & FIREXL & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
                End Try
                Try
                    iBS_SetStatusText("Starten von Excel aktiv...[-->" & FIREXL & "]")
                    Refresh()
                    ' If export or starting Excel fails, a message names the file. Status text
                    ' and cursor are reset either way.
                    UltraGridExcelExporter.Export(EPANZ, FIREXL)
                    ' The path is wrapped in double quotes so that a TMP path containing spaces
                    ' reaches Excel as a single argument.
                    System.Diagnostics.Process.Start("excel.exe", """" & FIREXL & """")
                Catch ex As Exception
                    ExportFehler(FIREXL)
                End Try
                iBS_SetStatusText("")
                Refresh()
                Cursor.Current = Cursors.Arrow
                ' Afterwards the single-entry group is hidden, focus moves to H_RNR and the
                ' caption goes back to "OK", so the next click takes the query path.
                GB_EINZEL.Hide()
                H_RNR.Focus()
                B_OK.Text = "OK"
            End If
            Exit Sub
        End If

        ' At least one of AR_VON, AR_BIS, KS_VON, KS_BIS or PR_VON must be filled; the date fields
        ' or KT_VON alone are not enough to start a search.
        If AR_VON.Value = "" And AR_BIS.Value = "" And KS_VON.Value = "" And KS_BIS.Value = "" And PR_VON.Value = "" Then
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
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            AR_VON.Focus()
            Exit Sub
        End If


        Dim KFirma As Integer = 0
        Dim KStelle As Integer = 0

        ' For type "R" the DD_BKR value is split at the dot. The text before the dot goes through
        ' iBSInt into KFirma, and the text after it into KStelle.
        If DD_TYP.Value = "R" Then
            Dim Words As String()
            Words = DD_BKR.Value.split(CType(".", Char))
            KFirma = iBSInt(Words(0))
            KStelle = iBSInt(Words(1))
        End If

        ' Article numbers are compared as strings, so a range like "B100" to "A200" has its upper
        ' bound raised to "B100" and shrinks to that one article.
        If AR_BIS.Value < AR_VON.Value Then
            AR_BIS.Value = AR_VON.Value
        End If

        ' A PR_VON entry hands the work to L_EP_PRO. PerformClick then re-enters this same
        ' handler, which takes the export branch or the query branch depending on the caption of
        ' B_OK at that moment.
        If PR_VON.Value <> "" Then
            L_EP_PRO()
            B_OK.PerformClick()
        Else
            ' The grid is unbound before the query, so no earlier report stays visible while the
            ' query runs.
            EPANZ.DataSource = Nothing
            iBS_SetStatusText("Datenbankabfrage aktiv...")
            Refresh()
            oKABRDA = New OdbcCommand()
            Try
                With oKABRDA
                    .Parameters.Clear()
                    .Connection = cnnPGMKAIBS
                    ' The two statements differ only in the trailing KASMAT.KATALOG condition,
                    ' which is added just when KT_VON is filled. DISTINCT drops identical result
                    ' rows.
                    If KT_VON.Value = "" Then
                        .CommandText = "SELECT DISTINCT KABRKO.KOST,KABRKO.RDATUM, KABRDA.KZ, KABRDA.ARTIKEL, KASMAT.KBEZ, KABRDA.DATUM, KABRDA.MENGE, " &
                       "KABRDA.ME, KABRDA.FAKTOR, KABRDA.PROZENT FROM KABRKO, KABRDA, KASMAT" &
                        " WHERE KABRKO.FIRMA = ? AND KABRKO.TYP = ? " &
                        " AND KABRKO.KOST >= ? AND KABRKO.KOST <= ? AND KABRDA.ARTIKEL >= ? AND KABRDA.ARTIKEL <= ? " &
                        "AND KABRKO.NUMMER = KABRDA.NUMMER AND KABRDA.ARTIKEL = KASMAT.NUMMER AND RDATUM >= ? AND RDATUM <= ?"
                    Else
                        .CommandText = "SELECT DISTINCT KABRKO.KOST,KABRKO.RDATUM, KABRDA.KZ, KABRDA.ARTIKEL, KASMAT.KBEZ, KABRDA.DATUM, KABRDA.MENGE, " &
                       "KABRDA.ME, KABRDA.FAKTOR, KABRDA.PROZENT FROM KABRKO, KABRDA, KASMAT" &
                        " WHERE KABRKO.FIRMA = ? AND KABRKO.TYP = ? " &
                        " AND KABRKO.KOST >= ? AND KABRKO.KOST <= ? AND KABRDA.ARTIKEL >= ? AND KABRDA.ARTIKEL <= ? " &
                        "AND KABRKO.NUMMER = KABRDA.NUMMER AND KABRDA.ARTIKEL = KASMAT.NUMMER AND RDATUM >= ? AND RDATUM <= ? AND KASMAT.KATALOG = ?"
                    End If
                    ' With no article range, the two article placeholders are cut out of the text.
                    ' The matching Add calls below are skipped under the same condition, which
                    ' keeps placeholders and parameters aligned.
                    If AR_VON.Value = "" And AR_BIS.Value = "" Then
                        .CommandText = .CommandText.Replace("AND KABRDA.ARTIKEL >= ? AND KABRDA.ARTIKEL <= ? ", "")
                    End If
                    ' ODBC binds ? placeholders by position, not by name. The Add calls must
                    ' therefore follow the placeholder order: company, type, cost range, optional
                    ' article range, dates, optional catalogue.
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                    .Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                    ' Leaving both cost-centre fields empty turns the range into Integer.MinValue
                    ' to Integer.MaxValue, which matches every KOST value.
                    .Parameters.Add("KOST", OdbcType.Int).Value = If(KS_VON.Value = "" And KS_BIS.Value = "", Integer.MinValue, iBSInt(KS_VON.Value))
                    .Parameters.Add("KOST", OdbcType.Int).Value = If(KS_VON.Value = "" And KS_BIS.Value = "", Integer.MaxValue, iBSInt(KS_BIS.Value))
                    If AR_VON.Value <> "" Or AR_BIS.Value <> "" Then
                        .Parameters.Add("ARTIKEL", OdbcType.Char).Value = AR_VON.Value
                        .Parameters.Add("ARTIKEL", OdbcType.Char).Value = AR_BIS.Value
                    End If
                    ' The query applies the date range to RDATUM. The loop below applies it again
                    ' to DATUM, but only for rows marked "L".
                    .Parameters.Add("DATUM", OdbcType.Date).Value = DA_VON.Value
                    .Parameters.Add("DATUM", OdbcType.Date).Value = DA_BIS.Value
                    If KT_VON.Value <> "" Then
                        .Parameters.Add("KATALOG", OdbcType.Char).Value = KT_VON.Value
                    End If
                    .CommandType = CommandType.Text
                    ' A new DataTable is filled through the shared adapter daKABRDA, so rows from
                    ' an earlier query never mix into this one.
                    daKABRDA.SelectCommand = oKABRDA
                    dtKABRDA = New DataTable
                    dtKABRDA.Clear()
                    daKABRDA.Fill(dtKABRDA)
                End With
            Catch ex As Exception
                ' A query failure is reported through Fehlermeldung with the current stack trace
                ' and ends the click; the Finally block still disposes the command.
                Dim STrace As New StackTrace()
                Dim MSTR As String = ""
                Dim F As New Fehlermeldung(STrace, ex, False, MSTR)
                Exit Sub
            Finally
                If oKABRDA IsNot Nothing Then
                    oKABRDA.Dispose()
                End If
            End Try

            ' An empty result names the company number ALF_FNR in the message and returns focus to
            ' AR_VON.
            If dtKABRDA.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Daten in der Firma '" & ALF_FNR & "' gefunden ?")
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
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                AR_VON.Focus()
                Exit Sub
            End If

            ' Group totals only come out right if rows of one article, or of one cost centre, sit
            ' next to each other, and this sort ensures that. With neither box checked the query
            ' order is kept and the loop adds no rows to the report.
            If CB_SOA.Checked = True Then
                dtKABRDA.DefaultView.Sort = "ARTIKEL ASC,KOST ASC,DATUM ASC"
            ElseIf CB_SOK.Checked = True Then
                dtKABRDA.DefaultView.Sort = "KOST ASC,ARTIKEL ASC,DATUM ASC"
            End If
            ' ToTable copies the view in sorted order, so index Z below walks the sorted rows.
            dtKABRDA = dtKABRDA.DefaultView.ToTable()

            ' DT holds the display text of the report. Every column is a string so that detail,
            ' total and blank rows can share it. Total and blank rows pass ten values, which
            ' leaves RDA empty in them.
            Dim DT As New DataTable

            DT.Columns.Add("ANR", GetType(String))
            DT.Columns.Add("ATX", GetType(String))
            DT.Columns.Add("KNR", GetType(String))
            DT.Columns.Add("KTX", GetType(String))
            DT.Columns.Add("DAT", GetType(String))
            DT.Columns.Add("MEN", GetType(String))
            DT.Columns.Add("ME_", GetType(String))
            DT.Columns.Add("EP_", GetType(String))
            DT.Columns.Add("PRO", GetType(String))
            DT.Columns.Add("GP_", GetType(String))
            DT.Columns.Add("RDA", GetType(String))

            ' These fields keep the values of the last detail row. The total row of a group uses
            ' them after the group has already ended.
            Dim ARNR As String = ""
            Dim ARTX As String = ""
            Dim KSNR As String = ""
            Dim KSTX As String = ""
            Dim DATS As String = ""
            Dim MNGE As String = ""
            Dim DIMENSION As String = ""
            Dim FAKTN As String = ""
            Dim PROZN As String = ""
            Dim RDATU As String = ""
            Dim MEINH As String = ""
            Dim WDTMNG As Decimal = 0
            Dim WDTFAK As Decimal = 0
            Dim GDTEWP As Decimal = 0
            Dim WDTPRO As Decimal = 0
            ' TOTMNG and TOTGDT add up quantity and line amount for the current group. CDTEWP is
            ' the group's average price, amount divided by quantity, and it is 0 when the quantity
            ' total is 0.
            Dim TOTMNG As Decimal = 0
            Dim TOTGDT As Decimal = 0
            Dim CDTEWP As Decimal = 0
            ' The group keys start from the first sorted row, so that row does not trigger a total
            ' row for an empty group.
            Dim ARTNUM As String = iBSStr(dtKABRDA.Rows(0)("ARTIKEL")).Trim
            Dim KOSNUM As Integer = iBSInt(dtKABRDA.Rows(0)("KOST"))
            Dim IstImBereich As Boolean = True
            Dim ZEILAZ As Integer = 0

            iBS_SetStatusText("Sortierung aktiv...")
            Refresh()
            Try
                For Z = 0 To dtKABRDA.Rows.Count - 1
                    IstImBereich = True
                    ' Rows with KZ "L" are kept only if their own DATUM lies within DA_VON to
                    ' DA_BIS. All other rows pass, since the query has already filtered them on
                    ' RDATUM.
                    If iBSStr(dtKABRDA.Rows(Z).Item("KZ")).Trim = "L" Then
                        If iBSDate(dtKABRDA.Rows(Z).Item("DATUM")) < DA_VON.DateTime Or iBSDate(dtKABRDA.Rows(Z).Item("DATUM")) > DA_BIS.DateTime Then
                            IstImBereich = False
                        End If
                    End If
                    If IstImBereich Then
                        If CB_SOA.Checked Then
                            ' On an article change the previous group is closed before the current
                            ' row is read, so ARNR and ARTX still name the old article. Example:
                            ' TOTGDT 230.00 over TOTMNG 20 gives an average of 11.50.
                            If ARTNUM <> iBSStr(dtKABRDA.Rows(Z).Item("ARTIKEL")).Trim Then
                                If TOTMNG = 0 Then
                                    CDTEWP = TOTMNG
                                Else
                                    CDTEWP = Math.Round(TOTGDT / TOTMNG, 2, MidpointRounding.AwayFromZero)
                                End If
                                ' A group whose amount total is zero or negative gets no total or
                                ' blank row, but its counters are still reset.
                                If TOTGDT > 0 Then
                                    DT.Rows.Add("***Summe: " & ARNR, ARTX, "", "", "", TOTMNG.ToString("###,###,##0.000"), MEINH, _
                                            CDTEWP.ToString("###,###,##0.00"), "", TOTGDT.ToString("###,###,##0.00"))
                                    DT.Rows.Add("", "", "", "", "", "", "", "", "", "")
                                End If
                                ARTNUM = iBSStr(dtKABRDA.Rows(Z).Item("ARTIKEL")).Trim
                                TOTMNG = 0
                                TOTGDT = 0
                            End If
                        End If

                        If CB_SOK.Checked Then
                            ' This is the same break for a change of cost centre. Its total row
                            ' carries only the amount, with no quantity or average price.
                            If KOSNUM <> iBSInt(dtKABRDA.Rows(Z).Item("KOST")) Then
                                If TOTGDT > 0 Then
                                    DT.Rows.Add("", "", "***Summe: " & KSNR, KSTX, "", "", "", "", "", _
                                                TOTGDT.ToString("###,###,##0.00"))
                                    DT.Rows.Add("", "", "", "", "", "", "", "", "", "")
                                End If
                                KOSNUM = iBSInt(dtKABRDA.Rows(Z).Item("KOST"))
                                TOTMNG = 0
                                TOTGDT = 0
                            End If
                        End If

                        ARNR = iBSStr(dtKABRDA.Rows(Z).Item("ARTIKEL")).Trim
                        ARTX = iBSStr(dtKABRDA.Rows(Z).Item("KBEZ")).Trim
                        KSNR = iBSStr(dtKABRDA.Rows(Z).Item("KOST")).Trim
                        L_LESE_BBKSTK(iBSStr(dtKABRDA.Rows(Z).Item("KOST")), KSTX)
                        WDTMNG = iBSDec(dtKABRDA.Rows(Z).Item("MENGE"))
                        WDTFAK = iBSDec(dtKABRDA.Rows(Z).Item("FAKTOR"))
                        WDTPRO = iBSDec(dtKABRDA.Rows(Z).Item("PROZENT"))
                        ' A zero quantity counts as 1 for the amount and for the quantity total.
                        ' The displayed MNGE is read again from the row, so it still shows 0.000.
                        If WDTMNG = 0 Then
                            WDTMNG = 1
                        End If
                        ' Amount = quantity × (factor + percent of factor), rounded half away from
                        ' zero to two places. Example: MENGE 2, FAKTOR 10.00, PROZENT 15 gives 2 ×
                        ' (10 + 1.5) = 23.00, shown in the GP_ column.
                        GDTEWP = Math.Round(WDTMNG * (WDTFAK + ((WDTFAK * WDTPRO) / 100)), 2, MidpointRounding.AwayFromZero)
                        DIMENSION = GDTEWP.ToString("###,###,##0.00")
                        Try
                            ' Only the first ten characters of the date text are kept. If the text
                            ' is shorter, the exception is swallowed and DATS keeps the previous
                            ' row's value.
                            DATS = dtKABRDA.Rows(Z).Item("DATUM").ToString.Substring(0, 10)
                        Catch ex As Exception
                            'KEINE AKTION
                        End Try
                        MNGE = iBSDec(dtKABRDA.Rows(Z).Item("MENGE")).ToString("###,###,##0.000")
                        MEINH = iBSStr(dtKABRDA.Rows(Z).Item("ME")).Trim
                        FAKTN = iBSDec(dtKABRDA.Rows(Z).Item("FAKTOR")).ToString("###,###,##0.00")
                        PROZN = iBSDec(dtKABRDA.Rows(Z).Item("PROZENT")).ToString("###,###,##0.00")
                        Try
                            ' RDATU is trimmed the same way as DATS and also keeps the previous
                            ' value when the text is too short.
                            RDATU = dtKABRDA.Rows(Z).Item("RDATUM").ToString.Substring(0, 10)
                        Catch ex As Exception
                            'KEINE AKTION
                        End Try
                        ' CB_ARS and CB_KOS switch off the detail lines so that only total rows
                        ' appear; the totals below are added up either way.
                        If CB_SOA.Checked = True Then
                            If CB_ARS.Checked = False Then
                                DT.Rows.Add(ARNR, ARTX, KSNR, KSTX, DATS, MNGE, _
                                    MEINH, FAKTN, PROZN, DIMENSION, RDATU)
                            End If
                        ElseIf CB_SOK.Checked = True Then
                            If CB_KOS.Checked = False Then
                                DT.Rows.Add(ARNR, ARTX, KSNR, KSTX, DATS, MNGE, _
                                        MEINH, FAKTN, PROZN, DIMENSION, RDATU)
                            End If
                        End If
                        TOTMNG += WDTMNG
                        TOTGDT += GDTEWP
                        ' ZEILAZ counts rows that passed the date check, whether or not a detail
                        ' line was shown for them.
                        ZEILAZ += 1
                    End If
                Next
            Catch ex As Exception
                ' Any failure while building the report is reported through Fehlermeldung and ends
                ' the click before the grid is bound.
                Dim STrace As New StackTrace()
                Dim MSTR As String = ""
                Dim F As New Fehlermeldung(STrace, ex, False, MSTR)
                Exit Sub
            Finally
            End Try

            ' Zero here means every fetched row was a KZ "L" row whose DATUM fell outside the date
            ' range.
            If ZEILAZ = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Daten im angegebenen Bereich gefunden!")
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
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                AR_VON.Focus()
                Exit Sub
            Else
                ' The last group never meets a key change inside the loop, so its average and
                ' total row are produced here, without a trailing blank row.
                If TOTMNG = 0 Then
                    CDTEWP = TOTMNG
                Else
                    CDTEWP = Math.Round(TOTGDT / TOTMNG, 2, MidpointRounding.AwayFromZero)
                End If
            End If
            If CB_SOA.Checked = True Then
                If TOTGDT > 0 Then
                    DT.Rows.Add("***Summe: " & ARNR, ARTX, "", "", "", TOTMNG.ToString("###,###,##0.000"), MEINH, _
                                CDTEWP.ToString("###,###,##0.00"), "", TOTGDT.ToString("###,###,##0.00"))
                End If
            ElseIf CB_SOK.Checked = True Then
                If TOTGDT > 0 Then
                    DT.Rows.Add("", "", "***Summe: " & KSNR, KSTX, "", "", "", "", "", _
                                TOTGDT.ToString("###,###,##0.00"))
                End If
            End If

            ' The grid fills the MBANZ area except for a 50-pixel strip at the bottom. The filter
            ' controls are hidden so only the report stays visible.
            EPANZ.DataSource = DT.DefaultView
            EPANZ.Location = New Point(0, 0)
            EPANZ.Height = MBANZ.Height - 50
            EPANZ.Width = MBANZ.Width
            LB_AR.Hide()
            AR_VON.Hide()
            AR_BIS.Hide()
            CB_ARS.Hide()
            LB_KS.Hide()
            KS_VON.Hide()
            KS_BIS.Hide()
            CB_KOS.Hide()
            LB_PR.Hide()
            PR_VON.Hide()
            LB_DA.Hide()
            DA_VON.Hide()
            DA_BIS.Hide()
            CB_SOA.Hide()
            CB_SOK.Hide()
            EPANZ.Show()
            L_PB_ANZ("AUS", 0)
            ' The caption is set to "-->Excel" here and set back to "OK" once the automatic export
            ' below finishes.
            B_OK.Text = "-->Excel"

            Dim USERDAT As String = TMPDIR & AppVar.BENUTZER
            Dim FIREXL As String = ""
            Dim FIREXL2 As String = ""

            Cursor.Current = Cursors.WaitCursor
            ' This automatic export uses the .xls extension, a different file from the .xlsx
            ' written in export mode. Delete, lock message and Excel start are handled the same
            ' way.
            FIREXL = USERDAT & ".xls"
            Try
                If System.IO.File.Exists(FIREXL) = True Then
                    System.IO.File.Delete(FIREXL)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & FIREXL & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
            End Try
            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & FIREXL & "]")
                Refresh()
                UltraGridExcelExporter.Export(EPANZ, FIREXL)
                System.Diagnostics.Process.Start("excel.exe", """" & FIREXL & """")
            Catch ex As Exception
                ExportFehler(FIREXL)
            End Try
            iBS_SetStatusText("")
            Refresh()
            Cursor.Current = Cursors.Arrow
            GB_EINZEL.Hide()
            ' As in export mode, the single-entry group is hidden and focus goes to H_RNR, and the
            ' click ends with the caption "OK".
            H_RNR.Focus()
            B_OK.Text = "OK"
            Exit Sub
        End If

    End Sub

End Class
