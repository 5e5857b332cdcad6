' Assigns bid positions on the KABGO115 form in two ways. L_ZUORDNEN_GP attaches the marked rows
' of OZANZ to the current Gewerk (BAR_Global.GEWERK_NR). L_ZUORDNEN_BI creates bidder positions
' for every row of GOANZ, for either a passed or a freshly chosen bidder. Both handle each
' position through L_MACHE_GP, drive the UPB progress bar through L_PB_ANZ, save a link row
' through a data adapter, and reload the grids with the L_HOLE_* routines. User prompts go through
' BAR_Subs.ASK, which is fed by BAR_Global.ASKText and answers in BAR_Global.DollarStatus.
' CO_BILI_InitializeLayout reduces the CO_BILI grid to one bidder name column.
Imports VB = Microsoft.VisualBasic
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Works over every row of GOANZ. _ident is passed ByRef: a value of 0 makes the user choose a
    ''' bidder, and the chosen number is written back into the caller's variable. A nonzero value
    ''' skips the selection step entirely.
    ''' </summary>
    Private Sub L_ZUORDNEN_BI(ByRef _ident As Integer)

        ' Closes an open PREIN panel and restores the F8 caption so the key label matches the
        ' panel state before assignment starts.
        If PREIN_Panel.Visible = True Then
            PREIN_Panel.Visible = False
            F8.Text = "F8: Zuordnen"
        End If

        Dim _OZ As String = ""

        ' The row count found here sizes the progress bar and decides below whether each row is
        ' repainted (fewer than 50 rows).
        Dim gruppen_anz As Integer = 0
        Dim zeile As UltraGridRow
        Dim zelle As UltraGridCell

        For Each zeile In GOANZ.Rows
            gruppen_anz = gruppen_anz + 1
        Next

        If gruppen_anz = 0 Then

            ' ASKText is emptied first so that no key from an earlier prompt survives. Every T and
            ' B key is written, blank where unused. DollarStatus is reset before ASK so a stale
            ' value is not taken as the answer.
            BAR_Global.ASKText = ""
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sie müssen zuerst Positionen zu einem Gewerk hinzufügen!")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")

            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")

            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")

            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

        Else
            ' Only a zero _ident leads to bidder selection. A caller that already has a bidder
            ' number goes straight to creating positions.
            If _ident = 0 Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Me.iBS_SetStatusText("Aufrufen der Adressverwaltung aktiv...")

                ' This prompt has only an OK button and its answer is not evaluated. DollarStatus
                ' is reset again because the search branch below reuses it as its return value.
                BAR_Global.ASKText = ""
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Wählen Sie jetzt einen Bieter aus der Adressverwaltung aus.")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "Hinweis: Bereits vorhandene Positionen des gewählten Bieters werden nicht überschrieben!")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")

                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")

                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")

                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()

                ' If VerboteneVarianten contains "002", the BAR.PASUCH search form is used instead
                ' of the GL.GLADRESSEN address dialog.
                If BAR_Global.VerboteneVarianten.IndexOf("002") >= 0 Then

                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    Dim fStan As BAR.PASUCH = New BAR.PASUCH()
                    fStan.ShowInTaskbar = False
                    Try
                        ' The form is disabled while the modal search is open. Finally re-enables
                        ' it both on a normal return and on the Exit Sub inside Catch.
                        Me.Enabled = False
                        fStan.ShowDialog()
                        fStan.Dispose()
                    Catch ex As Exception
                        Dim ff As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                        Exit Sub
                    Finally
                        Me.Enabled = True
                    End Try

                    ' BAR.PASUCH hands the chosen bidder back through DollarStatus. The value is
                    ' copied and DollarStatus reset to 0 so later ASK calls start clean. A result
                    ' of 0 ends the method with no changes.
                    _ident = BAR_Global.DollarStatus
                    BAR_Global.DollarStatus = 0
                    If _ident = 0 Then
                        Exit Sub
                    End If
                Else
                    Dim fg As GL.GLADRESSEN = Nothing
                    Try
                        fg = New GL.GLADRESSEN
                        fg.EinMitRueckgabe = True
                        fg.EinReiter = ""
                        ' Only an OK result sets _ident, taken from the first field of
                        ' RueckdrGLADRES through iBSInt. Any other result leaves 0, so the check
                        ' below exits.
                        If fg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            _ident = GL.GLModule.iBSInt(fg.RueckdrGLADRES.ItemArray(0))
                        End If
                    Catch ex As Exception
                        Dim ff As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                        Exit Sub
                    Finally
                        ' fg is still Nothing if the constructor threw, so Close and Dispose run
                        ' only on a created dialog.
                        If Not (fg Is Nothing) Then
                            fg.Close()
                            fg.Dispose()
                        End If
                    End Try
                    If _ident = 0 Then
                        Exit Sub
                    End If
                End If

            End If

            ' Opens the progress bar with gruppen_anz. The loop below calls PerformStep once per
            ' GOANZ row, so the number of steps equals that count.
            Call L_PB_ANZ("EIN", gruppen_anz)

            ' These counters are reset before the loop and read afterwards for the summary:
            ' sub_neu for bidder positions created and sub_da for existing ones passed over.
            sub_da = 0
            sub_neu = 0

            For Each zeile In GOANZ.Rows

                UPB.PerformStep()
                Try
                    ' If the OZ_ cell cannot be read, an empty string is passed on instead of
                    ' stopping the loop.
                    _OZ = zeile.Cells("OZ_").Value
                Catch ex As Exception
                    _OZ = ""
                Finally

                End Try

                Call L_MACHE_GP(_OZ, _ident)

                ' With fewer than 50 rows, the form is repainted and the row's activation toggled
                ' on each step as visible progress. For example, 30 rows give 30 repaints, while
                ' 50 or more rows are processed without repainting.
                If gruppen_anz < 50 Then
                    Me.Refresh()

                    If zeile.Activated = True Then
                        zeile.Activated = False
                    Else
                        zeile.Activated = True

                    End If
                End If

            Next

            ' Keeps the bidder number in bieter_nr; the ByRef parameter already carries it back to
            ' the caller.
            bieter_nr = _ident

            Try
                ' Links firm, project, Gewerk and bidder in dtKABBIE and saves through daKABBIE.
                ' Any exception here is discarded, and the summary and reload still follow.
                Dim hrow As DataRow = dtKABBIE.NewRow()
                hrow("FIRMA") = BAR_Global.PR_FIRMA
                hrow("PROJEKT") = BAR_Global.PROJEKT_NR
                hrow("NUMMER") = BAR_Global.GEWERK_NR
                hrow("BIETER") = bieter_nr

                dtKABBIE.Rows.Add(hrow)
                Me.daKABBIE.Update(Me.dtKABBIE)

            Catch ex As Exception

            Finally

            End Try

            Call L_PB_ANZ("AUS", 0)

            ' With nothing passed over, only the created count is shown. For example, 12 created
            ' and 3 existing gives the longer second message with both numbers.
            If sub_da = 0 Then
                BAR_Global.ASKText = ""
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es wurden '" & CStr(sub_neu) & "' neue Bieterpositionen erzeugt.")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")

                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")

                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")

                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
            Else
                BAR_Global.ASKText = ""
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es wurden '" & CStr(sub_neu) & "' neue Bieterpositionen erzeugt und '" & CStr(sub_da) & "' bereits vorhandene Bieterpositionen überlesen.")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")

                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")

                Call GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")

                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()

            End If

            ' Reloads GOANZ after the new bidder positions exist.
            Call L_HOLE_GO()

        End If

    End Sub

    ''' <summary>
    ''' After confirmation, attaches every marked OZANZ row to BAR_Global.GEWERK_NR. For each row it
    ''' sets GEWERK in KABPOS and extends the GEWA cell. It then records the Gewerk in dtKABAUS and
    ''' reloads the dependent grids.
    ''' </summary>
    Private Sub L_ZUORDNEN_GP()

        Dim _Anz_markiert As Integer
        Dim _Aktiv_OZ As Integer

        BAR_Global.ASKText = ""

        ' A Gewerk must be chosen first; an empty GEWERK_NR ends the method with a message.
        If BAR_Global.GEWERK_NR = "" Then

            BAR_Global.ASKText = ""
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sie müssen zuerst ein Gewerk für die Zuordnung wählen!")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")

            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")

            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")

            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

            Exit Sub

        End If

        Dim _OZ As String

        Dim zeile As UltraGridRow
        Dim zelle As UltraGridCell

        Me.iBS_SetStatusText("Zuordnungsprüfung aktiv...")

        ' Clears any cell selection in GOANZ before the check starts.
        For Each zeile In GOANZ.Rows
            For Each zelle In zeile.Cells
                If zelle.Selected = True Then
                    zelle.Selected = False
                End If
            Next
        Next

        ' The marked count decides whether anything is done, appears in the confirmation text,
        ' sizes the progress bar and sets the repaint threshold of 50.
        _Anz_markiert = 0
        For Each zeile In OZANZ.Rows
            If zeile.Cells("MARK").Value = True Then
                _Anz_markiert = _Anz_markiert + 1
            End If
        Next

        If _Anz_markiert = 0 Then

            BAR_Global.ASKText = ""
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Keine markierten Positionen gefunden!")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")

            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")

            Call GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")

            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

            Exit Sub

        End If

        ' Saves the active OZANZ row index so the same position can be reactivated after the grids
        ' are reloaded at the end.
        _Aktiv_OZ = OZANZ.ActiveRow.Index

        BAR_Global.ASKText = ""
        Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sollen die '" & CStr(_Anz_markiert) & "' markierten Positionen jetzt dem Gewerk '" & BAR_Global.GEWERK_NR & " - " & BAR_Global.GEWERK_BZ & "' zugeordnet werden?")
        Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
        Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "Hinweis: Das gewählte Gewerk wird ebenfalls in der jeweiligen Position hinterlegt!")
        Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
        Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
        Call GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")

        Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
        Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "Abbruch und markierte Positionen entfernen")
        Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "Abbruch und markierte Positionen 'nicht' entfernen")
        Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
        Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
        Call GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")

        Call GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")

        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()

        ' Any value above 1 cancels. Marked rows lose their selection in all cases, and only with
        ' 2 is the MARK flag also cleared; otherwise the marks stay set for a later attempt.
        If BAR_Global.DollarStatus > 1 Then
            For Each zeile In OZANZ.Rows
                If zeile.Cells("MARK").Value = True Then
                    zeile.Selected = False
                    If BAR_Global.DollarStatus = 2 Then
                        zeile.Cells("MARK").Value = False
                    End If
                End If
            Next
            Exit Sub

        End If

        Me.iBS_SetStatusText("Zuordnung der Gewerkepositionen aktiv...")

        Call L_PB_ANZ("EIN", _Anz_markiert)

        _OZ = ""

        For Each zeile In OZANZ.Rows
            ' The bar was set to the marked count, and it is stepped for marked rows only.
            If zeile.Cells("MARK").Value = True Then
                UPB.PerformStep()

                Try
                    ' OZANZ names this column OZ__ with two underscores, while GOANZ uses OZ_.
                    _OZ = zeile.Cells("OZ__").Value
                Catch ex As Exception
                    _OZ = ""
                Finally
                End Try

                ' Passes 0 instead of a bidder number, unlike L_ZUORDNEN_BI, which passes the
                ' chosen bidder.
                Call L_MACHE_GP(_OZ, 0)


                If _Anz_markiert < 50 Then
                    Me.Refresh()
                    If zeile.Activated = True Then
                        zeile.Activated = False
                    Else
                        zeile.Activated = True

                    End If
                End If

                ' ODBC binds the ? placeholders by position, so the Add calls must follow the
                ' order GEWERK, FIRMA, PROJEKT, OZ; the parameter names are only labels. A failed
                ' update is reported and the loop moves on, and the command is disposed on each
                ' pass.
                Dim _upd As Odbc.OdbcCommand = New Odbc.OdbcCommand()
                Try
                    _upd.Connection = cnnPGMKAIBS
                    _upd.Parameters.Clear()
                    _upd.CommandText = "UPDATE KABPOS SET GEWERK = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                    _upd.Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = BAR_Global.GEWERK_NR
                    _upd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    _upd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    _upd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _OZ

                    _upd.CommandType = CommandType.Text

                    _upd.ExecuteNonQuery()
                Catch ex As Exception
                    Dim ff As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Finally
                    If Not (_upd Is Nothing) Then
                        _upd.Dispose()
                    End If
                End Try

                ' GEWA collects Gewerk numbers separated by spaces: an empty cell with Gewerk 03
                ' becomes "03", and "01" becomes "01 03". This runs whether or not the update
                ' above succeeded.
                If GL.GLModule.iBSStr(zeile.Cells("GEWA").Value).Trim = "" Then
                    zeile.Cells("GEWA").Value = BAR_Global.GEWERK_NR
                Else
                    zeile.Cells("GEWA").Value = zeile.Cells("GEWA").Value & " " & BAR_Global.GEWERK_NR
                End If

            End If
        Next

        Try
            ' Records the Gewerk in dtKABAUS with its number, label and GEW_01, saved through
            ' daKABAUS. Any exception is discarded.
            Dim hrow As DataRow = dtKABAUS.NewRow()
            hrow("FIRMA") = BAR_Global.PR_FIRMA
            hrow("PROJEKT") = BAR_Global.PROJEKT_NR
            hrow("NUMMER") = BAR_Global.GEWERK_NR
            hrow("BEZ") = BAR_Global.GEWERK_BZ

            hrow("GEW_01") = BAR_Global.GEWERK_NR

            dtKABAUS.Rows.Add(hrow)
            daKABAUS.Update(dtKABAUS)

        Catch ex As Exception

        Finally

        End Try

        ' After the bidder list for the Gewerk is reloaded, every OZANZ row is deselected,
        ' deactivated, recoloured with POANZ_FARBE_H1 and unmarked, so the next run starts without
        ' marks.
        Call L_HOLE_BILI(BAR_Global.GEWERK_NR)

        For Each zeile In OZANZ.Rows
            For Each zelle In zeile.Cells
                zeile.Selected = False
                zeile.Activated = False
                zeile.Appearance.BackColor = BAR_Global.POANZ_FARBE_H1
                If zeile.Cells("MARK").Value = True Then
                    zeile.Cells("MARK").Value = False
                End If
            Next
        Next

        For Each zeile In GOANZ.Rows
            For Each zelle In zeile.Cells
                zelle.Selected = False
            Next
        Next

        ' The progress bar is closed only after both grids are reset, then the Gewerk positions
        ' and GOANZ are reloaded.
        Call L_PB_ANZ("AUS", 0)

        Call L_HOLE_PG(BAR_Global.GEWERK_NR)

        Call L_HOLE_GO()

        Try
            ' Reactivates the row by its saved index. If the reloaded grid has fewer rows, the
            ' exception is ignored.
            OZANZ.Rows.Item(_Aktiv_OZ).Activated = True
        Catch ex As Exception

        Finally

        End Try

    End Sub

