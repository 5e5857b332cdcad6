' Steers keyboard entry in the ZFANZ grid. When a cell becomes active, the activation handler
' passes over the NUMMER, KBEZ and BFAK columns and an MLA cell whose row's ART is not "S", and
' opens the other listed columns for editing. The key handler remaps Up, Down, Enter and the page
' keys and uses the shared StartMerker flag to silence the activation handler while it steps
' backward. WirdUebersprungen must pick out the same cells the activation handler passes forward.
' The scroll and click handlers share the nichts_machen flag.
Imports GL.GLModule
Imports Infragistics.Win.UltraWinGrid

Partial Class KABZG220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub ZFANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZFANZ.AfterCellActivate

        ' While StartMerker is set, no cell is passed over or opened, so the Up-arrow loop can
        ' step through cells without being pushed forward again.
        If StartMerker = True Then Exit Sub

        Try
            ' With no active cell, reading Column throws, and the Catch ends the handler quietly.
            If ZFANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally
        End Try

        iBS_SetStatusText("Enter oder ↕=Nächstes Feld · Bild↕=Nächste Zeile")
        Me.Refresh()

        ' Columns not listed here only get the status text and stay active without edit mode.
        Select Case ZFANZ.ActiveCell.Column.Key

            Case "NUMMER"
                ZFANZ.PerformAction(UltraGridAction.NextCell)
            Case "KBEZ"
                ZFANZ.PerformAction(UltraGridAction.NextCell)
            Case "KFAK"
                ZFANZ.PerformAction(UltraGridAction.EnterEditMode)
            Case "MLA"
                Try
                    ' If ART is missing or can't be compared, the Catch leaves MLA active but not
                    ' in edit mode.
                    If ZFANZ.ActiveRow.Cells("ART").Value = "S" Then
                        ZFANZ.PerformAction(UltraGridAction.EnterEditMode)
                    Else
                        ZFANZ.PerformAction(UltraGridAction.NextCell)
                    End If
                Catch ex As Exception
                    Exit Sub
                End Try

            Case "ZFAK"
                ' Keeps the ZFAK value, converted by iBSDec, as it was before the user can change
                ' it.
                ZFAKOriginal = iBSDec(ZFANZ.ActiveCell.Value)
                ZFANZ.PerformAction(UltraGridAction.EnterEditMode)
            Case "BGK"
                ZFANZ.PerformAction(UltraGridAction.EnterEditMode)
            Case "AGK"
                ZFANZ.PerformAction(UltraGridAction.EnterEditMode)
            Case "WUG"
                ZFANZ.PerformAction(UltraGridAction.EnterEditMode)
            Case "BFAK"
                ' Leaving a row from BFAK goes to ZFAK of the next row and opens it for editing.
                ZFANZ.PerformAction(UltraGridAction.NextRow)
                ZFANZ.ActiveRow.Cells("ZFAK").Activated = True
                ZFANZ.PerformAction(UltraGridAction.EnterEditMode)
        End Select
    End Sub

    Private Sub ZFANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZFANZ.KeyDown

        Try
            If ZFANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally

        End Try

        Select Case e.KeyValue
            Case Keys.Delete
                ' Delete is passed on to the grid.
                e.Handled = False

            Case Keys.Up 'Pfeil nach oben
                ' Cells the activation handler would pass forward are passed backward here instead.
                Dim vorherMerker As Boolean = StartMerker
                ' The old value is put back afterwards rather than False, so suppression set by an
                ' outer caller survives.
                StartMerker = True
                Dim vorherZelle As UltraGridCell
                Do
                    vorherZelle = ZFANZ.ActiveCell
                    ZFANZ.PerformAction(UltraGridAction.PrevCell, True, True)
                Loop Until ZFANZ.ActiveCell Is Nothing OrElse ZFANZ.ActiveCell Is vorherZelle OrElse Not WirdUebersprungen(ZFANZ.ActiveCell)
                StartMerker = vorherMerker
                ' Called by hand once the flag is restored, so the landing cell gets the status
                ' text and, for ZFAK, the saved value.
                ZFANZ_AfterCellActivate(ZFANZ, System.EventArgs.Empty)
                ZFANZ.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True

            Case Keys.Down 'Pfeil nach unten
                ' Down and Enter behave the same: the next cell, then edit mode.
                ZFANZ.PerformAction(UltraGridAction.NextCell, True, True)
                ZFANZ.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True

            Case Keys.Right 'Pfeil nach rechts

            Case Keys.Left 'Pfeil nach links

            Case Keys.PageDown
                ' Keeps the same column in the next row. For NUMMER, KBEZ and BFAK the row does
                ' not change, and the current cell only enters edit mode.
                Select Case ZFANZ.ActiveCell.Column.Key

                    Case "KFAK"
                        ZFANZ.PerformAction(UltraGridAction.NextRow)
                        ZFANZ.ActiveRow.Cells("KFAK").Activated = True

                    Case "MLA"
                        ZFANZ.PerformAction(UltraGridAction.NextRow)
                        ZFANZ.ActiveRow.Cells("MLA").Activated = True

                    Case "ZFAK"
                        ZFANZ.PerformAction(UltraGridAction.NextRow)
                        ZFANZ.ActiveRow.Cells("ZFAK").Activated = True

                    Case "BGK"
                        ZFANZ.PerformAction(UltraGridAction.NextRow)
                        ZFANZ.ActiveRow.Cells("BGK").Activated = True

                    Case "AGK"
                        ZFANZ.PerformAction(UltraGridAction.NextRow)
                        ZFANZ.ActiveRow.Cells("AGK").Activated = True

                    Case "WUG"
                        ZFANZ.PerformAction(UltraGridAction.NextRow)
                        ZFANZ.ActiveRow.Cells("WUG").Activated = True

                End Select
                ZFANZ.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True

            Case Keys.PageUp
                ' Same as PageDown, but to the previous row.
                Select Case ZFANZ.ActiveCell.Column.Key

                    Case "KFAK"
                        ZFANZ.PerformAction(UltraGridAction.PrevRow)
                        ZFANZ.ActiveRow.Cells("KFAK").Activated = True

                    Case "MLA"
                        ZFANZ.PerformAction(UltraGridAction.PrevRow)
                        ZFANZ.ActiveRow.Cells("MLA").Activated = True

                    Case "ZFAK"
                        ZFANZ.PerformAction(UltraGridAction.PrevRow)
                        ZFANZ.ActiveRow.Cells("ZFAK").Activated = True

                    Case "BGK"
                        ZFANZ.PerformAction(UltraGridAction.PrevRow)
                        ZFANZ.ActiveRow.Cells("BGK").Activated = True

                    Case "AGK"
                        ZFANZ.PerformAction(UltraGridAction.PrevRow)
                        ZFANZ.ActiveRow.Cells("AGK").Activated = True

                    Case "WUG"
                        ZFANZ.PerformAction(UltraGridAction.PrevRow)
                        ZFANZ.ActiveRow.Cells("WUG").Activated = True

                End Select

                ZFANZ.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True

            Case Keys.Enter

                ZFANZ.PerformAction(UltraGridAction.NextCell, True, True)
                ZFANZ.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True

            Case Keys.Escape
                ' Escape closes the form without touching e.Handled.
                Me.Close()

            ' These empty cases leave e.Handled unset, so the grid keeps its own handling of these
            ' keys.
            Case Keys.End

            Case Keys.IMEConvert

            Case Keys.IMENonconvert

            Case Keys.IMEAccept

            Case Keys.IMEModeChange

            Case Keys.Space

            Case Keys.Home

        End Select

    End Sub

    ''' <summary>
    ''' True for the same cells the activation handler passes forward. If the ART lookup fails, MLA
    ''' counts as editable, so the backward search stops there.
    ''' </summary>
    Private Function WirdUebersprungen(ByVal zelle As UltraGridCell) As Boolean
        Select Case zelle.Column.Key
            Case "NUMMER", "KBEZ", "BFAK"
                Return True
            Case "MLA"
                Try
                    Return zelle.Row.Cells("ART").Value <> "S"
                Catch ex As Exception
                    Return False
                End Try
        End Select
        Return False
    End Function

    Private Sub ZFANZ_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' A click right after a scroll only clears the flag and ends there.
        If nichts_machen = True Then
            nichts_machen = False
            Exit Sub
        End If
    End Sub

    Private Sub ZFANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs)

        ' Marks that a scroll happened, for the next mouse click.
        nichts_machen = True
    End Sub

End Class
