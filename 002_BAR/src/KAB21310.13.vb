' Handles cell activation in the FOEIN grid and requires the active row to have an address before
' any of its other listed columns can be entered. Nothing happens while StartMerker or
' KeineTrigger is set. In the ADR column it records the current trimmed address in AdresseOrg. In
' the FAK, WE and RZ columns a blank address fills ASKText, calls ASK() and sends focus back to
' ADR; otherwise the handler performs grid action 24 and, for some values of KABME310_FNR, fills
' in cells of the row. ERG performs grid action 1 and returns focus to ADR.
Imports GL
Imports Infragistics.Win

Partial Friend Class KAB21310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs after the grid's active cell changes. Every case reads FOEIN.ActiveRow, so it relies on
    ''' an active row being present whenever a cell is active.
    ''' </summary>
    Private Sub FOEIN_AfterCellActivate(sender As Object, e As System.EventArgs) Handles FOEIN.AfterCellActivate
        ' Either flag being set stops all work in this handler, including the prompts, the grid
        ' actions and the cell pre-fills below.
        If StartMerker Then Exit Sub
        If KeineTrigger Then Exit Sub

        ' If no cell is active, reading ActiveCell.Column throws, and the Catch leaves quietly.
        ' VB's = treats Nothing like an empty string, so a column with an empty Key also exits
        ' here. For example, ActiveCell Nothing leads to a NullReferenceException and then Exit
        ' Sub.
        Try
            If FOEIN.ActiveCell.Column.Key = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        Finally
        End Try

        ' Dispatch on the column key. A key not listed below matches no case and leaves the
        ' handler with no effect.
        Select Case FOEIN.ActiveCell.Column.Key
            Case "ADR"
                ' The short status text is visible while grid action 24 runs and is replaced by
                ' the longer hint right after it.
                iBS_SetStatusText("Adresse")
                FOEIN.PerformAction(CType(24, UltraWinGrid.UltraGridAction), False, False)
                ' The hint says, in German, that the Insert key adds a new row before the current
                ' one and Page Down/Up pages through the rows.
                iBS_SetStatusText("Mit der Taste 'Einfg' kann eine neue Zeile 'vor' der aktuellen Zeile eingefügt werden! Bild Ab|Auf zum Blättern in den Zeilen.")

                ' AdresseOrg holds the trimmed address as it was when the ADR cell became active.
                ' No other case in this handler writes it.
                AdresseOrg = iBSStr(FOEIN.ActiveRow.Cells("ADR").Value).Trim

            ' This is the blank-address guard repeated for every FAK, WE and RZ column. A value
            ' that trims to empty, for example three spaces, blocks the cell just like an empty
            ' one.
            Case "FAK"
                If iBSStr(FOEIN.ActiveRow.Cells("ADR").Value).Trim = "" Then
                    ' ASKText is cleared first, so items from an earlier prompt are not kept. T0
                    ' carries the message that a valid address must be entered first and B0 the
                    ' single OK button. The other text and button slots are set empty, BI is set
                    ' to F, and DollarStatus is zeroed before ASK() is called.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie müssen zuerst eine gültige Adresse eingeben!")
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

                    ' Focus goes back to the row's ADR cell. Exit Sub then skips grid action 24
                    ' and any pre-fill for the blocked column.
                    FOEIN.ActiveRow.Cells("ADR").Activated = True
                    Exit Sub
                Else
                    ' With an address present, the hint is shown before grid action 24, the
                    ' reverse of the order used in the ADR case.
                    iBS_SetStatusText("Mit der Taste 'Einfg' kann eine neue Zeile 'vor' der aktuellen Zeile eingefügt werden! Bild Ab|Auf zum Blättern in den Zeilen.")
                    FOEIN.PerformAction(CType(24, UltraWinGrid.UltraGridAction), False, False)
                End If

            ' WE1 has the same guard and hint as FAK, followed by a possible fill of FAK from
            ' FAKTOR.
            Case "WE1"
                If iBSStr(FOEIN.ActiveRow.Cells("ADR").Value).Trim = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie müssen zuerst eine gültige Adresse eingeben!")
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

                    FOEIN.ActiveRow.Cells("ADR").Activated = True
                    Exit Sub
                Else
                    iBS_SetStatusText("Mit der Taste 'Einfg' kann eine neue Zeile 'vor' der aktuellen Zeile eingefügt werden! Bild Ab|Auf zum Blättern in den Zeilen.")
                    FOEIN.PerformAction(CType(24, UltraWinGrid.UltraGridAction), False, False)
                End If

                ' This is reached only with a non-blank address, because the blank case exits
                ' above, and it runs after grid action 24. When KABME310_FNR is 23 and FAK is
                ' blank, FAK takes FAKTOR.Value unless FAKTOR is 0. For example, FAK blank and
                ' FAKTOR 1.5 gives FAK 1.5, while FAK "2" stays 2 whatever FAKTOR holds.
                If KABME310_FNR = 23 Then
                    If iBSStr(FOEIN.ActiveRow.Cells("FAK").Value).Trim = "" And iBSDec(FAKTOR.Value) <> 0 Then
                        FOEIN.ActiveRow.Cells("FAK").Value = FAKTOR.Value
                    End If
                End If

            ' RZ1 uses the same guard but performs grid action 24 without setting the status text,
            ' and RZ2, RZ3 and RZ4 do the same.
            Case "RZ1"
                If iBSStr(FOEIN.ActiveRow.Cells("ADR").Value).Trim = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie müssen zuerst eine gültige Adresse eingeben!")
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

                    FOEIN.ActiveRow.Cells("ADR").Activated = True
                    Exit Sub
                Else
                    FOEIN.PerformAction(CType(24, UltraWinGrid.UltraGridAction), False, False)
                End If

            ' WE2 follows the plain pattern of guard, hint and grid action 24, with no pre-fill.
            Case "WE2"
                If iBSStr(FOEIN.ActiveRow.Cells("ADR").Value).Trim = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie müssen zuerst eine gültige Adresse eingeben!")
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

                    FOEIN.ActiveRow.Cells("ADR").Activated = True
                    Exit Sub
                Else
                    iBS_SetStatusText("Mit der Taste 'Einfg' kann eine neue Zeile 'vor' der aktuellen Zeile eingefügt werden! Bild Ab|Auf zum Blättern in den Zeilen.")
                    FOEIN.PerformAction(CType(24, UltraWinGrid.UltraGridAction), False, False)
                End If

            ' RZ2 behaves exactly like RZ1.
            Case "RZ2"
                If iBSStr(FOEIN.ActiveRow.Cells("ADR").Value).Trim = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie müssen zuerst eine gültige Adresse eingeben!")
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

                    FOEIN.ActiveRow.Cells("ADR").Activated = True
                    Exit Sub
                Else
                    FOEIN.PerformAction(CType(24, UltraWinGrid.UltraGridAction), False, False)
                End If

            ' WE3 has the same guard. Only the success branch differs, depending on KABME310_FNR.
            Case "WE3"
                If iBSStr(FOEIN.ActiveRow.Cells("ADR").Value).Trim = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie müssen zuerst eine gültige Adresse eingeben!")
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

                    FOEIN.ActiveRow.Cells("ADR").Activated = True
                    Exit Sub
                Else

                    ' When KABME310_FNR equals 56, WE3 is overwritten with ldatum even if it
                    ' already holds a value. The cell's editor is then switched to UDT_BDA before
                    ' grid action 24 is performed, and the hint follows the action.
                    If KABME310_FNR = "56" Then
                        FOEIN.ActiveRow.Cells("WE3").Value = ldatum
                        ' The editor is assigned on the active row's own cell rather than on the
                        ' column.
                        FOEIN.DisplayLayout.ActiveRow.Cells("WE3").EditorComponent = UDT_BDA
                        FOEIN.PerformAction(CType(24, UltraWinGrid.UltraGridAction), False, False)
                        iBS_SetStatusText("Mit der Taste 'Einfg' kann eine neue Zeile 'vor' der aktuellen Zeile eingefügt werden! Bild Ab|Auf zum Blättern in den Zeilen.")
                    Else
                        iBS_SetStatusText("Mit der Taste 'Einfg' kann eine neue Zeile 'vor' der aktuellen Zeile eingefügt werden! Bild Ab|Auf zum Blättern in den Zeilen.")
                        FOEIN.PerformAction(CType(24, UltraWinGrid.UltraGridAction), False, False)
                    End If

                End If

            ' RZ3 behaves exactly like RZ1.
            Case "RZ3"
                If iBSStr(FOEIN.ActiveRow.Cells("ADR").Value).Trim = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie müssen zuerst eine gültige Adresse eingeben!")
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

                    FOEIN.ActiveRow.Cells("ADR").Activated = True
                    Exit Sub
                Else
                    FOEIN.PerformAction(CType(24, UltraWinGrid.UltraGridAction), False, False)
                End If
            ' WE4 has the same guard. On success it may copy WE3 into WE4.
            Case "WE4"

                If iBSStr(FOEIN.ActiveRow.Cells("ADR").Value).Trim = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie müssen zuerst eine gültige Adresse eingeben!")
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

                    FOEIN.ActiveRow.Cells("ADR").Activated = True
                    Exit Sub
                Else
                    ' When KABME310_FNR is 54 and WE4 is blank, WE4 takes WE3's value from the
                    ' same row before grid action 24. A non-blank WE4 is left as typed, and a
                    ' blank WE3 leaves WE4 blank.
                    If KABME310_FNR = 54 And iBSStr(FOEIN.ActiveRow.Cells("WE4").Value).Trim = "" Then
                        FOEIN.ActiveRow.Cells("WE4").Value = FOEIN.ActiveRow.Cells("WE3").Value
                    End If
                    iBS_SetStatusText("Mit der Taste 'Einfg' kann eine neue Zeile 'vor' der aktuellen Zeile eingefügt werden! Bild Ab|Auf zum Blättern in den Zeilen.")
                    FOEIN.PerformAction(CType(24, UltraWinGrid.UltraGridAction), False, False)
                End If


            ' RZ4 behaves like RZ1.
            Case "RZ4"

                If iBSStr(FOEIN.ActiveRow.Cells("ADR").Value).Trim = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie müssen zuerst eine gültige Adresse eingeben!")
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

                    FOEIN.ActiveRow.Cells("ADR").Activated = True
                    Exit Sub
                Else
                    FOEIN.PerformAction(CType(24, UltraWinGrid.UltraGridAction), False, False)
                End If
                ' This Exit Sub leaves at the same point End Select would, so it changes nothing
                ' about the flow.
                Exit Sub
            ' WE5 and RZ5 both show the hint before grid action 24, unlike RZ1 through RZ4.
            Case "WE5"
                If iBSStr(FOEIN.ActiveRow.Cells("ADR").Value).Trim = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie müssen zuerst eine gültige Adresse eingeben!")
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

                    FOEIN.ActiveRow.Cells("ADR").Activated = True
                    Exit Sub
                Else
                    iBS_SetStatusText("Mit der Taste 'Einfg' kann eine neue Zeile 'vor' der aktuellen Zeile eingefügt werden! Bild Ab|Auf zum Blättern in den Zeilen.")
                    FOEIN.PerformAction(CType(24, UltraWinGrid.UltraGridAction), False, False)
                End If

            ' RZ5 follows the same sequence as WE5.
            Case "RZ5"
                If iBSStr(FOEIN.ActiveRow.Cells("ADR").Value).Trim = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie müssen zuerst eine gültige Adresse eingeben!")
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

                    FOEIN.ActiveRow.Cells("ADR").Activated = True
                    Exit Sub
                Else
                    iBS_SetStatusText("Mit der Taste 'Einfg' kann eine neue Zeile 'vor' der aktuellen Zeile eingefügt werden! Bild Ab|Auf zum Blättern in den Zeilen.")
                    FOEIN.PerformAction(CType(24, UltraWinGrid.UltraGridAction), False, False)
                End If

            ' ERG needs no address check. It performs grid action 1 and then makes ADR the active
            ' cell of the active row.
            Case "ERG"
                FOEIN.PerformAction(CType(1, UltraWinGrid.UltraGridAction), False, False)
                FOEIN.ActiveRow.Cells("ADR").Activated = True
        End Select

    End Sub

End Class
