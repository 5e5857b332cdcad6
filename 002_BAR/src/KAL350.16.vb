' Builds the down-payment deduction section of a print dataset from two bookkeeping tables. dtFIF
' holds requested amounts (ANF_EU, UST_EU) and dtFIA holds payments received against them (ANZ_EU,
' SKO_EU); the two are linked by ANF_NR. L_GREZF first zeroes the form-level totals and then
' checks FIBUCHMerker, DD_ART, SB_ARNR and CB_AEZ. If both tables are empty it shows a notice;
' otherwise it drops unmarked rows and appends rows to LLDRUCK's POSITION table under GRUPPE codes
' 540 to 549. Along the way it splits each payment into 16 percent, 19 percent or zero-rate
' buckets and leaves the results in form fields such as BAR_EZ_*, BAR_SK_*, Fibuch_*, ezb, ezn,
' ezs and ZUGFeRD_Erhalten.
Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_GREZF()
        ' When FIBUCHMerker is off, the method returns before the reset, so the form totals keep
        ' whatever values they held.
        If Not FIBUCHMerker Then Exit Sub

        ' Every accumulator written below starts from zero here because the later code only adds
        ' to or subtracts from it; payments and discounts are subtracted from the BAR_ fields, so
        ' for positive amounts those totals end up negative.
        ezb = 0
        ezn = 0
        ezm = 0
        ezs = 0
        BAR_EZ_NE_16 = 0
        BAR_EZ_MW_16 = 0
        BAR_EZ_BR_16 = 0
        BAR_SK_NE_16 = 0
        BAR_SK_MW_16 = 0
        BAR_SK_BR_16 = 0
        BAR_EZ_NE_19 = 0
        BAR_EZ_MW_19 = 0
        BAR_EZ_BR_19 = 0
        BAR_SK_NE_19 = 0
        BAR_SK_MW_19 = 0
        BAR_SK_BR_19 = 0

        MyBase.iBS_SetStatusText("Holen Daten aus der FIBUCH ...")
        Me.Refresh()

        ' The totals reset above stay at zero when either of these checks ends the method.
        If DD_ART.Value <> "A" And DD_ART.Value <> "T" And DD_ART.Value <> "S" Then Exit Sub
        If SB_ARNR.Value = 1 Or Not CB_AEZ.Checked Then Exit Sub

        ' With neither table holding rows, nothing is printed; a notice is assembled as tagged
        ' items in BAR_Global.ASKText, with T0 carrying the message and B0 the only caption, and
        ' it is shown by BAR_Subs.ASK after DollarStatus is reset.
        If dtFIA.Rows.Count = 0 And dtFIF.Rows.Count = 0 Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es sind keine erhaltenen oder offenen Zahlungen in der FiBu vorhanden!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
        Else
            Dim anzahlungSumme As Decimal = 0
            Dim row As DataRow
            Dim ezAbzug As Decimal
            Dim mwstSatz As Decimal
            Dim foBrutto As Decimal
            Dim foMwst As Decimal
            Dim ezBrutto As Decimal
            Dim ezMwst As Decimal
            Dim mwstSatzDruck As Decimal

            ' The marked payment total only decides whether the marked request sum is collected
            ' into sbr below; an unreadable ANZ_EU ends the method before any print row is added.
            For i As Integer = 0 To dtFIA.Rows.Count - 1
                If dtFIA.Rows(i)("MARK__") = True Then
                    Try
                        anzahlungSumme = anzahlungSumme + GL.GLModule.iBSDec(dtFIA.Rows(i)("ANZ_EU"))
                    Catch ex As Exception
                        Exit Sub
                    End Try
                End If
            Next

            If anzahlungSumme = 0 Then
                For i As Integer = 0 To dtFIF.Rows.Count - 1
                    If dtFIF.Rows(i)("MARK__") = True Then
                        Try
                            sbr = sbr + GL.GLModule.iBSDec(dtFIF.Rows(i)("ANF_EU"))
                        Catch ex As Exception
                        End Try
                    End If
                Next
            End If

            ' The two heading rows, GRUPPE 540 and 541, are added whenever at least one table has
            ' rows, even if no row is marked.
            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Verbindung") = Verbindung
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "540"
            row("OZ") = ""
            row("KURZTEXT") = "Abzüge aus Erhaltenen Zahlungen"
            LLDRUCK.Tables("POSITION").Rows.Add(row)

            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Verbindung") = Verbindung
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "541"
            row("OZ") = ""
            row("KURZTEXT") = "Abzüge aus Erhaltenen Zahlungen, 2.Zeile"
            LLDRUCK.Tables("POSITION").Rows.Add(row)

            ezAbzug = 0
            mwstSatz = 0
            foBrutto = 0
            foMwst = 0
            ezBrutto = 0
            ezMwst = 0

            ' Unmarked rows are deleted so the later loops see only the selection; a row that
            ' Delete merely flags as deleted throws when its fields are read, and the empty Catch
            ' blocks in the following loops then skip that row.
            For i As Integer = 0 To dtFIF.Rows.Count - 1
                Try
                    If dtFIF.Rows(i)("MARK__") = False Then dtFIF.Rows(i).Delete()
                Catch ex As Exception
                End Try
            Next

            For i As Integer = 0 To dtFIA.Rows.Count - 1
                Try
                    If dtFIA.Rows(i)("MARK__") = False Then dtFIA.Rows(i).Delete()
                Catch ex As Exception
                End Try
            Next

            ' sbr is rebuilt from scratch as the request total after the deletions, replacing the
            ' sum taken before them.
            sbr = 0
            For i As Integer = 0 To dtFIF.Rows.Count - 1
                Try
                    sbr = sbr + GL.GLModule.iBSDec(dtFIF.Rows(i)("ANF_EU"))
                Catch ex As Exception
                End Try
            Next

            mwstSatzDruck = mwst_satz_projekt

            ' For each request, the loop writes the request's own rows first and then the rows of
            ' every marked payment with the same ANF_NR, so each payment prints under its request;
            ' a payment whose ANF_NR matches no request row is neither printed nor counted.
            For i As Integer = 0 To dtFIF.Rows.Count - 1
                If dtFIF.Rows(i)("MARK__") = True Then
                    Try
                        ' Rows 543 and 544 carry the same request values, and the net column is
                        ' gross minus booked tax; for example, ANF_EU 1190 with UST_EU 190 prints
                        ' a net of 1000.
                        row = LLDRUCK.Tables("POSITION").NewRow()
                        row("Verbindung") = Verbindung
                        row("Verteiler") = verteiler_nr
                        row("GRUPPE") = "543"
                        row("XFIBUCH_Anf_Nr") = dtFIF.Rows(i)("ANF_NR")
                        row("XFIBUCH_Belegnummer") = dtFIF.Rows(i)("BEL_NR")
                        row("XFIBUCH_Belegdatum") = dtFIF.Rows(i)("BEL_DA")
                        row("XFIBUCH_Brutto") = GL.GLModule.iBSDec(dtFIF.Rows(i)("ANF_EU")).ToString("###,###,##0.00")
                        row("XFIBUCH_MWST_EU") = GL.GLModule.iBSDec(dtFIF.Rows(i)("UST_EU")).ToString("###,###,##0.00")
                        row("XFIBUCH_MWST_PR") = mwst_satz_projekt.ToString("##0.00")
                        row("XFIBUCH_Netto") = (GL.GLModule.iBSDec(dtFIF.Rows(i)("ANF_EU")) - GL.GLModule.iBSDec(dtFIF.Rows(i)("UST_EU"))).ToString("###,###,##0.00")
                        LLDRUCK.Tables("POSITION").Rows.Add(row)

                        ' These assignments copy the project rate into mwstSatzDruck and
                        ' mwst_satz_eh, so every printed rate equals mwst_satz_projekt as it stood
                        ' on entry.
                        mwstSatz = mwst_satz_projekt
                        mwstSatzDruck = mwst_satz_projekt
                        mwst_satz_projekt = mwstSatz
                        mwst_satz_eh = mwstSatz

                        row = LLDRUCK.Tables("POSITION").NewRow()
                        row("Verbindung") = Verbindung
                        row("Verteiler") = verteiler_nr
                        row("GRUPPE") = "544"
                        row("XFIBUCH_Anf_Nr") = dtFIF.Rows(i)("ANF_NR")
                        row("XFIBUCH_Belegnummer") = dtFIF.Rows(i)("BEL_NR")
                        row("XFIBUCH_Belegdatum") = dtFIF.Rows(i)("BEL_DA")
                        row("XFIBUCH_Brutto") = GL.GLModule.iBSDec(dtFIF.Rows(i)("ANF_EU")).ToString("###,###,##0.00")
                        row("XFIBUCH_MWST_EU") = GL.GLModule.iBSDec(dtFIF.Rows(i)("UST_EU")).ToString("###,###,##0.00")
                        row("XFIBUCH_MWST_PR") = mwstSatzDruck.ToString("##0.00")
                        row("XFIBUCH_Netto") = (GL.GLModule.iBSDec(dtFIF.Rows(i)("ANF_EU")) - GL.GLModule.iBSDec(dtFIF.Rows(i)("UST_EU"))).ToString("###,###,##0.00")
                        LLDRUCK.Tables("POSITION").Rows.Add(row)

                        ' The request totals grow only when both rows were added without error,
                        ' since an exception skips these sums.
                        foBrutto = foBrutto + GL.GLModule.iBSDec(dtFIF.Rows(i)("ANF_EU"))
                        foMwst = foMwst + GL.GLModule.iBSDec(dtFIF.Rows(i)("UST_EU"))
                    Catch ex As Exception
                    End Try
                End If

                For j As Integer = 0 To dtFIA.Rows.Count - 1
                    Try
                        If dtFIA.Rows(j)("MARK__") = True And dtFIA.Rows(j)("ANF_NR") = dtFIF.Rows(i)("ANF_NR") Then
                            ' Rows 545 and 546 repeat the same payment values, with the printed
                            ' rate taken from mwstSatzDruck rather than from the bucket chosen
                            ' below.
                            row = LLDRUCK.Tables("POSITION").NewRow()
                            row("Verbindung") = Verbindung
                            row("Verteiler") = verteiler_nr
                            row("GRUPPE") = "545"
                            row("XFIBUCH_Anf_Nr") = dtFIA.Rows(j)("ANF_NR")
                            row("XFIBUCH_Anz_Nr") = dtFIA.Rows(j)("ANZ_NR")
                            row("XFIBUCH_Belegnummer") = dtFIA.Rows(j)("BEL_NR")
                            row("XFIBUCH_Belegdatum") = dtFIA.Rows(j)("BEL_DA")
                            row("XFIBUCH_Brutto") = GL.GLModule.iBSDec(dtFIA.Rows(j)("ANZ_EU")).ToString("###,###,##0.00")
                            row("XFIBUCH_MWST_EU") = GL.GLModule.iBSDec(dtFIA.Rows(j)("UST_EU")).ToString("###,###,##0.00")
                            row("XFIBUCH_MWST_PR") = mwstSatzDruck.ToString("##0.00")
                            row("XFIBUCH_Netto") = (GL.GLModule.iBSDec(dtFIA.Rows(j)("ANZ_EU")) - GL.GLModule.iBSDec(dtFIA.Rows(j)("UST_EU"))).ToString("###,###,##0.00")
                            LLDRUCK.Tables("POSITION").Rows.Add(row)

                            row = LLDRUCK.Tables("POSITION").NewRow()
                            row("Verbindung") = Verbindung
                            row("Verteiler") = verteiler_nr
                            row("GRUPPE") = "546"
                            row("XFIBUCH_Anf_Nr") = dtFIA.Rows(j)("ANF_NR")
                            row("XFIBUCH_Anz_Nr") = dtFIA.Rows(j)("ANZ_NR")
                            row("XFIBUCH_Belegnummer") = dtFIA.Rows(j)("BEL_NR")
                            row("XFIBUCH_Belegdatum") = dtFIA.Rows(j)("BEL_DA")
                            row("XFIBUCH_Brutto") = GL.GLModule.iBSDec(dtFIA.Rows(j)("ANZ_EU")).ToString("###,###,##0.00")
                            row("XFIBUCH_MWST_EU") = GL.GLModule.iBSDec(dtFIA.Rows(j)("UST_EU")).ToString("###,###,##0.00")
                            row("XFIBUCH_MWST_PR") = mwstSatzDruck.ToString("##0.00")
                            row("XFIBUCH_Netto") = (GL.GLModule.iBSDec(dtFIA.Rows(j)("ANZ_EU")) - GL.GLModule.iBSDec(dtFIA.Rows(j)("UST_EU"))).ToString("###,###,##0.00")
                            LLDRUCK.Tables("POSITION").Rows.Add(row)

                            ezs = ezs + GL.GLModule.iBSDec(dtFIA.Rows(j)("SKO_EU"))
                            ezAbzug = ezAbzug - GL.GLModule.iBSDec(dtFIA.Rows(j)("ANZ_EU"))

                            ' The rate bucket is found by recomputing the tax a 19 percent payment
                            ' would carry and comparing it with the booked UST_EU. For example,
                            ' ANZ_EU 1160 with UST_EU 160 gives netto19 974.79, mwst19 185.21 and
                            ' a difference of 25.21, so it goes to 16 percent; ANZ_EU 1190 with
                            ' UST_EU 190 gives 1000, 190 and 0, so it stays at 19.
                            Dim netto19 As Decimal = Math.Round(GL.GLModule.iBSDec(dtFIA.Rows(j)("ANZ_EU")) / 1.19, 2, MidpointRounding.AwayFromZero)
                            Dim mwst19 As Decimal = Math.Round(netto19 * 0.19, 2, MidpointRounding.AwayFromZero)
                            Dim mwstDifferenz As Decimal = mwst19 - GL.GLModule.iBSDec(dtFIA.Rows(j)("UST_EU"))
                            Dim mwstSatzZahlung As Decimal = 19
                            ' Zero booked tax selects the zero rate, which is used both for the
                            ' discount split and for the payment branch below.
                            If GL.GLModule.iBSDec(dtFIA.Rows(j)("UST_EU")) = 0 Then mwstSatzZahlung = 0

                            ' The discount split is recomputed from the running gross total each
                            ' time, using the current payment's rate, so the final BAR_SK_NE_19
                            ' reflects the last matched payment's rate; for example, discounts
                            ' totalling 11.90 at 19 percent give net -10.00 and tax -1.90.
                            BAR_SK_BR_19 = BAR_SK_BR_19 - GL.GLModule.iBSDec(dtFIA.Rows(j)("SKO_EU"))
                            BAR_SK_NE_19 = Math.Round(BAR_SK_BR_19 / (1 + mwstSatzZahlung / 100), 2, MidpointRounding.AwayFromZero)
                            BAR_SK_MW_19 = BAR_SK_BR_19 - BAR_SK_NE_19

                            ' A zero-rate payment lands with its full amount in both the 19
                            ' percent gross and net totals, and no tax is subtracted.
                            If mwstSatzZahlung = 0 Then
                                BAR_EZ_BR_19 = BAR_EZ_BR_19 - GL.GLModule.iBSDec(dtFIA.Rows(j)("ANZ_EU"))
                                BAR_EZ_NE_19 = BAR_EZ_NE_19 - GL.GLModule.iBSDec(dtFIA.Rows(j)("ANZ_EU"))
                            Else
                                ' Only a difference above one unit moves the payment to 16
                                ' percent; a negative difference, where the booked tax exceeds the
                                ' 19 percent figure, keeps it at 19.
                                If mwstDifferenz > 1 Then
                                    mwstSatzZahlung = 16
                                    BAR_EZ_BR_16 = BAR_EZ_BR_16 - GL.GLModule.iBSDec(dtFIA.Rows(j)("ANZ_EU"))
                                    ' Net is rounded per payment, and tax is gross minus unrounded
                                    ' net, then rounded; for ANZ_EU 1160 this subtracts 1000 net
                                    ' and 160 tax.
                                    BAR_EZ_NE_16 = BAR_EZ_NE_16 - Math.Round(GL.GLModule.iBSDec(dtFIA.Rows(j)("ANZ_EU")) / 1.16, 2, MidpointRounding.AwayFromZero)
                                    Dim mwst16 As Decimal = Math.Round(GL.GLModule.iBSDec(dtFIA.Rows(j)("ANZ_EU")) - GL.GLModule.iBSDec(dtFIA.Rows(j)("ANZ_EU")) / 1.16, 2, MidpointRounding.AwayFromZero)
                                    BAR_EZ_MW_16 = BAR_EZ_MW_16 - mwst16
                                Else
                                    mwstSatzZahlung = 19
                                    BAR_EZ_BR_19 = BAR_EZ_BR_19 - GL.GLModule.iBSDec(dtFIA.Rows(j)("ANZ_EU"))
                                    BAR_EZ_NE_19 = BAR_EZ_NE_19 - Math.Round(GL.GLModule.iBSDec(dtFIA.Rows(j)("ANZ_EU")) / 1.19, 2, MidpointRounding.AwayFromZero)
                                    Dim mwst19Zahlung As Decimal = Math.Round(GL.GLModule.iBSDec(dtFIA.Rows(j)("ANZ_EU")) - GL.GLModule.iBSDec(dtFIA.Rows(j)("ANZ_EU")) / 1.19, 2, MidpointRounding.AwayFromZero)
                                    BAR_EZ_MW_19 = BAR_EZ_MW_19 - mwst19Zahlung
                                End If
                            End If

                            ' Payments are summed here as positive values for the printed totals,
                            ' while the BAR_EZ buckets above hold them negated.
                            ezBrutto = ezBrutto + GL.GLModule.iBSDec(dtFIA.Rows(j)("ANZ_EU"))
                            ezMwst = ezMwst + GL.GLModule.iBSDec(dtFIA.Rows(j)("UST_EU"))
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Next

            ' Rows 547, 548 and 549 print request totals, payment totals and their difference; for
            ' example, requests of 2380 gross with 380 tax and payments of 1190 with 190 give a
            ' difference of 1190 gross, 190 tax and 1000 net.
            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Verbindung") = Verbindung
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "547"
            row("XFIBUCH_Netto") = (foBrutto - foMwst).ToString("###,###,##0.00")
            row("XFIBUCH_MWST_EU") = foMwst.ToString("###,###,##0.00")
            row("XFIBUCH_Brutto") = foBrutto.ToString("###,###,##0.00")
            LLDRUCK.Tables("POSITION").Rows.Add(row)

            ' Fibuch_FO_* keep the request totals with a positive sign.
            Fibuch_FO_Netto = foBrutto - foMwst
            Fibuch_FO_Brutto = foBrutto
            Fibuch_FO_MWST = foMwst

            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Verbindung") = Verbindung
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "548"
            row("XFIBUCH_Netto") = (ezBrutto - ezMwst).ToString("###,###,##0.00")
            row("XFIBUCH_MWST_EU") = ezMwst.ToString("###,###,##0.00")
            row("XFIBUCH_Brutto") = ezBrutto.ToString("###,###,##0.00")
            LLDRUCK.Tables("POSITION").Rows.Add(row)

            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Verbindung") = Verbindung
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "549"
            row("XFIBUCH_Netto") = ((foBrutto - foMwst) - (ezBrutto - ezMwst)).ToString("###,###,##0.00")
            row("XFIBUCH_MWST_EU") = (foMwst - ezMwst).ToString("###,###,##0.00")
            row("XFIBUCH_Brutto") = (foBrutto - ezBrutto).ToString("###,###,##0.00")
            LLDRUCK.Tables("POSITION").Rows.Add(row)

            ' The first values given to ezb and ezn are replaced two lines later by sums of the
            ' signed 16 and 19 percent buckets, so both are negative for positive payments, and
            ' ZUGFeRD_Erhalten takes that same negative gross.
            ezb = ezAbzug
            ezn = ezBrutto - ezMwst
            ezb = BAR_EZ_BR_19 + BAR_EZ_BR_16
            ZUGFeRD_Erhalten = ezb
            ezn = BAR_EZ_NE_19 + BAR_EZ_NE_16

            Fibuch_EZ_Brutto = BAR_EZ_BR_19 + BAR_EZ_BR_16
            Fibuch_EZ_Netto = BAR_EZ_NE_19 + BAR_EZ_NE_16
            ' The triple negation reduces to gross minus net; for -1160 gross and -1000 net it
            ' yields -160.
            Fibuch_EZ_MWST = ((Fibuch_EZ_Brutto * -1) - (Fibuch_EZ_Netto * -1)) * -1

            ' After Fibuch_EZ_* are stored, the 19 percent net and tax are recomputed from the
            ' bucket's gross at the project rate with a single rounding, replacing the per-payment
            ' sums; with mwst_satz_projekt 19 and a gross of -1190, this gives net -1000 and tax
            ' -190.
            BAR_EZ_NE_19 = Math.Round(BAR_EZ_BR_19 / (1 + mwst_satz_projekt / 100), 2, MidpointRounding.AwayFromZero)
            BAR_EZ_MW_19 = ((BAR_EZ_BR_19 * -1) - (BAR_EZ_NE_19 * -1)) * -1

            ' The status text is cleared only on this path.
            MyBase.iBS_SetStatusText("")
            Me.Refresh()
        End If
    End Sub
End Class
