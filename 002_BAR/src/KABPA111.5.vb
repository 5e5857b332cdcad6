' Handles the input fields and data loading for a form that edits KABPOA rows within the current
' firm (PR_FIRMA) and project (PROJEKT_AKT). The Enter handlers move ebene from 1 to 2 once,
' record the focused field in AKT_FELD and set the highlight colors. The Leave handlers restore
' the display colors, and KURZ_Leave also checks that a short code is unique within the project.
' The KeyDown handlers chain focus from KURZ through GAEB and ASTRA to KOMMENTAR and then to the
' F8 button. L_HOLE_PR loads the project header into the title and the G_OZ globals, and L_HOLE_PA
' fills the PAANZ grid. Activating a grid row passes its NUMMER to L_ANZ. The ASK dialogs share
' the ASKText and DollarStatus state.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports CYLARIA.ENTW.iBS
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports BAR.GL
Imports BAR.GL.GLModule

Partial Friend Class KABPA111
    Inherits iBSForm

    ''' <summary>
    ''' Skips the lookup when the field is empty. Otherwise it searches the project for a row that
    ''' already uses the entered short code, and the result replaces dtKABPAP.
    ''' </summary>
    Private Sub KURZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KURZ.Leave
        If KURZ.Text <> "" Then
            Dim Command As New OdbcCommand
            Command.Parameters.Clear()
            Try
                Command.Connection = cnnPGMKAIBS

                Command.CommandText = "SELECT NUMMER, BEZEICHNUNG, KURZ FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND KURZ = ?"

                Command.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                Command.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
                Command.Parameters.Add("KURZ", OdbcType.Char).Value = KURZ.Text

                Command.CommandType = CommandType.Text
                daKABPAP.SelectCommand = Command

                dtKABPAP = New DataTable
                daKABPAP.Fill(dtKABPAP)

                If dtKABPAP.Rows.Count > 0 Then
                    ' A hit on the record being edited is not a conflict. For example, if KURZ
                    ' "AB" is found in row NUMMER "12" and H_NUMMER is "12", nothing happens. If
                    ' H_NUMMER is "15", the message is shown and the field is cleared. Only the
                    ' first returned row is checked.
                    If iBSStr(dtKABPAP.Rows(0)("NUMMER")).Trim <> H_NUMMER.Value Then
                        ASKText = ""
                        ' ASKText is rebuilt from empty with every T and B key set. The T keys
                        ' carry the message lines and the B keys the button captions. Only B0 is
                        ' filled here, so the dialog offers just "OK".
                        PutItemID(ASKText, "T0", "Das eingegebene Kürzel '" & KURZ.Text & "' ist bereits in einer anderen Positionsart vorhanden!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "Vorhanden in: " & dtKABPAP.Rows(0)("NUMMER") & " " & dtKABPAP.Rows(0)("BEZEICHNUNG"))
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "I")
                        ' DollarStatus is reset before ASK so that a caller can read which button
                        ' was chosen. This handler ignores the result.
                        DollarStatus = 0
                        ASK()

                        ' Clearing the value makes the user enter a different code. The color
                        ' reset below still runs.
                        KURZ.Value = ""
                    End If
                End If

            Catch ex As Exception
                ' Query errors are reported through Fehlermeldung and not rethrown, so the entered
                ' text stays in the field unchecked.
                Dim Fehler As New Fehlermeldung(New StackTrace(True), ex, False)
            Finally
                If Not Command Is Nothing Then
                    Command.Dispose()
                End If
            End Try
        End If

        ' The display colors are restored on every exit path, whether or not a conflict was found.
        KURZ.Appearance.ForeColor = FARBE_ANZ_V
        KURZ.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub GAEB_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GAEB.Enter
        ' Only the first Enter into any of these fields finds ebene at 1 and calls L_SCHALTEN.
        ' Later entries see 2 and skip it.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' AKT_FELD records which field has focus, so other code can tell where the user is.
        AKT_FELD = "GAEB"

        GAEB.Appearance.ForeColor = FARBE_AKT_V
        GAEB.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("GAEB Muster")
        Refresh()
    End Sub

    Private Sub GAEB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GAEB.KeyDown
        ' Up goes to KURZ, Down and Enter go to ASTRA, and F16 clicks F7. The other listed keys
        ' are empty cases and leave e.Handled unset, so the control still processes them.
        Select Case e.KeyValue
            Case Keys.Up
                KURZ.Focus()
            Case Keys.Down
                ASTRA.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                ASTRA.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select
    End Sub

    Private Sub GAEB_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GAEB.Leave
        GAEB.Appearance.ForeColor = FARBE_ANZ_V
        GAEB.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub ASTRA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ASTRA.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "ASTRA"

        ASTRA.Appearance.ForeColor = FARBE_AKT_V
        ASTRA.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("ASTRA Muster")
        Refresh()
    End Sub

    Private Sub ASTRA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ASTRA.KeyDown
        ' ASTRA sits between GAEB above and KOMMENTAR below in the focus chain.
        Select Case e.KeyValue
            Case Keys.Up
                GAEB.Focus()
            Case Keys.Down
                KOMMENTAR.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                KOMMENTAR.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select
    End Sub

    Private Sub ASTRA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ASTRA.Leave
        ASTRA.Appearance.ForeColor = FARBE_ANZ_V
        ASTRA.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub KOMMENTAR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KOMMENTAR.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "KOMMENTAR"

        KOMMENTAR.Appearance.ForeColor = FARBE_AKT_V
        KOMMENTAR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub KOMMENTAR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KOMMENTAR.KeyDown
        ' KOMMENTAR is the last field. Down and Enter click F8 instead of moving focus.
        Select Case e.KeyValue
            Case Keys.Up
                ASTRA.Focus()
            Case Keys.Down
                F8.PerformClick()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                F8.PerformClick()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End

        End Select
    End Sub

    Private Sub KOMMENTAR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KOMMENTAR.Leave
        KOMMENTAR.Appearance.ForeColor = FARBE_ANZ_V
        KOMMENTAR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads the project row by firm and PROJEKT_AKT. An empty result or a query error returns
    ''' before the title or the globals change. The Finally block still disposes the command on
    ''' those early exits.
    ''' </summary>
    Private Sub L_HOLE_PR()
        Dim Command As New OdbcCommand
        Command.Parameters.Clear()
        Try
            Command.Connection = cnnPGMKAIBS

            Command.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

            Command.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            Command.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_AKT

            Command.CommandType = CommandType.Text
            daKABPRO.SelectCommand = Command

            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

            If dtKABPRO.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace(True), ex, False)
            Exit Sub
        Finally
            If Not Command Is Nothing Then
                Command.Dispose()
            End If
        End Try

        ' Appends " · NUMMER · KUBEZ1" to the current caption, so each further call adds another
        ' suffix.
        Text = Text & " · " & iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim & " · " & iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim

        ' Fills the G_OZ globals from the project's OZ column counts. The first failing conversion
        ' silently abandons the rest. For example, if OZ_S3_STELLEN fails, G_OZST5 and G_OZST4 are
        ' updated while G_OZST3 through G_OZIND keep their earlier values.
        Try
            G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Unbinds the grid first, so any early exit below leaves PAANZ empty rather than showing stale
    ''' rows.
    ''' </summary>
    Private Sub L_HOLE_PA()
        PAANZ.DataSource = Nothing

        Dim Command As New OdbcCommand
        Command.Parameters.Clear()

        ' An empty search field lists every row of the project, ordered by NUMMER.
        If SUEIN.Value = "" Then
            Try
                Command.Connection = cnnPGMKAIBS

                Command.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER ASC"

                Command.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                Command.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT

                Command.CommandType = CommandType.Text
                daKABPOA.SelectCommand = Command

                dtKABPOA = New DataTable
                daKABPOA.Fill(dtKABPOA)

                ' When the project has no rows, the user is offered to create one. DollarStatus 1,
                ' the first button, calls L_ANL_PA and then continues to the column setup and
                ' binding below with whatever dtKABPOA then holds. Any other choice returns with
                ' the grid unbound.
                If dtKABPOA.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "In diesem Projekt existieren keine Positionsarten!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Jetzt Anlegen")
                    PutItemID(ASKText, "B1", "Abbruch")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "!")

                    DollarStatus = 0
                    ASK()

                    If DollarStatus = 1 Then
                        L_ANL_PA()
                    Else
                        Exit Sub
                    End If

                End If

            Catch ex As Exception
                Dim Fehler As New Fehlermeldung(New StackTrace(True), ex, False)
            Finally
                If Not Command Is Nothing Then
                    Command.Dispose()
                End If
            End Try
        Else
            Try
                Command.Connection = cnnPGMKAIBS

                ' The search lowercases both sides for a case-insensitive substring match on
                ' number, description and short code. For example, SUEIN "Beton" becomes "%beton%"
                ' and matches BEZEICHNUNG "Ortbeton". The same pattern is bound three times
                ' because each ? placeholder is positional.
                Command.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (LOWER(NUMMER) LIKE ? OR LOWER(BEZEICHNUNG) LIKE ? OR LOWER(KURZ) LIKE ?) ORDER BY NUMMER ASC"

                Command.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                Command.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
                Command.Parameters.Add("NUMMER", OdbcType.Char).Value = "%" & LCase(CStr(SUEIN.Value)) & "%"
                Command.Parameters.Add("BEZEICHNUNG", OdbcType.Char).Value = "%" & LCase(CStr(SUEIN.Value)) & "%"
                Command.Parameters.Add("KURZ", OdbcType.Char).Value = "%" & LCase(CStr(SUEIN.Value)) & "%"

                Command.CommandType = CommandType.Text
                daKABPOA.SelectCommand = Command

                dtKABPOA = New DataTable
                daKABPOA.Fill(dtKABPOA)

                ' No hits shows an information message and returns, leaving the grid unbound.
                If dtKABPOA.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Positionsart mit dem Suchbegriff '" & SUEIN.Value & "' gefunden!")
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
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If

            Catch ex As Exception
                Dim Fehler As New Fehlermeldung(New StackTrace(True), ex, False)
            Finally
                If Not Command Is Nothing Then
                    Command.Dispose()
                End If
            End Try
        End If

        ' Adds the string column NEPA to the freshly filled table. Each row gets "False", or
        ' "True" when iBSBool reads NEP as true.
        dtKABPOA.Columns.Add("NEPA", GetType(String))
        For I As Integer = 0 To dtKABPOA.Rows.Count - 1
            With dtKABPOA.Rows(I)
                .Item("NEPA") = False
                If iBSBool(.Item("NEP")) = True Then
                    .Item("NEPA") = True
                End If
            End With
        Next I

        ' Binding happens only after NEPA exists, so the grid receives the added column.
        PAANZ.DataSource = dtKABPOA
    End Sub

    Private Sub PAANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PAANZ.KeyDown
        ' While StartMerker is set, key presses are ignored here.
        If StartMerker = True Then Exit Sub

        ' Navigation keys are translated into grid actions and marked handled, so the grid's own
        ' default handling does not move the row a second time. Enter is an empty case.
        Select Case e.KeyValue
            Case Keys.Up
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.AboveRow)
                e.Handled = True

            Case Keys.Down
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.BelowRow)
                e.Handled = True

            Case Keys.Right
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.ExpandRow)
                e.Handled = True

            Case Keys.Left
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.CollapseRow)
                e.Handled = True

            Case Keys.PageDown
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.PageDownRow)
                e.Handled = True

            Case Keys.PageUp
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.PageUpRow)
                e.Handled = True

            Case Keys.Home
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.FirstRowInGrid)
                e.Handled = True

            Case Keys.End
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.LastRowInGrid)
                e.Handled = True

            Case Keys.Enter

        End Select
    End Sub

    ''' <summary>
    ''' Runs only outside StartMerker and when a row is active. It converts the row's NUMMER cell
    ''' with iBSInt and shows that record through L_ANZ.
    ''' </summary>
    Private Sub PAANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles PAANZ.AfterRowActivate
        If StartMerker = True Then Exit Sub
        If PAANZ.ActiveRow Is Nothing Then Exit Sub

        Try
            Dim NUMMER As Integer = iBSInt(PAANZ.ActiveRow.Cells("NUMMER").Value)
            L_ANZ(NUMMER)
        Catch ex As Exception
            ' If reading the cell or L_ANZ throws, the active row's expansion is toggled instead.
            ' When it gets expanded, the selection moves to the row below, and L_ANZ is called for
            ' that row's NUMMER.
            If PAANZ.ActiveRow.Expanded = True Then
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.CollapseRow)
            Else
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.ExpandRow)

                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.BelowRow)

                Dim NUMMER As Integer = iBSInt(PAANZ.ActiveRow.Cells("NUMMER").Value)
                L_ANZ(NUMMER)
            End If
        End Try
    End Sub

End Class
