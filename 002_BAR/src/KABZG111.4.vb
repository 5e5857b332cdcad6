' Grid event handlers for the ZFANZ cost-factor table; they format and check edited cells, keep
' cursor movement on the editable columns, and recalculate through L_RECHNEN. AfterCellActivate
' records ZFAKOriginal when the ZFA column is entered. AfterExitEditMode later compares the edited
' ZFA value against it. The percentage columns BGP, AGP and WUP are turned into the factor columns
' BGA, AGA and WUA, and the factor is kept in the shared fields bgk_faktor, agk_faktor and
' wug_faktor before L_RECHNEN runs. While StartMerker is True, both cell handlers do nothing.
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABZG111
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub ZFANZ_AfterExitEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZFANZ.AfterExitEditMode
        If StartMerker = True Then Exit Sub
        Try
            ' If there is no active cell, reading its column throws and the Catch exits the
            ' handler. In VB, a String equal to Nothing is also true for an empty key, so an empty
            ' key exits here too.
            If ZFANZ.ActiveCell.Column.Key = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        ' All three factors are cleared on every exit from edit mode. In the BGA, AGA and WUA
        ' cases, only the factor of the column just edited is nonzero when L_RECHNEN runs.
        bgk_faktor = 0
        agk_faktor = 0
        wug_faktor = 0

        Select Case ZFANZ.ActiveCell.Column.Key

            Case "KFA"
                'Korrekturfaktor
                ZFANZ.ActiveCell.Value = iBSDec(ZFANZ.ActiveCell.Value).ToString("#0.000000")
                L_RECHNEN()

            Case "MLA"
                'Mittellohn
                ZFANZ.ActiveCell.Value = iBSDec(ZFANZ.ActiveCell.Value).ToString("##0.00")
                L_RECHNEN()

            Case "ZFA"
                'Zuschlagsfaktor
                ZFANZ.ActiveCell.Value = iBSDec(ZFANZ.ActiveCell.Value).ToString("#0.000000")

                ' ZFAKOriginal holds the value read when the cell was activated. If the rounded
                ' new value equals it, nothing is checked or copied, but L_RECHNEN still runs.
                If iBSDec(ZFANZ.ActiveCell.Value) = ZFAKOriginal Then
                    'Kein Unterschied
                ElseIf (iBSDec(SK_PRO.Value) <> 0 Or iBSDec(LN_PRO.Value) <> 0) And iBSStr(ZFANZ.ActiveRow.Cells("NUMMER").Value) = "1" Then

                    ' Cost type "1" takes its Zuschlagsfaktor from the SK_PRO and LN_PRO
                    ' percentages. While either percentage is nonzero, the edit is refused with a
                    ' warning.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Zuschlagsfaktor der Lohnkostenart '1' kann nicht geändert werden, da")
                    PutItemID(ASKText, "T1", "er aus den Prozentsätzen der 'Sozial-' bzw. 'Lohnnebenkosten' ermittelt wird!")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "Hinweis: Setzen Sie ggf. diese Prozentsätze auf '0'.")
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

                    ' The value from before the edit is put back, formatted the same way as any
                    ' other entry.
                    ZFANZ.ActiveCell.Value = ZFAKOriginal.ToString("#0.000000")

                    ' Leaving here skips L_RECHNEN, because the value did not change.
                    Exit Sub

                ElseIf iBSStr(ZFANZ.ActiveRow.Cells("KA_SUM").Value).Trim = "" Then
                    'Zuschlagsfaktor in die Unterkostenarten übertragen.
                    Dim KANr As String = ZFANZ.ActiveRow.Cells("NUMMER").Value
                    'Wieviele Unterkostenarten sind vorhanden ?
                    Dim Zaehler As Integer = 0
                    ' The formatted new value is kept as text before the dialog runs. The same
                    ' string is then written into every matching sub row.
                    Dim Ergebnis As String = ZFANZ.ActiveCell.Value
                    ' A row with an empty KA_SUM counts as a main cost type. Its sub rows are the
                    ' rows whose KA_SUM holds this row's NUMMER. For example, two rows with KA_SUM
                    ' "3" under row 3 give Zaehler 2.
                    For i = 0 To ZFANZ.Rows.Count - 1
                        If iBSStr(ZFANZ.Rows(i).Cells("KA_SUM").Value).Trim = KANr Then
                            Zaehler = Zaehler + 1
                        End If
                    Next

                    If Zaehler > 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Soll dieser Zuschlagsfaktor in die '" & Zaehler & "' Unterkostenarten übertragen werden?")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Ja")
                        PutItemID(ASKText, "B1", "Nein")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")

                        DollarStatus = 0
                        ASK()

                        ' The sub rows are overwritten only when DollarStatus is 1 after ASK. With
                        ' no sub rows, no question is asked.
                        If DollarStatus = 1 Then
                            For i = 0 To ZFANZ.Rows.Count - 1
                                If iBSStr(ZFANZ.Rows(i).Cells("KA_SUM").Value).Trim = KANr Then
                                    ZFANZ.Rows(i).Cells("ZFA").Value = Ergebnis
                                End If
                            Next
                        End If

                    End If
                End If

                L_RECHNEN()

            Case "BGA"
                'BGK
                ZFANZ.ActiveCell.Value = iBSDec(ZFANZ.ActiveCell.Value).ToString("#0.000000")
                ' The factor is parsed back from the six-decimal text, so it equals exactly what
                ' the cell shows.
                bgk_faktor = CDec(iBSDec(ZFANZ.ActiveCell.Value).ToString("#0.000000"))
                L_RECHNEN()

            Case "AGA"
                'AGK
                ZFANZ.ActiveCell.Value = iBSDec(ZFANZ.ActiveCell.Value).ToString("#0.000000")
                agk_faktor = CDec(iBSDec(ZFANZ.ActiveCell.Value).ToString("#0.000000"))
                L_RECHNEN()

            Case "WUA"
                'W+G
                ZFANZ.ActiveCell.Value = iBSDec(ZFANZ.ActiveCell.Value).ToString("#0.000000")
                wug_faktor = CDec(iBSDec(ZFANZ.ActiveCell.Value).ToString("#0.000000"))
                L_RECHNEN()

                '######################## PROZENTSÄTZE ##############
            Case "BGP"
                'BGK
                ZFANZ.ActiveCell.Value = iBSDec(ZFANZ.ActiveCell.Value).ToString("#00.00")
                ' A percentage becomes a multiplier. For example, 10.00 gives 1 + 0.1 = 1.100000,
                ' which is also written into BGA.
                bgk_faktor = 1 + Math.Round(iBSDec(ZFANZ.ActiveCell.Value) / 100, 6, MidpointRounding.AwayFromZero)
                ZFANZ.ActiveRow.Cells("BGA").Value = bgk_faktor.ToString("#0.000000")
                L_RECHNEN()

            Case "AGP"
                'AGK
                ZFANZ.ActiveCell.Value = iBSDec(ZFANZ.ActiveCell.Value).ToString("#00.00")
                ' AGK is applied on top of the BGK factor, so the percentage is taken relative to
                ' it. With BGA 1.100000 and 5.00 percent, (1.1 + 0.05) / 1.1 = 1.045455.
                bgk_faktor = iBSDec(ZFANZ.ActiveRow.Cells("BGA").Value)
                agk_faktor = Math.Round(((bgk_faktor + iBSDec(ZFANZ.ActiveCell.Value) / 100) / bgk_faktor), 6, MidpointRounding.AwayFromZero)
                ZFANZ.ActiveRow.Cells("AGA").Value = agk_faktor.ToString("#0.000000")
                L_RECHNEN()

            Case "WUP"
                'W+G
                ZFANZ.ActiveCell.Value = iBSDec(ZFANZ.ActiveCell.Value).ToString("#00.00")

                bgk_faktor = iBSDec(ZFANZ.ActiveRow.Cells("BGA").Value)
                agk_faktor = iBSDec(ZFANZ.ActiveRow.Cells("AGA").Value)
                ' W+G is taken relative to the product of the two earlier factors. With BGA 1.1,
                ' AGA 1.045455 and 3.00 percent, the product is 1.1500005, and (0.03 + 1.1500005)
                ' / 1.1500005 = 1.026087.
                wug_faktor = Math.Round((iBSDec(ZFANZ.ActiveCell.Value) / 100 + bgk_faktor * agk_faktor) / (bgk_faktor * agk_faktor), 6, MidpointRounding.AwayFromZero)
                ZFANZ.ActiveRow.Cells("WUA").Value = wug_faktor.ToString("#0.000000")
                L_RECHNEN()

        End Select
    End Sub

    Private Sub ZFANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZFANZ.AfterCellActivate
        If StartMerker = True Then Exit Sub
        Try
            If ZFANZ.ActiveCell.Column.Key = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        Select Case ZFANZ.ActiveCell.Column.Key

            Case "NUMMER"
                ' NUMMER and KBEZ are skipped by jumping to the next cell, so the cursor only
                ' stops on the value columns.
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell)

            Case "KBEZ"  'KostenartenTEXT
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell)

            Case "KFA"
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.DeactivateCell)
                iBS_SetStatusText("Korrekturfaktor der Nettokosten. [Enter oder Tab oder ˅:Nächstes Feld. BackTab oder ˄: Voriges Feld. Bild˅: Nächste Zeile. Bild˄: Vorige Zeile]")
                Me.Refresh()

            Case "MLA"
                ' MLA is a stop only in rows whose ART is "S"; in other rows the cursor moves past
                ' it.
                If ZFANZ.ActiveRow.Cells("ART").Value = "S" Then
                    ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.DeactivateCell)
                Else
                    ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell)
                End If
                iBS_SetStatusText("Mittellohn [Netto]. [Enter oder Tab oder ˅:Nächstes Feld. BackTab oder ˄: Voriges Feld. Bild˅: Nächste Zeile. Bild˄: Vorige Zeile]")
                Me.Refresh()

            Case "ZFA"
                ' The value is captured before any edit, so the ZFA branch of AfterExitEditMode
                ' can tell whether it changed.
                ZFAKOriginal = iBSDec(ZFANZ.ActiveCell.Value)

                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.DeactivateCell)
                iBS_SetStatusText("Zuschlagsfaktor. [Enter oder Tab oder ˅:Nächstes Feld. BackTab oder ˄: Voriges Feld. Bild˅: Nächste Zeile. Bild˄: Vorige Zeile]")
                Me.Refresh()

            Case "BGA"
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.DeactivateCell)
                iBS_SetStatusText("Faktor BGK. [Enter oder Tab oder ˅:Nächstes Feld. BackTab oder ˄: Voriges Feld. Bild˅: Nächste Zeile. Bild˄: Vorige Zeile]")
                Me.Refresh()

            Case "AGA"
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.DeactivateCell)
                iBS_SetStatusText("Faktor AGK. [Enter oder Tab oder ˅:Nächstes Feld. BackTab oder ˄: Voriges Feld. Bild˅: Nächste Zeile. Bild˄: Vorige Zeile]")
                Me.Refresh()

            Case "WUA"
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.DeactivateCell)
                iBS_SetStatusText("Faktor W+G. [Enter oder Tab oder ˅:Nächstes Feld. BackTab oder ˄: Voriges Feld. Bild˅: Nächste Zeile. Bild˄: Vorige Zeile]")
                Me.Refresh()

            Case "BFAK"
                ' Leaving BFAK moves to the next row and activates its ZFAK cell.
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow)
                ZFANZ.ActiveRow.Cells("ZFAK").Activated = True
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.DeactivateCell)

            Case "BGP"
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.DeactivateCell)
                iBS_SetStatusText("Prozentsatz BGK")
                Me.Refresh()

            Case "AGP"
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.DeactivateCell)
                iBS_SetStatusText("Prozentsatz AGK")
                Me.Refresh()

            Case "WUP"
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.DeactivateCell)
                iBS_SetStatusText("Prozentsatz W+G")
                Me.Refresh()

        End Select
    End Sub


    Private Sub ZFANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZFANZ.KeyDown
        Try
            If ZFANZ.ActiveCell.Column.Key = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        ' Up, Down and Return move one cell backward or forward and set Handled, so the grid's own
        ' handling of those keys is replaced.
        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Delete
                ' Delete is left to the grid's default handling.
                e.Handled = False

            Case Keys.Up
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, True, True)
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.DeactivateCell)
                e.Handled = True

            Case Keys.Down
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, True, True)
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.DeactivateCell)
                e.Handled = True

            ' Left, Right and the keys listed at the end have empty cases; they fall through with
            ' Handled unchanged.
            Case Keys.Left

            Case Keys.Right

            Case Keys.PageDown
                ' PageDown and PageUp change rows and always land on the ZFA column of the new
                ' row.
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow)
                ZFANZ.ActiveRow.Cells("ZFA").Activated = True
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.DeactivateCell)
                e.Handled = True

            Case Keys.PageUp
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRow, False, False)
                ZFANZ.ActiveRow.Cells("ZFA").Activated = True
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.DeactivateCell)
                e.Handled = True

            Case Keys.Return
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, True, True)
                ZFANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.DeactivateCell)
                e.Handled = True

            Case Keys.Escape
                ' Escape closes the whole form.
                Me.Close()

            Case Keys.End
            Case Keys.IMEConvert
            Case Keys.IMENonconvert
            Case Keys.IMEAccept
            Case Keys.IMEModeChange
            Case Keys.Space
            Case Keys.Home
        End Select

    End Sub

    Private Sub ZFANZ_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The flag set after a row scroll is cleared by the next click; the click does nothing
        ' else.
        If nichts_machen = True Then
            nichts_machen = False
        Else
        End If

    End Sub


    Private Sub ZFANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs)
        ' Marks that the rows were just scrolled, so the next click only resets this flag.
        nichts_machen = True
    End Sub

End Class