#Region "Layout-Routinen"

    ''' <summary>
    ''' Reduces the CO_BILI grid to a single visible BEZ column with hot-track colours and no column
    ''' headers.
    ''' </summary>
    Private Sub CO_BILI_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles CO_BILI.InitializeLayout

        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)

            e.Layout.Override.HotTrackCellAppearance.ForeColor = Drawing.Color.DarkBlue
            e.Layout.Override.HotTrackCellAppearance.BackColor = Drawing.Color.LightBlue

            band.ColHeadersVisible = False

            Dim column As UltraGridColumn

            For Each column In band.Columns

                column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                ' The key is compared in lower case, so the match does not depend on how the
                ' column key is spelled. Every column other than bez is hidden.
                Select Case column.Key.ToLower
                    Case "bez"
                        column.Header.Caption = "Bieter"
                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.Width = 280
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        column.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H

                    Case Else
                        column.Hidden = True

                End Select

            Next

            ' The position counter starts at -1 and is raised before each placement, so BEZ lands
            ' at position 0. Any further visible column would need another increment.
            Dim _Spalte As Integer = -1

            _Spalte = _Spalte + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = _Spalte

        Catch ex As Exception
            ' A layout error is reported but not rethrown, so the grid keeps whatever settings
            ' were already applied.
            Dim ff As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

#End Region

End Class
