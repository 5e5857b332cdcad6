' Builds the "open payments" deduction block of a print dataset from KABPRA rows whose ABNR lies
' below the current SB_ARNR value, for the selected company, project and KTR. L_GROZB first checks
' whether any counted row still has an open amount; only then does it add a header line, per-row
' text and amount lines, and two total lines to LLDRUCK's POSITION table. Along the way it lowers
' the shared running totals gpn, ozn, ozm and the BAR_OZ_* rate buckets. At the end it adds the
' block total to ZUGFeRD_Erhalten and stores it in ozb.
Imports GL
Imports GL.GLModule
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_GROZB()
        Dim MWST_Satz As Decimal = 0
        Dim OZ_BR_NETTO, OZ_MWST As Decimal
        Dim ozbrutto As Decimal

        If FIBUCHMerker = True Then Exit Sub
        If CB_AOZ.Checked = False Then Exit Sub

        'Plausibilitätsprüfung Ablehnen
        If DD_ART.Value <> "A" And DD_ART.Value <> "T" And DD_ART.Value <> "S" Then Exit Sub

        ' For type "A" with number 1 the method returns at once; the query below only takes rows
        ' with ABNR under SB_ARNR, and rows with ABNR 0 are skipped in both loops.
        If SB_ARNR.Value = 1 And DD_ART.Value = "A" Then Exit Sub

        Dim bar_betrag As Decimal
        bar_betrag = 0
        ' The totals are reset only after the guard exits, so those exits keep the previous
        ' values, while every later path starts from zero.
        BAR_OZ_NE_16 = 0 : BAR_OZ_MW_16 = 0 : BAR_OZ_BR_16 = 0
        BAR_OZ_NE_19 = 0 : BAR_OZ_MW_19 = 0 : BAR_OZ_BR_19 = 0
        ozn = 0 : ozm = 0 : ozb = 0

        Dim ktrthis As String = CStr(DD_KTR.Value)
        ' An empty KTR is sent as "0", so the KTR parameter is never an empty string.
        If ktrthis = "" Then ktrthis = "0"

        Dim myCommand As New OdbcCommand
        Try
            myCommand.Connection = cnnPGMKAIBS
            myCommand.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND ABNR < ? ORDER BY AZNR ASC"
            myCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            myCommand.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            myCommand.Parameters.Add("KTR", OdbcType.Char).Value = ktrthis
            myCommand.Parameters.Add("ABNR", OdbcType.Int).Value = SB_ARNR.Value
            myCommand.CommandType = CommandType.Text

            daKABPRA.SelectCommand = myCommand

            ' A fresh table is made on each call, so rows from an earlier run never add to this
            ' one.
            dtKABPRA = New DataTable()
            daKABPRA.Fill(dtKABPRA)

            ' Exit Sub inside Try still runs Finally, so the command is disposed on this path too.
            If dtKABPRA.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch myException As Exception
            Dim MyStackTrace = New StackTrace
            Dim MyFehlermeldung = New Fehlermeldung(MyStackTrace, myException, False, "")
        Finally
            If Not myCommand Is Nothing Then
                myCommand.Dispose()
            End If
        End Try

        Dim OZvorhanden As Boolean = False
        Try
            ' Stops at the first row whose payments plus SSUM_E differ from RSUM_E. If there is no such row,
            ' no header, detail or total lines are written.
            For i As Integer = 0 To dtKABPRA.Rows.Count - 1 'Teste ob OZ überhaupt oder zur Gänze gezahlt sind

                ' Rows marked S, D or A in KZ_STORNO and rows with ABNR 0 are skipped, exactly as
                ' in the second loop, so both loops judge the same rows.
                If iBSStr(dtKABPRA.Rows(i).Item("KZ_STORNO")).Trim = "S" Or iBSStr(dtKABPRA.Rows(i).Item("KZ_STORNO")).Trim = "D" _
                    Or iBSStr(dtKABPRA.Rows(i).Item("KZ_STORNO")).Trim = "A" Then Continue For
                If iBSInt(dtKABPRA.Rows(i).Item("ABNR")) = 0 Then Continue For

                bar_betrag = iBSDec(dtKABPRA.Rows(i).Item("ZSUM_E")) +
                            iBSDec(dtKABPRA.Rows(i).Item("ZSUM_1")) +
                            iBSDec(dtKABPRA.Rows(i).Item("ZSUM_2")) +
                            iBSDec(dtKABPRA.Rows(i).Item("ZSUM_3")) +
                            iBSDec(dtKABPRA.Rows(i).Item("ZSUM_4")) +
                            iBSDec(dtKABPRA.Rows(i).Item("ZSUM_5")) +
                            iBSDec(dtKABPRA.Rows(i).Item("SSUM_E"))
                If bar_betrag <> iBSDec(dtKABPRA.Rows(i).Item("RSUM_E")) Then
                    OZvorhanden = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' A failure while scanning is reported through Fehlermeldung and the method returns
            ' before writing any lines.
            Dim MyStackTrace = New StackTrace
            Dim MyFehlermeldung = New Fehlermeldung(MyStackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try
        If OZvorhanden = False Then Exit Sub

        Dim drow As DataRow
        ' Group 530 header line, written once and only when at least one open row was found.
        drow = LLDRUCK.Tables("POSITION").NewRow
        drow.Item("Verbindung") = Verbindung
        drow.Item("Verteiler") = verteiler_nr
        drow.Item("GRUPPE") = "530"
        drow.Item("OZ") = ""
        drow.Item("KURZTEXT") = "Abzüge aus Offenen Zahlungen aus BAR"
        LLDRUCK.Tables("POSITION").Rows.Add(drow)

        OZ_BR_NETTO = 0 : OZ_MWST = 0

        'ZUGFeRD Hinzufügungen
        ozbrutto = 0

        Try
            For i As Integer = 0 To dtKABPRA.Rows.Count - 1

                If iBSStr(dtKABPRA.Rows(i).Item("KZ_STORNO")).Trim = "S" Or iBSStr(dtKABPRA.Rows(i).Item("KZ_STORNO")).Trim = "D" _
                    Or iBSStr(dtKABPRA.Rows(i).Item("KZ_STORNO")).Trim = "A" Then Continue For

                ' Open amount = invoice sum RSUM_E minus payments ZSUM_E and ZSUM_1 to ZSUM_5,
                ' then minus SSUM_E on the next line; this is zero exactly when the first loop's
                ' test matched.
                bar_betrag = iBSDec(dtKABPRA.Rows(i).Item("RSUM_E")) -
                            iBSDec(dtKABPRA.Rows(i).Item("ZSUM_E")) -
                            iBSDec(dtKABPRA.Rows(i).Item("ZSUM_1")) -
                            iBSDec(dtKABPRA.Rows(i).Item("ZSUM_2")) -
                            iBSDec(dtKABPRA.Rows(i).Item("ZSUM_3")) -
                            iBSDec(dtKABPRA.Rows(i).Item("ZSUM_4")) -
                            iBSDec(dtKABPRA.Rows(i).Item("ZSUM_5"))

                bar_betrag = bar_betrag - iBSDec(dtKABPRA.Rows(i).Item("SSUM_E"))

                ' ABNR 0 forces the amount to zero, so such rows produce no lines and change no
                ' totals.
                If iBSInt(dtKABPRA.Rows(i).Item("ABNR")) = 0 Then bar_betrag = 0

                If bar_betrag <> 0 Then

                    ' With CB_ANL checked, the per-row 532 and 534 lines are left out, but the
                    ' totals are still computed and the 538/539 lines are still written.
                    If CB_ANL.Checked = False Then
                        drow = LLDRUCK.Tables("POSITION").NewRow
                        drow.Item("Verbindung") = Verbindung
                        drow.Item("Verteiler") = verteiler_nr
                        drow.Item("GRUPPE") = "532"
                        drow.Item("KURZTEXT") = iBSStr(dtKABPRA.Rows(i).Item("AZNR")).Trim &
                                            ". AR [" &
                                            iBSStr(dtKABPRA.Rows(i).Item("BNR")).Trim &
                                            "] vom " &
                                            iBSDate(dtKABPRA.Rows(i).Item("RVOM")) &
                                            " [Rechnungssumme: " &
                                            iBSDec(dtKABPRA.Rows(i).Item("RSUM_E")).ToString("###,###,##0.00") &
                                            " €]"
                        LLDRUCK.Tables("POSITION").Rows.Add(drow)
                    End If

                    If tsm_BRUAB.Checked = True Then
                        MWST_Satz = iBSDec(dtKABPRA.Rows(i).Item("MWST"))
                        ' Net is derived from gross at the row's rate, rounded to 2 places away
                        ' from zero; for example, 119.00 at 19 % gives 119 / 1.19 = 100.00 net and
                        ' 19.00 tax.
                        OZ_BR_NETTO = Math.Round(bar_betrag / (1 + (iBSDec(dtKABPRA.Rows(i).Item("MWST")) / 100)), 2, MidpointRounding.AwayFromZero)
                        ' tsm_P13 makes net equal to gross, so OZ_MWST becomes 0 for the row.
                        If tsm_P13.Checked = True Then OZ_BR_NETTO = bar_betrag
                        OZ_MWST = bar_betrag - OZ_BR_NETTO
                        ' In gross mode the full open amount is subtracted from ozbrutto and gpn,
                        ' while net and tax go to ozn and ozm.
                        ozbrutto = ozbrutto - bar_betrag
                        gpn = gpn - bar_betrag
                        ozn = ozn - OZ_BR_NETTO
                        ozm = ozm - OZ_MWST
                        ' Only a rate of exactly 16 goes into the 16 buckets; every other rate,
                        ' including 0 or 7, is added to the 19 buckets.
                        If MWST_Satz = 16 Then
                            BAR_OZ_NE_16 = BAR_OZ_NE_16 - OZ_BR_NETTO
                            BAR_OZ_MW_16 = BAR_OZ_MW_16 - OZ_MWST
                            BAR_OZ_BR_16 = BAR_OZ_BR_16 - bar_betrag
                        Else
                            BAR_OZ_NE_19 = BAR_OZ_NE_19 - OZ_BR_NETTO
                            BAR_OZ_MW_19 = BAR_OZ_MW_19 - OZ_MWST
                            BAR_OZ_BR_19 = BAR_OZ_BR_19 - bar_betrag
                        End If
                    Else
                        ' In net mode only the net amount is subtracted from ozbrutto and gpn, so
                        ' ozbrutto then holds a net sum; ozn, ozm and the BAR_OZ buckets are not
                        ' touched.
                        OZ_BR_NETTO = Math.Round(bar_betrag / (1 + (iBSDec(dtKABPRA.Rows(i).Item("MWST")) / 100)), 2, MidpointRounding.AwayFromZero)
                        OZ_MWST = bar_betrag - OZ_BR_NETTO
                        ozbrutto = ozbrutto - OZ_BR_NETTO
                        gpn = gpn - OZ_BR_NETTO
                    End If

                    If CB_ANL.Checked = False Then
                        drow = LLDRUCK.Tables("POSITION").NewRow
                        drow.Item("Verbindung") = Verbindung
                        drow.Item("Verteiler") = verteiler_nr
                        drow.Item("GRUPPE") = "534"
                        ' The rate goes in NL; EP and S1 swap between gross and net depending on
                        ' tsm_BRUAB, and S2 always shows the tax.
                        drow.Item("NL") = iBSDec(dtKABPRA.Rows(i).Item("MWST")).ToString("##0.00") & " %"
                        If tsm_BRUAB.Checked = True Then
                            drow.Item("EP") = bar_betrag.ToString("###,###,##0.00")
                            drow.Item("S1") = OZ_BR_NETTO.ToString("###,###,##0.00") & " €"
                            drow.Item("S2") = OZ_MWST.ToString("###,###,##0.00") & " €"
                        Else
                            drow.Item("EP") = OZ_BR_NETTO.ToString("###,###,##0.00")
                            drow.Item("S1") = bar_betrag.ToString("###,###,##0.00") & " €"
                            drow.Item("S2") = OZ_MWST.ToString("###,###,##0.00") & " €"
                        End If
                        LLDRUCK.Tables("POSITION").Rows.Add(drow)
                    End If
                End If
            Next
        Catch ex As Exception
            ' An error here leaves the lines already added in POSITION, writes no total lines and
            ' leaves ZUGFeRD_Erhalten unchanged.
            Dim MyStackTrace = New StackTrace
            Dim MyFehlermeldung = New Fehlermeldung(MyStackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try

        drow = LLDRUCK.Tables("POSITION").NewRow
        drow.Item("Verbindung") = Verbindung
        drow.Item("Verteiler") = verteiler_nr
        drow.Item("GRUPPE") = "538"
        drow.Item("OZ") = ""
        drow.Item("KURZTEXT") = "Abzüglich der Summe der offenen Zahlungen"
        ' ozbrutto carries the deductions as a negative number for positive open amounts, for
        ' example -119.00 after one open amount of 119.00 in gross mode.
        drow.Item("GP") = ozbrutto.ToString("###,###,##0.00")
        LLDRUCK.Tables("POSITION").Rows.Add(drow)

        drow = LLDRUCK.Tables("POSITION").NewRow
        drow.Item("Verbindung") = Verbindung
        drow.Item("Verteiler") = verteiler_nr
        drow.Item("GRUPPE") = "539"
        drow.Item("OZ") = ""
        drow.Item("KURZTEXT") = "Neue Zwischensumme"
        ' gpn is the running subtotal held outside this method, already lowered row by row in the
        ' loop above.
        drow.Item("GP") = gpn.ToString("###,###,##0.00")
        LLDRUCK.Tables("POSITION").Rows.Add(drow)

        'ZUGFeRD Aufsummierung
        ZUGFeRD_Erhalten = ZUGFeRD_Erhalten + ozbrutto
        ' ozb receives the same block total, in gross or net terms depending on tsm_BRUAB.
        ozb = ozbrutto


    End Sub
End Class
