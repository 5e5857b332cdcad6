' Handles leaving the 'Sonstiges' and subcontractor cost fields, and entering and navigating the
' subcontractor field, in a cost form. When a leave handler finds that a field's sum has changed,
' it opens an ASK prompt and moves the difference onto another cost category chosen by the user.
' It then recomputes that category's net value, writes both categories into the EXANZ grid and
' refreshes the overall sum KA_GS. Gross values (…br), stored sums (Summe…), rates (…pr) and net
' values (…ne) are shared class fields that each handler reads and updates in turn.
Imports GL

Partial Public Class KAX265
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub KA_SO_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KA_SO.Leave
        ' The handler only prompts when the field now differs from the last accepted sum SummeSO;
        ' otherwise it just refreshes the total and the field's appearance below.
        If SummeSO <> iBSDec(KA_SO.Value) Then
            ASKText = ""
            ' The prompt is described through keyed items in ASKText: T0 to T5 are text lines
            ' (shown amounts use the same ###,###,##0.00 pattern as the fields), B0 to B5 are
            ' button captions (empty ones carry no caption) and BI is set to "?".
            PutItemID(ASKText, "T0", "Sie haben die Summe der 'Sonstiges' geändert!")
            PutItemID(ASKText, "T1", "Alte Summe: " & SummeSO.ToString("###,###,##0.00"))
            PutItemID(ASKText, "T2", "Neue Summe: " & iBSDec(KA_SO.Value).ToString("###,###,##0.00"))
            PutItemID(ASKText, "T3", "Differenz : " & (SummeSO - iBSDec(KA_SO.Value)).ToString("###,###,##0.00"))
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Auf Stoff")
            PutItemID(ASKText, "B1", "Auf Gerät")
            PutItemID(ASKText, "B2", "Auf Sub")
            PutItemID(ASKText, "B3", "Abbruch")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            ' DollarStatus is cleared before ASK so that an earlier choice cannot leak into this
            ' one; after ASK returns, the values 1, 2 and 3 select the Stoff, Gerät and Sub
            ' branches and any other value leaves the change unaccepted.
            DollarStatus = 0

            ASK()
            If DollarStatus = 1 Then
                'Stoff
                MAbr += SummeSO - iBSDec(KA_SO.Value)
                KA_MA.Value = MAbr.ToString("###,###,##0.00")
                SummeMA = MAbr
                SObr = iBSDec(KA_SO.Value)
                SummeSO = SObr
                ' Net is derived from gross by removing the percentage rate and rounding to 2
                ' decimals away from zero. Example: 119.00 at SOpr 19 gives 119 / 1.19 = 100.00.
                SOne = Math.Round(SObr / (1 + (SOpr / 100)), 2, MidpointRounding.AwayFromZero)
                MAne = Math.Round(MAbr / (1 + (MApr / 100)), 2, MidpointRounding.AwayFromZero)
                ' Grid rows are found by their LNR cell: 24 holds Stoff, 25 Gerät, 26 Sonstiges
                ' and 27 Sub. Column T02 takes the net and T04 the gross value, both with a " €"
                ' suffix; rows with other LNR values are left as they are.
                For z = 0 To EXANZ.Rows.Count - 1
                    If iBSInt(EXANZ.Rows(z).Cells("LNR").Value) = 24 Then
                        EXANZ.Rows(z).Cells("T02").Value = MAne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(z).Cells("T04").Value = MAbr.ToString("###,###,##0.00") & " €"
                    ElseIf iBSInt(EXANZ.Rows(z).Cells("LNR").Value) = 26 Then
                        EXANZ.Rows(z).Cells("T02").Value = SOne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(z).Cells("T04").Value = SObr.ToString("###,###,##0.00") & " €"
                    End If
                Next
            ElseIf DollarStatus = 2 Then
                'Gerät
                GEbr += SummeSO - iBSDec(KA_SO.Value)
                ' Same shift as the Stoff branch, but onto the Gerät gross value and its grid row
                ' 25.
                KA_GE.Value = GEbr.ToString("###,###,##0.00")
                SummeGE = GEbr
                SObr = iBSDec(KA_SO.Value)
                SummeSO = SObr
                SOne = Math.Round(SObr / (1 + (SOpr / 100)), 2, MidpointRounding.AwayFromZero)
                GEne = Math.Round(GEbr / (1 + (GEpr / 100)), 2, MidpointRounding.AwayFromZero)
                For z = 0 To EXANZ.Rows.Count - 1
                    If iBSInt(EXANZ.Rows(z).Cells("LNR").Value) = 25 Then
                        EXANZ.Rows(z).Cells("T02").Value = GEne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(z).Cells("T04").Value = GEbr.ToString("###,###,##0.00") & " €"
                    ElseIf iBSInt(EXANZ.Rows(z).Cells("LNR").Value) = 26 Then
                        EXANZ.Rows(z).Cells("T02").Value = SOne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(z).Cells("T04").Value = SObr.ToString("###,###,##0.00") & " €"
                    End If
                Next
            ElseIf DollarStatus = 3 Then
                'Sub
                SUbr += SummeSO - iBSDec(KA_SO.Value)
                ' Same shift as the Stoff branch, but onto the Sub gross value and its grid row
                ' 27.
                KA_SU.Value = SUbr.ToString("###,###,##0.00")
                SummeSU = SUbr
                SObr = iBSDec(KA_SO.Value)
                SummeSO = SObr
                SOne = Math.Round(SObr / (1 + (SOpr / 100)), 2, MidpointRounding.AwayFromZero)
                SUne = Math.Round(SUbr / (1 + (SUpr / 100)), 2, MidpointRounding.AwayFromZero)
                For z = 0 To EXANZ.Rows.Count - 1
                    If iBSInt(EXANZ.Rows(z).Cells("LNR").Value) = 27 Then
                        EXANZ.Rows(z).Cells("T02").Value = SUne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(z).Cells("T04").Value = SUbr.ToString("###,###,##0.00") & " €"
                    ElseIf iBSInt(EXANZ.Rows(z).Cells("LNR").Value) = 26 Then
                        EXANZ.Rows(z).Cells("T02").Value = SOne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(z).Cells("T04").Value = SObr.ToString("###,###,##0.00") & " €"
                    End If
                Next
            Else
                'Abbruch
                KA_SO.Value = SummeSO.ToString("###,###,##0.00")
            End If
        End If
        ' On cancel or any other choice, the field has just been reset to SummeSO. In every case
        ' the overall sum is then rebuilt from the five cost fields, so it also covers a field
        ' that was changed without triggering the prompt.
        KA_GS.Value = (iBSDec(KA_LO.Value) + iBSDec(KA_MA.Value) + iBSDec(KA_GE.Value) + iBSDec(KA_SO.Value) + iBSDec(KA_SU.Value)).ToString("###,###,##0.00")

        ' Leaving the field switches it back from the active colours (FARBE_AKT_*) to the display
        ' colours set on entry.
        KA_SO.Appearance.ForeColor = FARBE_ANZ_V
        KA_SO.Appearance.BackColor = FARBE_ANZ_H
        ' The value is parsed and written back so that the field shows the standard two-decimal
        ' grouped format even when it was not changed.
        KA_SO.Value = iBSDec(KA_SO.Value).ToString("###,###,##0.00")

        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Entering the field marks it with the active colours and shows an input hint, which the leave
    ''' handler clears again.
    ''' </summary>
    Private Sub KA_SU_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KA_SU.Enter
        KA_SU.Appearance.ForeColor = FARBE_AKT_V
        KA_SU.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Herstellkosten für Subunternehmerleistungen eingeben, dann Enter")
        Refresh()
    End Sub
    Private Sub KA_Su_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA_SU.KeyDown
        ' Only up (38), down (40) and Enter (13) move focus: up goes back to KA_SO, and down or
        ' Enter go to F8. The right, left and page keys listed here do nothing.
        Select Case e.KeyValue
            Case 38 '- hoch
                KA_SO.Focus()
            Case 40 'runter
                F8.Focus()
            Case 39 'rechts
            Case 37 'links
            Case 34 'bild ab
            Case 36 ' pfile auf
            Case 13 ' enter
                F8.Focus()
            Case 35 ' pfile ab
        End Select
    End Sub

    Private Sub KA_SU_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KA_SU.Leave
        ' Works like the Sonstiges leave handler, but compares against SummeSU and offers Sonst in
        ' place of Sub as the third target.
        If SummeSU <> iBSDec(KA_SU.Value) Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben die Summe der 'Subunternehmerleistungen' geändert!")
            PutItemID(ASKText, "T1", "Alte Summe: " & SummeSU.ToString("###,###,##0.00"))
            PutItemID(ASKText, "T2", "Neue Summe: " & iBSDec(KA_SU.Value).ToString("###,###,##0.00"))
            PutItemID(ASKText, "T3", "Differenz : " & (SummeSU - iBSDec(KA_SU.Value)).ToString("###,###,##0.00"))
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Auf Stoff")
            PutItemID(ASKText, "B1", "Auf Gerät")
            PutItemID(ASKText, "B2", "Auf Sonst")
            PutItemID(ASKText, "B3", "Abbruch")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0

            ASK()
            ' Choices 1 and 2 move the difference onto Stoff or Gerät as before; in each case the
            ' Sub row 27 is rewritten together with the target row.
            If DollarStatus = 1 Then
                'Stoff
                MAbr += SummeSU - iBSDec(KA_SU.Value)
                KA_MA.Value = MAbr.ToString("###,###,##0.00")
                SummeMA = MAbr
                SUbr = iBSDec(KA_SU.Value)
                SummeSU = SUbr
                SUne = Math.Round(SUbr / (1 + (SUpr / 100)), 2, MidpointRounding.AwayFromZero)
                MAne = Math.Round(MAbr / (1 + (MApr / 100)), 2, MidpointRounding.AwayFromZero)
                For z = 0 To EXANZ.Rows.Count - 1
                    If iBSInt(EXANZ.Rows(z).Cells("LNR").Value) = 24 Then
                        EXANZ.Rows(z).Cells("T02").Value = MAne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(z).Cells("T04").Value = MAbr.ToString("###,###,##0.00") & " €"
                    ElseIf iBSInt(EXANZ.Rows(z).Cells("LNR").Value) = 27 Then
                        EXANZ.Rows(z).Cells("T02").Value = SUne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(z).Cells("T04").Value = SUbr.ToString("###,###,##0.00") & " €"
                    End If
                Next
            ElseIf DollarStatus = 2 Then
                'Gerät
                GEbr += SummeSU - iBSDec(KA_SU.Value)
                KA_GE.Value = GEbr.ToString("###,###,##0.00")
                SummeGE = GEbr
                SUbr = iBSDec(KA_SU.Value)
                SummeSU = SUbr
                SUne = Math.Round(SUbr / (1 + (SUpr / 100)), 2, MidpointRounding.AwayFromZero)
                GEne = Math.Round(GEbr / (1 + (GEpr / 100)), 2, MidpointRounding.AwayFromZero)
                For z = 0 To EXANZ.Rows.Count - 1
                    If iBSInt(EXANZ.Rows(z).Cells("LNR").Value) = 25 Then
                        EXANZ.Rows(z).Cells("T02").Value = GEne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(z).Cells("T04").Value = GEbr.ToString("###,###,##0.00") & " €"
                    ElseIf iBSInt(EXANZ.Rows(z).Cells("LNR").Value) = 27 Then
                        EXANZ.Rows(z).Cells("T02").Value = SUne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(z).Cells("T04").Value = SUbr.ToString("###,###,##0.00") & " €"
                    End If
                Next
            ElseIf DollarStatus = 3 Then
                'SO
                SObr += SummeSU - iBSDec(KA_SU.Value)
                ' For choice 3, the difference (old Sub sum minus new) is added to SObr and shown
                ' in KA_SO. SummeSO is updated as well, so that a later leave of KA_SO does not
                ' prompt again for this shift.
                KA_SO.Value = SObr.ToString("###,###,##0.00")
                SummeSO = SObr
                SUbr = iBSDec(KA_SU.Value)
                SummeSU = SUbr
                SUne = Math.Round(SUbr / (1 + (SUpr / 100)), 2, MidpointRounding.AwayFromZero)
                SOne = Math.Round(SObr / (1 + (SOpr / 100)), 2, MidpointRounding.AwayFromZero)
                For z = 0 To EXANZ.Rows.Count - 1
                    If iBSInt(EXANZ.Rows(z).Cells("LNR").Value) = 26 Then
                        EXANZ.Rows(z).Cells("T02").Value = SOne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(z).Cells("T04").Value = SObr.ToString("###,###,##0.00") & " €"
                    ElseIf iBSInt(EXANZ.Rows(z).Cells("LNR").Value) = 27 Then
                        EXANZ.Rows(z).Cells("T02").Value = SUne.ToString("###,###,##0.00") & " €"
                        EXANZ.Rows(z).Cells("T04").Value = SUbr.ToString("###,###,##0.00") & " €"
                    End If
                Next
            Else
                'Abbruch
                KA_SU.Value = SummeSU.ToString("###,###,##0.00")
            End If
        End If
        ' This rebuilds the overall sum exactly as in the Sonstiges handler, after the field was
        ' accepted, shifted or reset to SummeSU.
        KA_GS.Value = (iBSDec(KA_LO.Value) + iBSDec(KA_MA.Value) + iBSDec(KA_GE.Value) + iBSDec(KA_SO.Value) + iBSDec(KA_SU.Value)).ToString("###,###,##0.00")

        KA_SU.Appearance.ForeColor = FARBE_ANZ_V
        KA_SU.Appearance.BackColor = FARBE_ANZ_H
        ' The field is reformatted and its display colours restored, mirroring the end of the
        ' Sonstiges handler.
        KA_SU.Value = iBSDec(KA_SU.Value).ToString("###,###,##0.00")

        iBS_SetStatusText("")
        Refresh()
    End Sub
End Class
