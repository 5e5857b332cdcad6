' Builds and drives an editable grid of KABPOS positions for a project. L_OZ_LIST reads the rows
' into dtKABPOS, adds formatted display columns, marks stage rows and binds the table's default
' view to the OZANZ grid. The cell-activation handler stores the current column as a two-digit
' code in AE_FELD. The key handler reads that code to choose which checkbox Space toggles and
' which cell to reopen for editing after moving. Toggling MAUS on a non-stage row is written
' straight to the database through daKABPOS, and Option Strict Off lets Object cell values be
' compared with True without casts.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABSA113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Relies on L_OZ_LESEN to fill dtKABPOS and set HITS; each row then gets its display OZ from
    ''' KAS113_LSHIFT and its numeric fields as formatted text, so the grid shows strings rather
    ''' than decimals.
    ''' </summary>
    Private Sub L_OZ_LIST()
        '**********************************************************************************
        '* Die Positionierten Positionen in die dtKABPOS Positionieren, die Stufen 'aufmachen'
        '**********************************************************************************
        Me.OZANZ.Hide()
        L_OZ_LESEN()
        ' With zero hits the form closes before any columns are added or the grid is shown.
        If HITS = 0 Then
            Me.Close()
            Exit Sub
        End If
        ' The grid is detached while columns are added and rows rewritten, and is bound to the
        ' default view again only at the end.
        Me.OZANZ.DataSource = Nothing
        Dim AE_ZE As Integer
        Dim LF As String
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Columns.Add throws on a name that already exists, so these display columns must not be
        ' in dtKABPOS yet; the string columns hold preformatted text and the Boolean ones back the
        ' grid checkboxes.
        dtKABPOS.Columns.Add("DROZ", GetType(System.String))
        dtKABPOS.Columns.Add("KURZ", GetType(System.String))
        dtKABPOS.Columns.Add("LVME", GetType(System.String))
        dtKABPOS.Columns.Add("VAME", GetType(System.String))
        dtKABPOS.Columns.Add("ME__", GetType(System.String))
        dtKABPOS.Columns.Add("FEST", GetType(System.String))
        dtKABPOS.Columns.Add("EPFA", GetType(System.String))
        dtKABPOS.Columns.Add("PROZ", GetType(System.String))
        dtKABPOS.Columns.Add("EPFN", GetType(System.String))
        dtKABPOS.Columns.Add("EFB_", GetType(System.Boolean))
        dtKABPOS.Columns.Add("BP__", GetType(System.Boolean))
        dtKABPOS.Columns.Add("MAUS", GetType(System.Boolean))
        dtKABPOS.Columns.Add("NANR", GetType(System.String))
        dtKABPOS.Columns.Add("STUF", GetType(System.Boolean))
        LEPO = ""

        AE_ZE = 0
        ' EMAX only appears in the status text; the loop runs to HITS, so HITS must not exceed the
        ' row count or Rows(C) fails.
        Dim EMAX As Integer = dtKABPOS.Rows.Count
        For C As Integer = 0 To HITS - 1

            UPB.PerformStep()

            Dim NR As DataRow = dtKABPOS.Rows(C)
            ' Of the variables handed to KAS113_LSHIFT, only G_DROZ is read afterwards, as this
            ' row's DROZ text.
            KAS113_LSHIFT(dtKABPOS.Rows(C)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            ' Status text and repaint happen once per 100 rows: with HITS = 250 they fire at C =
            ' 100 and C = 200, never at C = 0.
            AE_ZE = C Mod 100
            If AE_ZE = 0 And C > 0 Then
                iBS_SetStatusText("Einlesen der Positionen ['" + C.ToString() + "' von'" + EMAX.ToString() + "'] aktiv...")
                Me.Refresh()
            End If
            ' KZ_STUFE decides whether the row is a stage heading; LF carries that as "T" or "F"
            ' to the end of the iteration.
            If iBSBool(dtKABPOS.Rows(C)("KZ_STUFE")) = True Then
                LF = "T"
            Else
                LF = "F"
            End If

            NR("DROZ") = G_DROZ
            NR("KURZ") = iBSStr(dtKABPOS.Rows(C)("TEXT")).Trim()
            ' Formats use the current culture's separators; under en-US 1234.5 becomes
            ' "1,234.500", and zero shows as "0.000" because of the trailing 0 placeholders.
            NR("LVME") = iBSDec(dtKABPOS.Rows(C)("LV_MENGE")).ToString("###,###,##0.000")
            NR("VAME") = iBSDec(dtKABPOS.Rows(C)("VA_MENGE")).ToString("###,###,##0.000")
            NR("ME__") = iBSStr(dtKABPOS.Rows(C)("DIM")).Trim()
            NR("FEST") = iBSDec(dtKABPOS.Rows(C)("EP_ZIEL")).ToString("###,###,##0.00")
            NR("EPFA") = iBSDec(dtKABPOS.Rows(C)("EP_FAK")).ToString("###,###,##0.00")
            NR("PROZ") = iBSDec(dtKABPOS.Rows(C)("PROZENT")).ToString("###,###,##0.0000")
            ' NACH_NR is shown as a plain integer without grouping, so 12 gives "12" and 0 gives
            ' "0".
            NR("NANR") = iBSInt(dtKABPOS.Rows(C)("NACH_NR")).ToString("###0")
            If iBSBool(dtKABPOS.Rows(C)("KZ_WIEVOR")) = True Then
                NR("EFB_") = True
            Else
                NR("EFB_") = False
            End If
            If iBSBool(dtKABPOS.Rows(C)("KZ_KAL")) = True Then
                NR("BP__") = True
            Else
                NR("BP__") = False
            End If
            ' KZ_MAS_AUS is stored as text, so only a trimmed "T" ticks the box; "F", blank or any
            ' other value reads as off, matching the "T"/"F" the key handler writes back.
            If iBSStr(dtKABPOS.Rows(C)("KZ_MAS_AUS")).Trim() = "T" Then
                NR("MAUS") = True
            Else
                NR("MAUS") = False
            End If
            ' Stage rows keep DROZ and KURZ but have every quantity, price and flag cell blanked,
            ' and STUF = True marks them so the Space handler saves no mass flag for them.
            If LF = "T" Then
                NR("LVME") = ""
                NR("VAME") = ""
                NR("ME__") = ""
                NR("FEST") = ""
                NR("EPFA") = ""
                NR("PROZ") = ""
                NR("NANR") = ""
                NR("EFB_") = False
                NR("BP__") = False
                NR("MAUS") = False
                NR("STUF") = True
                Continue For
            End If
            NR("STUF") = False
        Next C
        ' P_TRE and P_SORT are reset once the grid is rebound to the freshly filled table.
        P_TRE = False
        Me.OZANZ.DataSource = dtKABPOS.DefaultView
        iBS_SetStatusText("Fertig")
        Me.Refresh()
        P_SORT = "" 'Sortierung   
        Me.OZANZ.Show()
        Me.OZANZ.Focus()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
        L_PB_ANZ("AUS", 0)
    End Sub
    Private Sub OZANZ_GotFocus(sender As Object, e As System.EventArgs) Handles OZANZ.GotFocus
    End Sub
    ''' <summary>
    ''' Up and Down move vertically and Enter acts like Down, so a cell is left rather than edited
    ''' further. Space toggles the checkbox of the column recorded in AE_FELD. Afterwards the column
    ''' named by AE_FELD is reactivated in whatever row is now active and opened for editing, so
    ''' moving down lands in the same column's editor.
    ''' </summary>
    Private Sub OZANZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles OZANZ.KeyDown

        '******************************************************************************************
        '*   Dient dazu die Zelle Editierbar mit der ENTER Taste zu verlassen                     *
        '******************************************************************************************
        Select Case e.KeyValue
            Case Keys.Up
                OZANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True

            Case Keys.Down
                OZANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True

            Case Keys.Enter
                OZANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True

            Case Keys.Space
                If AE_FELD = "20" Then
                    ' The late-bound comparison with True flips the flag; the cursor then moves
                    ' down so repeated Space presses tick a column row by row.
                    If OZANZ.ActiveRow.Cells("EFB_").Value = True Then
                        OZANZ.ActiveRow.Cells("EFB_").Value = False
                    Else
                        OZANZ.ActiveRow.Cells("EFB_").Value = True
                    End If
                    OZANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                    e.Handled = True
                ElseIf AE_FELD = "21" Then
                    If OZANZ.ActiveRow.Cells("BP__").Value = True Then
                        OZANZ.ActiveRow.Cells("BP__").Value = False
                    Else
                        OZANZ.ActiveRow.Cells("BP__").Value = True
                    End If
                    OZANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                    e.Handled = True
                ElseIf AE_FELD = "30" Then
                    If OZANZ.ActiveRow.Cells("MAUS").Value = True Then
                        OZANZ.ActiveRow.Cells("MAUS").Value = False
                    Else
                        OZANZ.ActiveRow.Cells("MAUS").Value = True
                    End If
                    '******************************************************************************************
                    '*  MASSENAUSWERTUNG AKTUALISIEREN
                    '*******************************************************************************************
                    If OZANZ.ActiveRow.Cells("STUF").Value = False Then
                        ' Stage rows skip this block: MAUS only flips in the grid, nothing is
                        ' saved and the key is not marked handled. Other rows reload the single
                        ' KABPOS record matching firm, project and the active row's OZ.
                        Dim ODBC_CMD As New OdbcCommand
                        ODBC_CMD.Parameters.Clear()
                        Try
                            ODBC_CMD.Connection = cnnPGMKAIBS
                            ODBC_CMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                            ODBC_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            ODBC_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            ODBC_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZ.ActiveRow.Cells("OZ").Value
                            ODBC_CMD.CommandType = CommandType.Text
                            daKABPOS.SelectCommand = ODBC_CMD

                            '** Datensätze Abrufen und in Tabelle dtKABPOS übergeben
                            dtKABPOS = New DataTable()
                            ' dtKABPOS now refers to this single-record table while the grid stays
                            ' bound to the view of the earlier table, so later code reading
                            ' dtKABPOS sees only this row.
                            daKABPOS.Fill(dtKABPOS)
                            ' Rows(0) needs the query to return a record; if none matches, the
                            ' exception lands in the Catch and the handler exits without saving or
                            ' moving.
                            If OZANZ.ActiveRow.Cells("MAUS").Value = True Then
                                dtKABPOS.Rows(0)("KZ_MAS_AUS") = "T"
                            Else
                                dtKABPOS.Rows(0)("KZ_MAS_AUS") = "F"
                            End If

                        Catch ex As Exception
                            ' On failure an error object is built from the exception and the
                            ' current stack trace, and the handler returns with the cursor still
                            ' on the toggled cell.
                            Dim F = New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                            Exit Sub
                        Finally
                            ODBC_CMD.Dispose()
                        End Try

                        Try
                            ' Update writes the changed KZ_MAS_AUS back through the adapter's
                            ' update command; a failure here is handled like a read failure.
                            daKABPOS.Update(dtKABPOS)
                        Catch ex As Exception
                            Dim F = New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                            Exit Sub
                        Finally
                        End Try
                        OZANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                        e.Handled = True
                    End If
                End If
        End Select
        ' Runs after every key, handled above or not. Code "30" (MAUS) has no branch, so no editor
        ' opens after a MAUS toggle.
        If AE_FELD = "01" Then
            OZANZ.ActiveRow.Cells("LVME").Activated = True
            OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
        ElseIf AE_FELD = "02" Then
            OZANZ.ActiveRow.Cells("VAME").Activated = True
            OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
        ElseIf AE_FELD = "03" Then
            OZANZ.ActiveRow.Cells("ME__").Activated = True
            OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
        ElseIf AE_FELD = "05" Then
            OZANZ.ActiveRow.Cells("NANR").Activated = True
            OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
        ElseIf AE_FELD = "10" Then
            OZANZ.ActiveRow.Cells("FEST").Activated = True
            OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
        ElseIf AE_FELD = "11" Then
            OZANZ.ActiveRow.Cells("EPFA").Activated = True
            OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
        ElseIf AE_FELD = "20" Then
            OZANZ.ActiveRow.Cells("EFB_").Activated = True
            OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
        ElseIf AE_FELD = "21" Then
            OZANZ.ActiveRow.Cells("BP__").Activated = True
            OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
        ElseIf AE_FELD = "25" Then
            OZANZ.ActiveRow.Cells("PROZ").Activated = True
            OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
        ElseIf AE_FELD = "35" Then
            ' The Cells lookup throws unless DRUCK_OZ exists in the bound table, and L_OZ_LIST
            ' does not add it.
            OZANZ.ActiveRow.Cells("DRUCK_OZ").Activated = True
            OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
        End If

    End Sub
    Private Sub OZANZ_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles OZANZ.MouseClick
    End Sub
    Private Sub OZANZ_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles OZANZ.MouseDoubleClick
    End Sub
    Private Sub OZANZ_AfterRowActivate(sender As Object, e As System.EventArgs) Handles OZANZ.AfterRowActivate
        If OZANZ.ActiveRow Is Nothing Then Exit Sub
    End Sub
    ''' <summary>
    ''' Translates the activated column into the AE_FELD code that OZANZ_KeyDown reads. The extra
    ''' test against the current code only skips reassigning the same value. Columns without a code,
    ''' such as DROZ or KURZ, leave AE_FELD at the previous column's code, so Space and edit mode
    ''' keep following that earlier column.
    ''' </summary>
    Private Sub OZANZ_AfterCellActivate(sender As Object, e As System.EventArgs) Handles OZANZ.AfterCellActivate
        If OZANZ.ActiveCell Is Nothing Then Exit Sub
        If OZANZ.ActiveRow.Cells("LVME").Activated = True And AE_FELD <> "01" Then
            AE_FELD = "01"
        ElseIf OZANZ.ActiveRow.Cells("VAME").Activated = True And AE_FELD <> "02" Then
            AE_FELD = "02"
        ElseIf OZANZ.ActiveRow.Cells("ME__").Activated = True And AE_FELD <> "03" Then
            AE_FELD = "03"
        ElseIf OZANZ.ActiveRow.Cells("NANR").Activated = True And AE_FELD <> "05" Then
            AE_FELD = "05"
        ElseIf OZANZ.ActiveRow.Cells("FEST").Activated = True And AE_FELD <> "10" Then
            AE_FELD = "10"
        ElseIf OZANZ.ActiveRow.Cells("EPFA").Activated = True And AE_FELD <> "11" Then
            AE_FELD = "11"
        ElseIf OZANZ.ActiveRow.Cells("EFB_").Activated = True And AE_FELD <> "20" Then
            AE_FELD = "20"
        ElseIf OZANZ.ActiveRow.Cells("BP__").Activated = True And AE_FELD <> "21" Then
            AE_FELD = "21"
        ElseIf OZANZ.ActiveRow.Cells("PROZ").Activated = True And AE_FELD <> "25" Then
            AE_FELD = "25"
        ElseIf OZANZ.ActiveRow.Cells("MAUS").Activated = True And AE_FELD <> "30" Then
            AE_FELD = "30"
        ElseIf OZANZ.ActiveRow.Cells("DRUCK_OZ").Activated = True And AE_FELD <> "35" Then
            AE_FELD = "35"
        End If
    End Sub

End Class
