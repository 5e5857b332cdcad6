' Implements the search part of the KABEN220 form. A click on B_SUCH takes the text in SUEIN and
' stores it in that combo's item list. It then queries one of four catalog tables (KASTL, KASMAT,
' KASGER or KASLON), chosen by the checked box among CB_TL, CB_MA, CB_GE and CB_LO, for rows whose
' description contains the text regardless of case. Hits are copied into a four-column table shown
' in the SUANZ grid, the other result panels are hidden, and all four boxes are cleared. In the
' grid, arrow and page keys move the active row, and Enter or a mouse click hands the trimmed POV
' value of the active row to L_HOLE_PV. A scroll sets the shared NichtsMachen flag, so the next
' click only resets it.
Imports GL

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Felder"

#End Region

#Region "Suchen starten"

    ''' <summary>
    ''' Runs in two passes: first the chosen table is filled from the database, then its rows are
    ''' mapped into dtDATA. Both passes test the boxes in the same order (TL, MA, GE, LO), so if
    ''' several are checked only the first one counts. If none is checked, no query runs and an
    ''' empty grid is shown.
    ''' </summary>
    Private Sub B_SUCH_Click(sender As Object, e As EventArgs) Handles B_SUCH.Click

        ' In VB a Nothing string compares equal to "" with =, so an empty or missing value also
        ' takes the warning branch below.
        Dim suchtext As String = CStr(Me.SUEIN.Value)
        Dim suchtextbekannt As Boolean = False
        Dim SuchItemIndex As Integer = 0

        If suchtext = "" Then

            ' The dialog text is assembled in ASKText as keyed items. T0 carries the message, B0
            ' the single button label, and BI is "W". All other text and button slots are set to
            ' empty strings. DollarStatus is zeroed before ASK() shows it, and focus then returns
            ' to the search box.
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keinen Suchbegriff eingegeben!")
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
            Me.SUEIN.Focus()

        Else ' mit dem Suchbegriff suchen

            ' Linear, case-sensitive scan of the combo's items. "Rohr" and "rohr" therefore both
            ' end up in the list, but the same text is never added twice.
            For i As Integer = 0 To Me.SUEIN.Items.Count - 1
                If DirectCast(Me.SUEIN.Items.All, Object())(i).ToString = suchtext Then
                    suchtextbekannt = True
                    Exit For
                End If
            Next

            If Not suchtextbekannt Then Me.SUEIN.Items.Add(suchtext)

            ' Only the first checked box is used. Each branch fills its own adapter and DataTable,
            ' which the mapping pass further down reads again.
            If CB_TL.Checked Then

                ' suchen nach Stammteilleistungen

                Dim cmdDB As New Odbc.OdbcCommand

                cmdDB.Parameters.Clear()
                Try

                    cmdDB.Connection = cnnPGMKAIBS
                    cmdDB.CommandType = CommandType.Text

                    ' ODBC uses positional ? markers, so the parameters must be added in this
                    ' order (company, catalog, pattern); their names are not used for matching.
                    ' Both the column and the search text are lowercased, giving a
                    ' case-insensitive substring search: "Rohr" becomes "%rohr%" and matches
                    ' "Kupferrohr". A % or _ typed by the user acts as a wildcard.
                    cmdDB.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND LOWER(BEZ) LIKE ? ORDER BY BEZ"

                    cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
                    cmdDB.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_tl
                    cmdDB.Parameters.Add("BEZ", Odbc.OdbcType.Char).Value = "%" & suchtext.ToLower & "%"

                    cmdDB.CommandType = CommandType.Text
                    daKASTL.SelectCommand = cmdDB
                    ' A fresh table per search drops the rows of the previous search before Fill
                    ' adds the new ones.
                    dtKASTL = New DataTable
                    daKASTL.Fill(dtKASTL)

                    ' With no hits the method shows the message and leaves. The grid keeps
                    ' whatever it showed before, and the panels and checkboxes are not touched.
                    If dtKASTL.Rows.Count = 0 Then

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Daten mit den gewünschten Suchkriterien [-->Stammteilleistungen] gefunden")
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
                        Me.SUEIN.Focus()
                        Exit Sub

                    End If

                Catch ex As Exception

                    ' Any database error is passed to Fehlermeldung with the current stack trace.
                    ' The method then returns with the grid unchanged; the Finally block still
                    ' disposes the command.
                    Dim st As New StackTrace()
                    Dim fm As New Fehlermeldung(st, ex, False)
                    Exit Sub

                Finally

                    If Not cmdDB Is Nothing Then cmdDB.Dispose()

                End Try

            ElseIf CB_MA.Checked Then

                ' suchen nach Material

                Dim cmdDB As New Odbc.OdbcCommand

                cmdDB.Parameters.Clear()
                Try

                    cmdDB.Connection = cnnPGMKAIBS
                    cmdDB.CommandType = CommandType.Text

                    ' Same pattern as the KASTL query, but material stores its description in
                    ' KBEZ, and the company and catalog values come from MA_FIRMA and uk_ma.
                    cmdDB.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND LOWER(KBEZ) LIKE ? ORDER BY KBEZ"

                    cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
                    cmdDB.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
                    cmdDB.Parameters.Add("KBEZ", Odbc.OdbcType.Char).Value = "%" & suchtext.ToLower & "%"

                    cmdDB.CommandType = CommandType.Text
                    daKASMAT.SelectCommand = cmdDB
                    dtKASMAT = New DataTable
                    daKASMAT.Fill(dtKASMAT)

                    If dtKASMAT.Rows.Count = 0 Then

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Daten mit den gewünschten Suchkriterien [-->Material] gefunden")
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
                        Me.SUEIN.Focus()
                        Exit Sub

                    End If

                Catch ex As Exception

                    Dim st As New StackTrace()
                    Dim fm As New Fehlermeldung(st, ex, False)
                    Exit Sub

                Finally

                    If Not cmdDB Is Nothing Then cmdDB.Dispose()

                End Try

            ElseIf CB_GE.Checked Then

                ' suchen nach Geräten

                Dim cmdDB As New Odbc.OdbcCommand

                cmdDB.Parameters.Clear()
                Try

                    cmdDB.Connection = cnnPGMKAIBS
                    cmdDB.CommandType = CommandType.Text

                    ' Devices are searched in KASGER with GE_FIRMA and uk_ge, on column BEZ.
                    cmdDB.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND LOWER(BEZ) LIKE ? ORDER BY BEZ"

                    cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GE_FIRMA
                    cmdDB.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ge
                    cmdDB.Parameters.Add("BEZ", Odbc.OdbcType.Char).Value = "%" & suchtext.ToLower & "%"

                    cmdDB.CommandType = CommandType.Text
                    daKASGER.SelectCommand = cmdDB
                    dtKASGER = New DataTable
                    daKASGER.Fill(dtKASGER)

                    If dtKASGER.Rows.Count = 0 Then

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Daten mit den gewünschten Suchkriterien [-->Geräte] gefunden")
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
                        Me.SUEIN.Focus()
                        Exit Sub

                    End If

                Catch ex As Exception

                    Dim st As New StackTrace()
                    Dim fm As New Fehlermeldung(st, ex, False)
                    Exit Sub

                Finally

                    If Not cmdDB Is Nothing Then cmdDB.Dispose()

                End Try

            ElseIf CB_LO.Checked Then

                ' suchen nach Lohnstamm

                Dim cmdDB As New Odbc.OdbcCommand

                cmdDB.Parameters.Clear()
                Try

                    cmdDB.Connection = cnnPGMKAIBS
                    cmdDB.CommandType = CommandType.Text

                    ' Wage entries are searched in KASLON with LO_FIRMA and uk_lo, on column BEZ.
                    cmdDB.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND LOWER(BEZ) LIKE ? ORDER BY BEZ"

                    cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = LO_FIRMA
                    cmdDB.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_lo
                    cmdDB.Parameters.Add("BEZ", Odbc.OdbcType.Char).Value = "%" & suchtext.ToLower & "%"

                    cmdDB.CommandType = CommandType.Text
                    daKASLON.SelectCommand = cmdDB
                    dtKASLON = New DataTable
                    daKASLON.Fill(dtKASLON)

                    If dtKASLON.Rows.Count = 0 Then

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Daten mit den gewünschten Suchkriterien [-->Lohnstamm] gefunden")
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
                        Me.SUEIN.Focus()
                        Exit Sub

                    End If

                Catch ex As Exception

                    Dim st As New StackTrace()
                    Dim fm As New Fehlermeldung(st, ex, False)
                    Exit Sub

                Finally

                    If Not cmdDB Is Nothing Then cmdDB.Dispose()

                End Try

            End If

            ' Common display shape for all four sources. POV is the entry number, BEZ the
            ' description, ANS a preformatted value with its unit, and ART a two-letter tag of the
            ' source table (ST, MA, GE, LO).
            Dim dtDATA As New DataTable
            dtDATA.Columns.Add("POV", GetType(String))
            dtDATA.Columns.Add("BEZ", GetType(String))
            dtDATA.Columns.Add("ANS", GetType(String))
            dtDATA.Columns.Add("ART", GetType(String))
            ' The grid is unbound and its value lists are cleared, then it is bound briefly to the
            ' empty table and unbound again. It is bound for real only after dtDATA has been
            ' filled.
            Me.SUANZ.DataSource = Nothing
            Me.SUANZ.DisplayLayout.ValueLists.Clear()
            Me.SUANZ.DataSource = dtDATA
            Me.SUANZ.DataSource = Nothing
            Me.SUANZ.DisplayLayout.ValueLists.Clear()

            If CB_TL.Checked Then

                Try

                    ' Reads dtKASTL as filled by the first pass; this branch runs only when that
                    ' query returned at least one row.
                    For i As Integer = 0 To dtKASTL.Rows.Count - 1

                        Dim NeueZeile As DataRow = dtDATA.NewRow
                        NeueZeile("POV") = iBSStr(dtKASTL.Rows(i)("NUMMER")).Trim
                        NeueZeile("BEZ") = iBSStr(dtKASTL.Rows(i)("BEZ")).Trim

                        ' Cost with two decimals and grouping by the current culture. For example,
                        ' 1234.5 is shown as "1,234.50 €" or "1.234,50 €", depending on the
                        ' culture settings.
                        NeueZeile("ANS") = iBSDec(dtKASTL.Rows(i)("KOS")).ToString("###,###,##0.00") & " €"
                        NeueZeile("ART") = "ST"

                        dtDATA.Rows.Add(NeueZeile)

                    Next

                Catch ex As Exception

                    Dim st As New StackTrace()
                    Dim fm As New Fehlermeldung(st, ex, False)
                    Exit Sub

                End Try

            ElseIf CB_MA.Checked Then

                Try

                    For i As Integer = 0 To dtKASMAT.Rows.Count - 1

                        Dim NeueZeile As DataRow = dtDATA.NewRow
                        NeueZeile("POV") = iBSStr(dtKASMAT.Rows(i)("NUMMER")).Trim
                        NeueZeile("BEZ") = iBSStr(dtKASMAT.Rows(i)("KBEZ")).Trim

                        ' MEI selects a divisor for KPREIS: 1 → 10, 2 → 100, 3 → 1000, anything
                        ' else → 1. The quotient is rounded to two places away from zero. For
                        ' example, KPREIS 1.25 with MEI 1 gives 0.125, shown as "0.13 €"; KPREIS
                        ' 12.345 with MEI 2 gives 0.12345, shown as "0.12 €".
                        If iBSInt(dtKASMAT.Rows(i)("MEI")) = 1 Then
                            NeueZeile("ANS") = Math.Round(iBSDec(dtKASMAT.Rows(i)("KPREIS")) / 10, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " €"
                        ElseIf iBSInt(dtKASMAT.Rows(i)("MEI")) = 2 Then
                            NeueZeile("ANS") = Math.Round(iBSDec(dtKASMAT.Rows(i)("KPREIS")) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " €"
                        ElseIf iBSInt(dtKASMAT.Rows(i)("MEI")) = 3 Then
                            NeueZeile("ANS") = Math.Round(iBSDec(dtKASMAT.Rows(i)("KPREIS")) / 1000, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " €"
                        Else
                            NeueZeile("ANS") = Math.Round(iBSDec(dtKASMAT.Rows(i)("KPREIS")) / 1, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " €"
                        End If

                        NeueZeile("ART") = "MA"

                        dtDATA.Rows.Add(NeueZeile)

                    Next

                Catch ex As Exception

                    Dim st As New StackTrace()
                    Dim fm As New Fehlermeldung(st, ex, False)
                    Exit Sub

                End Try

            ElseIf CB_GE.Checked Then

                Try

                    For i As Integer = 0 To dtKASGER.Rows.Count - 1

                        Dim NeueZeile As DataRow = dtDATA.NewRow
                        NeueZeile("POV") = iBSStr(dtKASGER.Rows(i)("NUMMER")).Trim
                        NeueZeile("BEZ") = iBSStr(dtKASGER.Rows(i)("BEZ")).Trim

                        ' Device rows carry no value, so ANS stays an empty string.
                        NeueZeile("ANS") = ""
                        NeueZeile("ART") = "GE"

                        dtDATA.Rows.Add(NeueZeile)

                    Next

                Catch ex As Exception

                    Dim st As New StackTrace()
                    Dim fm As New Fehlermeldung(st, ex, False)
                    Exit Sub

                End Try

            ElseIf CB_LO.Checked Then

                Try

                    For i As Integer = 0 To dtKASLON.Rows.Count - 1

                        Dim NeueZeile As DataRow = dtDATA.NewRow
                        NeueZeile("POV") = iBSStr(dtKASLON.Rows(i)("NUMMER")).Trim
                        NeueZeile("BEZ") = iBSStr(dtKASLON.Rows(i)("BEZ")).Trim
                        ' Hours are shown with four decimals, so 1.5 becomes "1.5000 h".
                        NeueZeile("ANS") = iBSDec(dtKASLON.Rows(i)("STD")).ToString("###,###,##0.0000") & " h"
                        NeueZeile("ART") = "LO"

                        dtDATA.Rows.Add(NeueZeile)

                    Next

                Catch ex As Exception

                    Dim st As New StackTrace()
                    Dim fm As New Fehlermeldung(st, ex, False)
                    Exit Sub

                End Try

            End If

            ' After binding, every source panel is hidden and every box is cleared. The next
            ' search therefore needs a box checked again; otherwise it finds nothing.
            Me.SUANZ.DataSource = dtDATA
            Me.LOANZ.Hide()
            Me.CB_LO.Checked = False
            Me.MAANZ.Hide()
            Me.CB_MA.Checked = False
            Me.GEANZ.Hide()
            Me.CB_GE.Checked = False
            Me.TLANZ.Hide()
            Me.CB_TL.Checked = False

            Me.SUANZ.Show()
            Me.SUANZ.Focus()
            ' Activating the first row lets Enter or a click pick an entry without the user moving
            ' first. An empty result leaves no active row.
            If Me.SUANZ.Rows.Count > 0 Then Me.SUANZ.Rows(0).Activated = True

        End If

    End Sub

#End Region

#Region "SUANZ-Grids Key_Down"

    ''' <summary>
    ''' Handled is set for the navigation keys so the grid's own handling of them does not run as
    ''' well. Up and Left both move to the cell above, while Down and Right both move to the cell
    ''' below with different flag arguments. Enter is the only key that selects an entry.
    ''' </summary>
    Private Sub SUANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles SUANZ.KeyDown

        Select Case e.KeyValue

            Case Keys.Up

                Me.SUANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True

            Case Keys.Down

                Me.SUANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                e.Handled = True

            Case Keys.Right

                Me.SUANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                e.Handled = True

            Case Keys.Left

                Me.SUANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True

            Case Keys.PageDown

                Me.SUANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownCell, False, False)
                e.Handled = True

            Case Keys.PageUp

                Me.SUANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpCell, False, False)
                e.Handled = True

            Case Keys.Enter

                ' Without an active row there is no POV to read, so nothing is passed on.
                If Me.SUANZ.ActiveRow Is Nothing Then Exit Sub
                Dim kv As String = iBSStr(Me.SUANZ.ActiveRow.Cells("POV").Value).Trim
                L_HOLE_PV(kv)

            Case Keys.Home

            Case Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' A click normally selects the active row's entry. Right after a scroll, NichtsMachen is set,
    ''' and the click only clears the flag so that one click is ignored.
    ''' </summary>
    Private Sub SUANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles SUANZ.MouseClick

        If NichtsMachen Then

            NichtsMachen = False

        Else

            Dim kv As String = ""
            ' ActiveRow may be Nothing or lack a usable POV cell. Any exception here ends the
            ' handler silently, without calling L_HOLE_PV.
            Try

                kv = iBSStr(Me.SUANZ.ActiveRow.Cells("POV").Value).Trim

            Catch ex As Exception

                Exit Sub

            Finally

            End Try

            L_HOLE_PV(kv)

        End If

    End Sub

    ''' <summary>
    ''' Arms the one-time skip checked by SUANZ_MouseClick.
    ''' </summary>
    Private Sub SUANZ_AfterRowRegionScroll(sender As Object, e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles SUANZ.AfterRowRegionScroll

        NichtsMachen = True

    End Sub

#End Region

End Class
