' These handlers manage editing of the cost fields KA_MA, KA_GE, KA_SO and KA_SU. Entering a field
' highlights it and shows a hint in the status bar. Up, Down and Enter move focus along the chain
' MA, GE, SO, SU. Leaving KA_MA or KA_GE compares the field with its stored Summe value; if they
' differ, ASK lets the user move the difference to another category or cancel. The chosen branch
' then updates the br and ne values, the matching EXANZ grid rows and the total in KA_GS.
' DollarStatus carries the ASK answer back into each handler and is reset before each call.
Imports CYLARIA.ENTW.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports GL
Partial Public Class KAX265
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs only when the field no longer matches SummeMA. Example: SummeMA 1,000.00 and new entry
    ''' 800.00 give a difference of 200.00. "Auf Gerät" then adds 200.00 to GEbr, so the five-field
    ''' total in KA_GS is unchanged.
    ''' </summary>
    Private Sub KA_MA_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KA_MA.Leave
        If SummeMA <> iBSDec(KA_MA.Value) Then
            ' ASKText is cleared so that PutItemID builds a fresh dialog description. T0 to T5 are
            ' text lines and B0 to B5 are buttons. The branches below match DollarStatus 1 to 4
            ' with the labels of B0 to B3, in order.
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben die Summe der 'Stoffe' geändert!")
            PutItemID(ASKText, "T1", "Alte Summe: " & SummeMA.ToString("###,###,##0.00"))
            PutItemID(ASKText, "T2", "Neue Summe: " & iBSDec(KA_MA.Value).ToString("###,###,##0.00"))

            ' The difference is old minus new. It is positive when the sum was lowered, and that
            ' same amount is added to whichever category the user picks.
            PutItemID(ASKText, "T3", "Differenz : " & (SummeMA - iBSDec(KA_MA.Value)).ToString("###,###,##0.00"))

            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Auf Gerät")
            PutItemID(ASKText, "B1", "Auf Sonst")
            PutItemID(ASKText, "B2", "Auf Sub")
            PutItemID(ASKText, "B3", "Abbruch")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            ' Reset before ASK. If the dialog leaves the value at 0, none of the branches below
            ' match, so only the total and the display formatting are refreshed.
            DollarStatus = 0

            ASK()

            If DollarStatus = 1 Then
                ' The difference is added to the GE running value instead of being discarded. The
                ' accepted new MA value then becomes the stored sum, so leaving the field again
                ' without edits does not ask a second time.
                GEbr = GEbr + (SummeMA - iBSDec(KA_MA.Value))
                KA_GE.Value = GEbr.ToString("###,###,##0.00")

                SummeGE = GEbr

                MAbr = iBSDec(KA_MA.Value)
                SummeMA = MAbr

                ' The percentage is divided back out and the result rounded to cents, with halves
                ' rounded away from zero. Example: MAbr 119.00 with MApr 19 gives 119 / 1.19 =
                ' 100.00.
                MAne = Math.Round(MAbr / (1 + MApr / 100), 2, MidpointRounding.AwayFromZero)
                GEne = Math.Round(GEbr / (1 + GEpr / 100), 2, MidpointRounding.AwayFromZero)

                ' Grid rows are located by their LNR value. Here 24 receives the MA values and 25
                ' the GE values; T02 gets the value with the percentage removed and T04 the full
                ' value, each with " €". If no row has a matching LNR, the grid stays as it was.
                For i As Integer = 0 To EXANZ.Rows.Count - 1

                    If iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 25 Then
                        EXANZ.Rows(i).Cells("T02").Value = GEne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(i).Cells("T04").Value = GEbr.ToString("###,###,##0.00") & " €"

                    ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 24 Then
                        EXANZ.Rows(i).Cells("T02").Value = MAne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(i).Cells("T04").Value = MAbr.ToString("###,###,##0.00") & " €"
                    End If

                Next

            ElseIf DollarStatus = 2 Then
                ' Same pattern as branch 1, but the difference goes to SO, and grid row 26 is
                ' refreshed together with row 24.
                SObr = SObr + (SummeMA - iBSDec(KA_MA.Value))
                KA_SO.Value = SObr.ToString("###,###,##0.00")

                SummeSO = SObr

                MAbr = iBSDec(KA_MA.Value)
                SummeMA = MAbr

                MAne = Math.Round(MAbr / (1 + MApr / 100), 2, MidpointRounding.AwayFromZero)
                SOne = Math.Round(SObr / (1 + SOpr / 100), 2, MidpointRounding.AwayFromZero)

                For i As Integer = 0 To EXANZ.Rows.Count - 1

                    If iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 26 Then
                        EXANZ.Rows(i).Cells("T02").Value = SOne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(i).Cells("T04").Value = SObr.ToString("###,###,##0.00") & " €"

                    ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 24 Then
                        EXANZ.Rows(i).Cells("T02").Value = MAne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(i).Cells("T04").Value = MAbr.ToString("###,###,##0.00") & " €"
                    End If

                Next

            ElseIf DollarStatus = 3 Then
                ' Same pattern, with the difference going to SU and grid row 27 refreshed.
                SUbr = SUbr + (SummeMA - iBSDec(KA_MA.Value))
                KA_SU.Value = SUbr.ToString("###,###,##0.00")

                SummeSU = SUbr

                MAbr = iBSDec(KA_MA.Value)
                SummeMA = MAbr

                MAne = Math.Round(MAbr / (1 + MApr / 100), 2, MidpointRounding.AwayFromZero)
                SUne = Math.Round(SUbr / (1 + SUpr / 100), 2, MidpointRounding.AwayFromZero)

                For i As Integer = 0 To EXANZ.Rows.Count - 1

                    If iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 27 Then
                        EXANZ.Rows(i).Cells("T02").Value = SUne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(i).Cells("T04").Value = SUbr.ToString("###,###,##0.00") & " €"

                    ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 24 Then
                        EXANZ.Rows(i).Cells("T02").Value = MAne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(i).Cells("T04").Value = MAbr.ToString("###,###,##0.00") & " €"
                    End If
                Next

            ElseIf DollarStatus = 4 Then
                ' Abbruch puts the old sum back into the field, leaving every other value
                ' untouched.
                KA_MA.Value = SummeMA.ToString("###,###,##0.00")
            End If

            ' The total is rebuilt from the five displayed fields rather than from the stored
            ' variables, and this also happens after a cancel.
            KA_GS.Value = (iBSDec(KA_LO.Value) + iBSDec(KA_MA.Value) + iBSDec(KA_GE.Value) + iBSDec(KA_SO.Value) + iBSDec(KA_SU.Value)).ToString("###,###,##0.00")
        End If

        ' Runs on every leave, whether or not the value changed. It restores the display colours
        ' set on Enter, normalises the text to two decimals with group separators, and clears the
        ' status hint.
        KA_MA.Appearance.ForeColor = FARBE_ANZ_V
        KA_MA.Appearance.BackColor = FARBE_ANZ_H
        KA_MA.Value = iBSDec(KA_MA.Value).ToString("###,###,##0.00")
        iBS_SetStatusText("")
        Refresh()

    End Sub

    ''' <summary>
    ''' Uses the active colours; the matching Leave handler switches back to the display colours.
    ''' </summary>
    Private Sub KA_GE_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KA_GE.Enter
        KA_GE.Appearance.ForeColor = FARBE_AKT_V
        KA_GE.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Herstellkosten für Gerät eingeben, dann Enter")
        Refresh()
    End Sub

    ''' <summary>
    ''' Only Up, Down and Enter are handled; moving focus away raises KA_GE.Leave, where the change
    ''' check runs.
    ''' </summary>
    Private Sub KA_GE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA_GE.KeyDown

        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Down
                KA_SO.Focus()

            Case System.Windows.Forms.Keys.Up
                KA_MA.Focus()

            Case System.Windows.Forms.Keys.Enter
                KA_SO.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Mirrors KA_MA_Leave with KA_GE as the edited field. Here B0 sends the difference to Stoff
    ''' (MA) instead of Gerät.
    ''' </summary>
    Private Sub KA_GE_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KA_GE.Leave

        If SummeGE <> iBSDec(KA_GE.Value) Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben die Summe der 'Geräte' geändert!")
            PutItemID(ASKText, "T1", "Alte Summe: " & SummeGE.ToString("###,###,##0.00"))
            PutItemID(ASKText, "T2", "Neue Summe: " & iBSDec(KA_GE.Value).ToString("###,###,##0.00"))

            PutItemID(ASKText, "T3", "Differenz : " & (SummeGE - iBSDec(KA_GE.Value)).ToString("###,###,##0.00"))

            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Auf Stoff")
            PutItemID(ASKText, "B1", "Auf Sonst")
            PutItemID(ASKText, "B2", "Auf Sub")
            PutItemID(ASKText, "B3", "Abbruch")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")

            DollarStatus = 0
            ASK()

            If DollarStatus = 1 Then

                ' MA absorbs the difference. MAne and GEne are both recomputed because both gross
                ' values change.
                MAbr = MAbr + (SummeGE - iBSDec(KA_GE.Value))
                KA_MA.Value = MAbr.ToString("###,###,##0.00")

                SummeMA = MAbr

                GEbr = iBSDec(KA_GE.Value)
                SummeGE = GEbr

                MAne = Math.Round(MAbr / (1 + MApr / 100), 2, MidpointRounding.AwayFromZero)
                GEne = Math.Round(GEbr / (1 + GEpr / 100), 2, MidpointRounding.AwayFromZero)

                For i As Integer = 0 To EXANZ.Rows.Count - 1

                    If iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 25 Then
                        EXANZ.Rows(i).Cells("T02").Value = GEne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(i).Cells("T04").Value = GEbr.ToString("###,###,##0.00") & " €"

                    ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 24 Then
                        EXANZ.Rows(i).Cells("T02").Value = MAne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(i).Cells("T04").Value = MAbr.ToString("###,###,##0.00") & " €"
                    End If

                Next

            ElseIf DollarStatus = 2 Then

                SObr = SObr + (SummeGE - iBSDec(KA_GE.Value))
                KA_SO.Value = SObr.ToString("###,###,##0.00")

                SummeSO = SObr

                GEbr = iBSDec(KA_GE.Value)
                SummeGE = GEbr

                ' Only GE and SO change in this branch, so MAne and grid row 24 are left alone.
                GEne = Math.Round(GEbr / (1 + GEpr / 100), 2, MidpointRounding.AwayFromZero)
                SOne = Math.Round(SObr / (1 + SOpr / 100), 2, MidpointRounding.AwayFromZero)

                For i As Integer = 0 To EXANZ.Rows.Count - 1

                    If iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 26 Then
                        EXANZ.Rows(i).Cells("T02").Value = SOne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(i).Cells("T04").Value = SObr.ToString("###,###,##0.00") & " €"

                    ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 25 Then
                        EXANZ.Rows(i).Cells("T02").Value = GEne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(i).Cells("T04").Value = GEbr.ToString("###,###,##0.00") & " €"

                    End If

                Next

            ElseIf DollarStatus = 3 Then
                ' SU absorbs the difference, and rows 27 and 25 are refreshed.
                SUbr = SUbr + (SummeGE - iBSDec(KA_GE.Value))
                KA_SU.Value = SUbr.ToString("###,###,##0.00")

                SummeSU = SUbr

                GEbr = iBSDec(KA_GE.Value)
                SummeGE = GEbr

                GEne = Math.Round(GEbr / (1 + GEpr / 100), 2, MidpointRounding.AwayFromZero)
                SUne = Math.Round(SUbr / (1 + SUpr / 100), 2, MidpointRounding.AwayFromZero)

                For i As Integer = 0 To EXANZ.Rows.Count - 1

                    If iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 27 Then
                        EXANZ.Rows(i).Cells("T02").Value = SUne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(i).Cells("T04").Value = SUbr.ToString("###,###,##0.00") & " €"

                    ElseIf iBSInt(EXANZ.Rows(i).Cells("LNR").Value) = 25 Then
                        EXANZ.Rows(i).Cells("T02").Value = GEne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(i).Cells("T04").Value = GEbr.ToString("###,###,##0.00") & " €"

                    End If
                Next

            ElseIf DollarStatus = 4 Then
                ' Cancel restores KA_GE from SummeGE, just as KA_MA_Leave does for its own field.
                KA_GE.Value = SummeGE.ToString("###,###,##0.00")
            End If

            ' Same total as in KA_MA_Leave, built from all five displayed fields.
            KA_GS.Value = (iBSDec(KA_LO.Value) + iBSDec(KA_MA.Value) + iBSDec(KA_GE.Value) + iBSDec(KA_SO.Value) + iBSDec(KA_SU.Value)).ToString("###,###,##0.00")
        End If

        KA_GE.Appearance.ForeColor = FARBE_ANZ_V
        KA_GE.Appearance.BackColor = FARBE_ANZ_H
        KA_GE.Value = iBSDec(KA_GE.Value).ToString("###,###,##0.00")
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Highlights KA_SO and shows its input hint. The shown code has no Leave handler for KA_SO, so
    ''' no change check runs here.
    ''' </summary>
    Private Sub KA_SO_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KA_SO.Enter
        KA_SO.Appearance.ForeColor = FARBE_AKT_V
        KA_SO.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Herstellkosten für Sonstiges eingeben, dann Enter")
        Refresh()
    End Sub

    ''' <summary>
    ''' Down and Enter continue to KA_SU and Up returns to KA_GE; any other key is ignored by this
    ''' handler.
    ''' </summary>
    Private Sub KA_SO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA_SO.KeyDown

        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Down
                KA_SU.Focus()

            Case System.Windows.Forms.Keys.Up
                KA_GE.Focus()

            Case System.Windows.Forms.Keys.Enter
                KA_SU.Focus()

        End Select


    End Sub

End Class
