' Loads projects from the KABPRO table into the PRANZ grid and lets the user choose the source
' project (QProjekt) and the target project (ZProjekt) from it. L_HOLE_PR runs the query, trims
' the text columns and builds a combined ALL column. It then binds a DataView to the grid and
' reselects the row that matches ZProjekt. The key handler maps navigation keys to grid actions,
' and on Enter it asks whether the active row is the source or the target before calling L_HOLE_QP
' or L_HOLE_ZP. Activating a QPRO or ZPRO cell does the same without asking. Both handlers do
' nothing while StartMerker is True.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Friend Class KABKA215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_HOLE_PR()

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        ' The grid is unbound and hidden while the table is rebuilt. It is shown again only after
        ' a successful load, so an empty result or an exception leaves it hidden.
        PRANZ.DataSource = Nothing
        PRANZ.Hide()
        Dim objcmd As New Odbc.OdbcCommand

        Try

            ' With the reference menu item checked, the query has exactly ten NUMMER placeholders,
            ' bound to PROREF(0) through PROREF(9), so PROREF needs at least ten elements. ODBC
            ' binds ? markers by position, so the repeated parameter name does not matter.
            If tsm_REF.Checked = True Then
                objcmd.Parameters.Clear()
                objcmd.Connection = cnnPGMKAIBS
                objcmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND (NUMMER = ? OR NUMMER = ? OR NUMMER = ? OR NUMMER = ? OR NUMMER = ? OR NUMMER = ? OR NUMMER = ? OR NUMMER = ? OR NUMMER = ? OR NUMMER = ?) ORDER BY NUMMER"
                objcmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                objcmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROREF(0)
                objcmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROREF(1)
                objcmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROREF(2)
                objcmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROREF(3)
                objcmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROREF(4)
                objcmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROREF(5)
                objcmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROREF(6)
                objcmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROREF(7)
                objcmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROREF(8)
                objcmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROREF(9)
                objcmd.CommandType = CommandType.Text
                daKABPRO.SelectCommand = objcmd
                dtKABPRO = New DataTable
                daKABPRO.Fill(dtKABPRO)
            Else
                objcmd.Parameters.Clear()
                objcmd.Connection = cnnPGMKAIBS
                ' Otherwise every project of PR_FIRMA is loaded whose NUMMER compares greater than
                ' the string '0'.
                objcmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER > '0' ORDER BY NUMMER"
                objcmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                objcmd.CommandType = CommandType.Text
                daKABPRO.SelectCommand = objcmd
                dtKABPRO = New DataTable
                daKABPRO.Fill(dtKABPRO)
            End If

            ' On an empty result the message is shown, focus returns to the search field, and the
            ' method leaves before the progress bar starts. Finally still disposes the command.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Kein Projekt mit dem Suchbegriff '" & SUEIN.Value & "' gefunden, oder der Projektfilter [-->Benutzereinstellungen] zu streng!")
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                SUEIN.Focus()
                Exit Sub
            End If

            ' The progress bar is started with the row count, which matches the one PerformStep
            ' per row in the loop below.
            L_PB_ANZ("EIN", dtKABPRO.Rows.Count)

            HITS = dtKABPRO.Rows.Count

            Dim i As Integer = 0
            Dim ProgNr As String = ""
            Dim FILTER As Integer = 0
            Dim FILTERTEXT As String = ""
            Dim MERK As Integer = 0
            Dim MERKTEXT As String = ""

            Dim MENGE2 As Integer = 0
            Dim ItmMenge As System.Data.DataRow

            ' QPRO and ZPRO stay empty. They only give the grid cells whose activation picks the
            ' source or target project in PRANZ_AfterCellActivate.
            dtKABPRO.Columns.Add("QPRO", GetType(System.String))
            dtKABPRO.Columns.Add("ZPRO", GetType(System.String))
            dtKABPRO.Columns.Add("ALL", GetType(System.String))

            For zlg = 0 To dtKABPRO.Rows.Count - 1

                UPB.PerformStep()

                ' The status text is refreshed every 100 rows. For example, zlg = 200 gives i = 0
                ' and shows 200 of HITS. The zlg > 0 check skips the first row.
                i = zlg Mod 100
                If i = 0 And zlg > 0 Then

                    iBS_SetStatusText("Einlesen der Projekte ['" & zlg & "' von'" & HITS & "'] aktiv...")
                    Me.Refresh()

                End If

                ItmMenge = dtKABPRO.Rows(zlg)

                ' Rows are edited in place, so the trimmed values are what the grid displays and
                ' what ALL is built from.
                ItmMenge.Item("NUMMER") = iBSStr(dtKABPRO.Rows(zlg).Item("NUMMER")).Trim
                ItmMenge.Item("KUBEZ1") = iBSStr(dtKABPRO.Rows(zlg).Item("KUBEZ1")).Trim
                ItmMenge.Item("KUBEZ2") = iBSStr(dtKABPRO.Rows(zlg).Item("KUBEZ2")).Trim
                ItmMenge.Item("KUBEZ3") = iBSStr(dtKABPRO.Rows(zlg).Item("KUBEZ3")).Trim
                ItmMenge.Item("KALKULATOR") = iBSStr(dtKABPRO.Rows(zlg).Item("KALKULATOR")).Trim
                ItmMenge.Item("BAUFUEHRER") = iBSStr(dtKABPRO.Rows(zlg).Item("BAUFUEHRER")).Trim

                ' ALL joins nine columns into one string. KUERZEL, BAUHERR and KOSTENSTELLE are
                ' not trimmed above.
                ItmMenge.Item("ALL") = ItmMenge.Item("NUMMER") & ItmMenge.Item("KUERZEL") & ItmMenge.Item("KUBEZ1") & ItmMenge.Item("KUBEZ2") & ItmMenge.Item("KUBEZ3") & ItmMenge.Item("KALKULATOR") & ItmMenge.Item("BAUFUEHRER") & ItmMenge.Item("BAUHERR") & ItmMenge.Item("KOSTENSTELLE")

            Next

            dvKABPRO = New DataView(dtKABPRO)
            ' An empty RowFilter shows all loaded rows.
            dvKABPRO.RowFilter = ""
            PRANZ.DataSource = dvKABPRO

            iBS_SetStatusText("Fertig")
            Me.Refresh()

            PRANZ.Show()
            PRANZ.Focus()

        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")

        Finally
            If objcmd IsNot Nothing Then objcmd.Dispose()

        End Try

        ' These steps follow the Try block, so they also run after an exception has been reported.
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Arrow

        L_PB_ANZ("AUS", 0)

        ' Only the row whose NUMMER equals ZProjekt ends up active and selected, and it is
        ' scrolled into view. All other rows are cleared, so if nothing matches, no row stays
        ' selected.
        For Each row As UltraGridRow In PRANZ.Rows

            If iBSStr(row.Cells("NUMMER").Value) = ZProjekt Then

                row.Activated = True
                row.Selected = True
                PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(PRANZ.ActiveRow)

            Else

                row.Activated = False
                row.Selected = False

            End If

        Next

    End Sub

    ''' <summary>
    ''' Navigation keys are turned into grid actions and marked handled, so the grid's own key
    ''' handling does not also move the cell.
    ''' </summary>
    Private Sub PRANZ_KeyDown(sender As Object, e As Windows.Forms.KeyEventArgs) Handles PRANZ.KeyDown

        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue

            Case Keys.Up

                PRANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True

            Case Keys.Down

                PRANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True

            Case Keys.Right

                PRANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                e.Handled = True

            Case Keys.Left

                PRANZ.PerformAction(UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True

            Case Keys.PageDown

                PRANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
                e.Handled = True

            Case Keys.PageUp

                PRANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
                e.Handled = True

            Case Keys.Home

                PRANZ.PerformAction(UltraGridAction.FirstCellInGrid, False, False)
                e.Handled = True

            Case Keys.End

                PRANZ.PerformAction(UltraGridAction.LastCellInGrid, False, False)
                e.Handled = True

            Case Keys.Enter

                ' This needs an active row. Without one, ActiveRow is Nothing and the key is
                ' ignored.
                If PRANZ.ActiveRow Is Nothing Then Exit Sub
                ' The project number is read from the active row before the dialog, so it is fixed
                ' even if the grid changes while ASK is open.
                Dim PROJEKT As String = iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim
                ASKText = ""
                PutItemID(ASKText, "T0", "Ist das Projekt '" & PROJEKT & "' Quell- oder Zielprojekt?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "Quellprojekt")
                PutItemID(ASKText, "B1", "Zielprojekt")
                PutItemID(ASKText, "B2", "Abbruch")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()

                ' ASK leaves the chosen button in DollarStatus: 1 is the first button and 2 is the
                ' second. Abbruch or any other value leaves without moving focus.
                Select Case DollarStatus

                    Case 1 'Quellprojekt

                        QProjekt = PROJEKT
                        L_HOLE_QP()
                        ' A negative DollarStatus after loading stops here, so focus does not move
                        ' to QPANZ.
                        If DollarStatus < 0 Then Exit Sub

                    Case 2 'Zielprojekt

                        ZProjekt = PROJEKT
                        L_HOLE_ZP()
                        If DollarStatus < 0 Then Exit Sub

                    Case Else

                        Exit Sub

                End Select

                ' This is reached only after a successful load. Focus goes to QPANZ whether the
                ' source or the target project was chosen.
                QPANZ.Focus()
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Activating a cell in the QPRO or ZPRO column loads that row as the source or target project
    ''' directly, without the dialog used on Enter.
    ''' </summary>
    Private Sub PRANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles PRANZ.AfterCellActivate

        If StartMerker = True Then Exit Sub

        Try

            ' The Try guards against a missing active cell. Any exception here simply ends the
            ' handler.
            If PRANZ.ActiveCell.Column.Key = Nothing Then Exit Sub

        Catch EX As Exception

            Exit Sub

        Finally

        End Try

        ' The search field is cleared on each cell activation that gets past the checks above,
        ' even in columns that load nothing.
        SUEIN.Value = ""

        Dim ProjektNR As String = ""

        Select Case PRANZ.ActiveCell.Column.Key

            Case "QPRO"

                Try

                    ' If the active row cannot be read, ProjektNR stays empty and nothing is
                    ' loaded.
                    ProjektNR = iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim

                Catch ex As Exception

                    ProjektNR = ""

                End Try

                If ProjektNR <> "" Then

                    QProjekt = ProjektNR
                    L_HOLE_QP()
                    If DollarStatus < 0 Then Exit Sub

                End If

                Exit Sub

            ' This mirrors the QPRO case but sets ZProjekt and calls L_HOLE_ZP.
            Case "ZPRO"

                Try

                    ProjektNR = iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim

                Catch ex As Exception

                    ProjektNR = ""

                End Try

                If ProjektNR <> "" Then

                    ZProjekt = ProjektNR
                    L_HOLE_ZP()
                    If DollarStatus < 0 Then Exit Sub

                End If

                Exit Sub

            Case Else

                Exit Sub

        End Select

    End Sub

End Class
