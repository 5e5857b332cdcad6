' Posts entered payments into invoices, builds a VAT summary and opens the result in Excel; the
' same partial form class also has several menu and focus handlers. L_ZENDE asks for confirmation,
' then writes the paid amount and payment date of each invoice row in the ZEANZ grid into its
' KABRKO record through ODBC. Gross amounts are summed per VAT rate along the way and written back
' into the grid. The grid is then exported to a per-user .xls file and opened in Excel, and the
' screen is reset to level 1. All dialogs use the shared ASKText/DollarStatus pair: ASKText is
' filled with PutItemID, DollarStatus is set to 0, ASK is called, and DollarStatus is read
' afterwards.
Imports iBS = CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.IO

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs the payment posting. A confirmation dialog comes first; posting errors other than a
    ''' failed update end the method before any export.
    ''' </summary>
    Private Sub L_ZENDE()

        Dim FN1 As Integer = 0
        Dim FN2 As Integer = 0

        ' For type "R", the DD_BKR value is split at the dot, so "3.7" gives FN1 = 3 and FN2 = 7.
        ' The value must contain a dot, because BKR(1) is indexed.
        If DD_TYP.Value = "R" Then
            Dim BKR As String() = {}
            BKR = DD_BKR.Value.split(CChar("."))
            FN1 = iBSInt(BKR(0))
            FN2 = iBSInt(BKR(1))
        End If

        ' PIBOX is hidden so it does not cover the confirmation dialog.
        PIBOX.Hide()
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebenen Zahlungen werden in die Rechnungen übertragen!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Anschließend erhalten Sie ein Protokoll über die Zahlungseingänge.")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
        ASK()
        ' A status of 2 after the dialog leaves the method before any invoice is touched.
        If DollarStatus = 2 Then
            Exit Sub
        End If

        ' Running totals per VAT rate. A blank UST marks a free slot. Slots are filled in order,
        ' so the first blank slot ends a search.
        Dim dtZE As New DataTable
        dtZE.Columns.Add("UST", GetType(String)) 'Nummer
        dtZE.Columns.Add("SUM", GetType(String)) 'Betrag

        ' Ninety-nine empty slots are created up front. Grid rows with a hundredth distinct rate
        ' would find no slot and would not be counted.
        For I As Integer = 1 To 99
            Dim dr As DataRow = dtZE.NewRow
            dr("UST") = ""
            dr("SUM") = ""
            dtZE.Rows.Add(dr)
        Next

        Try

            Dim myEnumerator As RowEnumerator = ZEANZ.Rows.GetEnumerator()
            While myEnumerator.MoveNext()
                Dim ROW As Infragistics.Win.UltraWinGrid.UltraGridRow = myEnumerator.Current()
                Dim RNR As String = iBSStr(ROW.Cells("RNR").Value).Trim
                ' Rows with an empty RNR are heading rows. They get no posting and add nothing to
                ' the totals.
                If RNR = "" Then 'Überschriftszeile skipen
                Else
                    'Aktivieren / Deaktivieren der Zeile
                    If ROW.Activated Then
                        ROW.Activated = False
                    Else
                        ROW.Activated = True
                    End If

                    ' Adds RSU to the slot with the same rate, or fills the first free slot. For
                    ' rows with rates and amounts of 19/100, 7/50 and 19/20, the slots end as
                    ' 19/120 and 7/50. SUM is a string column, so each addition parses it again
                    ' with iBSDec.
                    For ii As Integer = 0 To dtZE.Rows.Count - 1
                        If iBSStr(dtZE.Rows(ii).Item("UST")).Trim <> "" AndAlso iBSDec(dtZE.Rows(ii).Item("UST")) = iBSDec(ROW.Cells("UST").Value) Then
                            dtZE.Rows(ii).Item("SUM") = iBSDec(dtZE.Rows(ii).Item("SUM")) + iBSDec(ROW.Cells("RSU").Value)
                            Exit For
                        ElseIf iBSStr(dtZE.Rows(ii).Item("UST")).Trim = "" Then
                            dtZE.Rows(ii).Item("UST") = iBSDec(ROW.Cells("UST").Value)
                            dtZE.Rows(ii).Item("SUM") = iBSDec(ROW.Cells("RSU").Value)
                            Exit For
                        End If
                    Next

                    ' One command per grid row; the Finally block disposes of it on every path,
                    ' including Continue While.
                    Dim cmdKABRKO As New OdbcCommand

                    Try
                        cmdKABRKO.Parameters.Clear()
                        cmdKABRKO.Connection = cnnPGMKAIBS
                        cmdKABRKO.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"

                        cmdKABRKO.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR.BAR_Global.ALF_FNR
                        cmdKABRKO.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                        cmdKABRKO.Parameters.Add("NUMMER", OdbcType.Char).Value = RNR
                        cmdKABRKO.CommandType = CommandType.Text

                        ' Anschließend den Aufruf der SELECT-Anweisung vornehmen
                        daKABRKO.SelectCommand = cmdKABRKO

                        ' A new table is filled for each row, so Rows(0) is always the invoice
                        ' just selected by firm, type and number.
                        dtKABRKO = New DataTable
                        daKABRKO.Fill(dtKABRKO)

                        ' The totals were already updated above, so an invoice that no longer
                        ' exists still counts in the VAT summary. Only a message is shown, and the
                        ' next row is processed.
                        If dtKABRKO.Rows.Count = 0 Then 'ist mittlerweile gelöscht worden!
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Die Rechnung mit der Nummer '" & RNR & "' existiert nicht!")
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
                            Continue While
                        End If

                        ' Only the first matching record is changed. If writing it fails, a
                        ' message is shown and the loop goes on with the next row.
                        Try
                            dtKABRKO.Rows(0).Item("ZSUMME") = iBSDec(ROW.Cells("ZSU").Value)
                            dtKABRKO.Rows(0).Item("ZDATUM") = iBSDate(ROW.Cells("ZDA").Value)

                            daKABRKO.Update(dtKABRKO)

                        Catch ex As Exception
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Fehler beim Aktualisieren der Rechnung mit der Nummer '" & RNR & "'!")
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


                    Catch ex As Exception
                        ' Any other error in a row is reported through Fehlermeldung with the
                        ' current stack trace. The method then ends, so no summary or export
                        ' follows.
                        Dim ST As New StackTrace()
                        Dim fm As New Fehlermeldung(ST, ex)

                        Exit Sub
                    Finally
                        If cmdKABRKO IsNot Nothing Then cmdKABRKO.Dispose()
                    End Try


                End If

            End While


        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim fm As New Fehlermeldung(ST, ex)

            Exit Sub
        Finally
        End Try
        ' I1 collects the gross total over all rates, and U1 the total VAT.
        Dim I1 As Decimal = 0.0
        Dim U1 As Decimal = 0.0
        Dim tsu As Decimal = 0.0


        ' Finds the first heading row. The summary goes into the row after it, one row per rate,
        ' and the grand total into the row after those. Enough rows must follow, or Rows(i2) is
        ' out of range. Exit For stops the outer loop after the first heading row.
        For i2 = 0 To ZEANZ.Rows.Count - 1
            If iBSStr(ZEANZ.Rows(i2).Cells("RNR").Value).Trim = "" Then

                i2 += 1

                For ii As Integer = 0 To dtZE.Rows.Count - 1
                    If iBSStr(dtZE.Rows(ii).Item("UST")).Trim <> "" Then


                        ' Extracts the VAT share from a gross sum: gross − gross / (1 + rate/100).
                        ' For 119 at 19 %, that is 119 − 100 = 19.00.
                        tsu = iBSDec(dtZE.Rows(ii).Item("SUM")) - iBSDec(dtZE.Rows(ii).Item("SUM")) / (1 + iBSDec(dtZE.Rows(ii).Item("UST")) / 100)
                        ' Each rate is rounded on its own before being added, so U1 is the sum of
                        ' the rounded VAT amounts.
                        tsu = Math.Round(tsu, 2, MidpointRounding.AwayFromZero)
                        U1 = U1 + tsu
                        ZEANZ.Rows(i2).Cells("TE1").Value = "Summe " & iBSStr(dtZE.Rows(ii).Item("UST")).Trim & " % = " & iBSDec(dtZE.Rows(ii).Item("SUM")).ToString("###,###,##0.00") & " € | " & tsu.ToString("###,###,##0.00") & " €"
                        I1 += iBSDec(dtZE.Rows(ii).Item("SUM"))
                        i2 += 1
                    Else
                        Exit For
                    End If
                Next

                ZEANZ.Rows(i2).Cells("TE1").Value = "Gesamtsumme = " & I1.ToString("###,###,##0.00") & " € | " & U1.ToString("###,###,##0.00") & " €"
                Exit For
            End If

        Next

        ' One export file per user in the temp directory, overwritten on each run.
        Dim DATEI As String = BAR.BAR_Global.TMPDIR & AppVar.BENUTZER & ".xls"

        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Starten von Excel aktiv...[-->" & DATEI & "]")
        Refresh()
        Try
            ' If the old file cannot be deleted, a message is shown and the method still goes on
            ' to the export below.
            If File.Exists(DATEI) Then File.Delete(DATEI)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Datei '" & DATEI & "' kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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


        ' Export and Excel start errors are reported with a message. The screen still resets
        ' below.
        Try
            UltraGridExcelExporter.Export(ZEANZ, DATEI)
            ' The path is wrapped in quotes so Excel receives a path with spaces as a single
            ' argument.
            Process.Start("excel.exe", """" & DATEI & """")
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Protokoll '" & DATEI & "' konnte nicht erstellt oder in Excel geöffnet werden!")
            PutItemID(ASKText, "T1", ex.Message)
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


        iBS_SetStatusText("")
        Refresh()
        Cursor.Current = Cursors.Arrow

        ' Reloads the list, returns to level 1 and lets L_SCHALTEN switch the controls before
        ' focus goes to the invoice number.
        L_RK_LIST()

        ebene = 1

        L_SCHALTEN()
        H_RNR.Focus()

    End Sub

    ''' <summary>
    ''' Leaving this field, like P14 and PF below, triggers L_SETZE_TE.
    ''' </summary>
    Private Sub tst_P13_LostFocus(sender As System.Object, e As System.EventArgs) Handles tst_P13.LostFocus

        L_SETZE_TE()

    End Sub

    Private Sub tst_P14_LostFocus(sender As System.Object, e As System.EventArgs) Handles tst_P14.LostFocus

        L_SETZE_TE()

    End Sub

    Private Sub tst_PF_LostFocus(sender As System.Object, e As System.EventArgs) Handles tst_PF.LostFocus

        L_SETZE_TE()

    End Sub

    ''' <summary>
    ''' Leaving the TEZEI field triggers L_SETZE_VG instead of L_SETZE_TE.
    ''' </summary>
    Private Sub tst_TEZEI_LostFocus(sender As System.Object, e As System.EventArgs) Handles tst_TEZEI.LostFocus

        L_SETZE_VG()

    End Sub

    Private Sub tsm_BKR_EXP_LostFocus(sender As System.Object, e As System.EventArgs) Handles tsm_BKR_EXP.LostFocus
        ' Keeps BKR_EXP equal to the menu text; tsm_EXPORT_Click treats an empty value as no
        ' target file defined.
        BKR_EXP = tsm_BKR_EXP.Text
    End Sub

    Private Sub tsm_EXART_PDF_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EXART_PDF.Click


        ' Reopens the Options menu and its export-format submenu after the PDF item is clicked, so
        ' the menu path stays visible.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Exports to the target file in BKR_EXP after confirmation. With tsm_EXPORT_EIN checked, only
    ''' the record in H_RNR is passed to L_ARCHIV. Otherwise an empty string is passed, in the
    ''' branch whose prompt names the whole DD_BKR range.
    ''' </summary>
    Private Sub tsm_EXPORT_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EXPORT.Click

        ASKText = ""
        ' Without a target file, only a message is shown and nothing is exported.
        If BKR_EXP = "" Then
            PutItemID(ASKText, "T0", "Definieren Sie zuerst [-->Optionen] eine Ausgabedatei!")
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

        Else
            ASKText = ""
            If tsm_EXPORT_EIN.Checked = True Then

                PutItemID(ASKText, "T0", "Sollen die Daten des aktuell angezeigten Datensatzes exportiert werden?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "Export nach: " & BKR_EXP)
                PutItemID(ASKText, "T5", "")

                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Abbruch")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                If DollarStatus = 2 Then
                    Exit Sub
                End If
                L_ARCHIV(H_RNR.Value)

            Else
                PutItemID(ASKText, "T0", "Soll der komplette Belegkreis:")
                PutItemID(ASKText, "T1", "'" & DD_BKR.Value & "'")
                PutItemID(ASKText, "T2", "nach:")
                PutItemID(ASKText, "T3", "'" & BKR_EXP & "' exportiert werden?")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Abbruch")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()

                If DollarStatus = 2 Then
                    Exit Sub
                End If
                L_ARCHIV("")
            End If
        End If


    End Sub

    ''' <summary>
    ''' Opens the single-item report panel filling the whole form, shows all of its filter fields
    ''' and fills in defaults.
    ''' </summary>
    Private Sub tsm_EINZEL_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EINZEL.Click
        ASKText = ""
        PutItemID(ASKText, "T0", "Die Eingaben für den Einzelpostennachweis werden jetzt aktiviert [-->Rechts Unten]!")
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
        GB_EINZEL.Location = New Point(0, 0)
        GB_EINZEL.Show()
        GB_EINZEL.Dock = DockStyle.Fill

        LB_AR.Show()
        AR_VON.Show()
        AR_BIS.Show()
        CB_ARS.Show()

        LB_KS.Show()
        KS_VON.Show()
        KS_BIS.Show()
        CB_KOS.Show()

        LB_PR.Show()
        PR_VON.Show()
        CB_PRO.Show()

        LB_DA.Show()
        DA_VON.Show()
        DA_BIS.Show()
        CB_SOA.Show()
        CB_SOK.Show()


        ' Range bounds are set only when blank, so earlier entries are kept. The date range below
        ' is reset to the current month every time.
        If AR_VON.Value = "" Then AR_VON.Value = "0"
        If AR_BIS.Value = "" Then AR_BIS.Value = "ZZZZZZZZZZ"
        If KS_VON.Value = "" Then KS_VON.Value = "0"
        If KS_BIS.Value = "" Then KS_BIS.Value = "999999999"

        CB_SOA.Checked = True
        CB_SOK.Checked = False

        DA_VON.Value = iBSDate(MonatErsterTag(Date.Now))
        DA_BIS.Value = iBSDate(MonatLetzterTag(Date.Now))

        ' EPANZ is hidden while the panel is open.
        EPANZ.Hide()
        AR_VON.Focus()

    End Sub

    ''' <summary>
    ''' Closes the single-item panel, resets the B_OK caption to "OK" and returns focus to the
    ''' invoice number.
    ''' </summary>
    Private Sub B_OK1_Click(sender As System.Object, e As System.EventArgs) Handles B_OK1.Click

        B_OK.Text = "OK"
        GB_EINZEL.Hide()
        H_RNR.Focus()

    End Sub

End Class
