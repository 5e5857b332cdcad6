' Searches one of four catalogue tables for entries whose description contains the typed text,
' ignoring case, and lists the hits in the grid SUANZ. Picking a row, by Enter or by mouse click,
' passes that row's POV number to L_HOLE_PV. B_SUCH_Click works in two phases: it first fills a
' per-catalogue DataTable field, then copies the fields it needs into a four-column display table.
' The flag KeineEvents is shared by the scroll handler and the click handler, so the click that
' follows a grid scroll does not load a row.
Imports EasyGL
Imports DatenGL
Imports MandantenGL
Imports SystemGL
Imports FmGL
Imports AuswertungGL
Imports ProgrammParameter_mdl
Imports System.Data.Odbc
Imports LVA9
Imports Ionic.Zip
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The checkboxes are tested in the fixed order TL, MA, GE, LO, and only the first checked one
    ''' is searched. If none is checked, no query runs and the grid is bound to an empty four-column
    ''' table.
    ''' </summary>
    Private Sub B_SUCH_Click(sender As Object, e As EventArgs) Handles B_SUCH.Click
        Dim SuBez As String = SUEIN.Value

        Dim AnzWerte As Integer
        Dim Treff As Boolean = False
        Dim Index As Integer = 0

        ' Only an exact empty string stops the search here. A whitespace-only term goes through
        ' and becomes a LIKE pattern such as "% %". The message is built as keyed entries in
        ' ASKText, with texts T0–T5 and buttons B0–B5, and is shown by ASK; DollarStatus is reset
        ' before the call.
        If SuBez = "" Then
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
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            SUEIN.Focus()
            Exit Sub
        End If

        ' The term is added to SUEIN's dropdown list only if no item has exactly the same text.
        ' The comparison is case-sensitive, so "Rohr" and "rohr" both become separate entries.
        AnzWerte = SUEIN.Items.Count - 1
        For I = 0 To AnzWerte
            If SUEIN.Items.All(I).ToString = SuBez Then
                Treff = True
                Exit For
            End If
        Next I

        If Treff = False Then
            SUEIN.Items.Add(SuBez)
        End If

        ' Each branch builds its own command, fills its own adapter and table field, and leaves
        ' the method early if nothing is found or an error occurs.
        If CB_TL.Checked Then
            Using cmdTL As New OdbcCommand
                cmdTL.Parameters.Clear()
                Try
                    cmdTL.Connection = cnnPGMKAIBS
                    cmdTL.CommandType = CommandType.Text
                    ' LOWER on the column, together with the lower-cased parameter, gives a
                    ' case-insensitive substring match. For example, "Beton" becomes "%beton%",
                    ' which matches "Stahlbeton C25". % or _ typed by the user act as wildcards.
                    ' ODBC binds ? markers by position, so the parameters must be added in the
                    ' order FIRMA, KATALOG, BEZ.
                    cmdTL.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND LOWER(BEZ) LIKE ? ORDER BY BEZ"
                    cmdTL.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
                    cmdTL.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_tl
                    cmdTL.Parameters.Add("BEZ", OdbcType.Char).Value = "%" & SuBez.ToLower & "%"
                    cmdTL.CommandType = CommandType.Text
                    daKASTL.SelectCommand = cmdTL
                    ' A fresh table on every search keeps rows from earlier searches out of the
                    ' result. The field is read again in the display phase below.
                    dtKASTL = New DataTable
                    daKASTL.Fill(dtKASTL)
                    ' With no hits the method returns before the grid is touched, so the previous
                    ' result list stays visible.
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
                        PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        ASK()
                        SUEIN.Focus()
                        Exit Sub
                    End If
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim Fehler As New Fehlermeldung(st, ex, False, "")
                    Exit Sub
                End Try
            End Using
        ElseIf CB_MA.Checked Then
            Using cmdKAS As New OdbcCommand
                cmdKAS.Parameters.Clear()
                Try
                    cmdKAS.Connection = cnnPGMKAIBS
                    cmdKAS.CommandType = CommandType.Text
                    ' The material table keeps its description in KBEZ rather than BEZ, both for
                    ' the filter and for the sort order.
                    cmdKAS.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND LOWER(KBEZ) LIKE ? ORDER BY KBEZ"
                    cmdKAS.Parameters.Add("FIRMA", OdbcType.Int).Value = MA_FIRMA
                    cmdKAS.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_ma
                    cmdKAS.Parameters.Add("KBEZ", OdbcType.Char).Value = "%" & SuBez.ToLower & "%"
                    cmdKAS.CommandType = CommandType.Text
                    daKASMAT.SelectCommand = cmdKAS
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
                        PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        ASK()
                        SUEIN.Focus()
                        Exit Sub
                    End If
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim Fehler As New Fehlermeldung(st, ex, False, "")
                    Exit Sub
                End Try
            End Using
        ElseIf CB_GE.Checked Then
            Using cmdKAS As New OdbcCommand
                cmdKAS.Parameters.Clear()
                Try
                    cmdKAS.Connection = cnnPGMKAIBS
                    cmdKAS.CommandType = CommandType.Text
                    ' Devices are filtered and sorted on BEZ, with firm GE_FIRMA and catalogue
                    ' uk_ge.
                    cmdKAS.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND LOWER(BEZ) LIKE ? ORDER BY BEZ"
                    cmdKAS.Parameters.Add("FIRMA", OdbcType.Int).Value = GE_FIRMA
                    cmdKAS.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_ge
                    cmdKAS.Parameters.Add("BEZ", OdbcType.Char).Value = "%" & SuBez.ToLower & "%"
                    cmdKAS.CommandType = CommandType.Text
                    daKASGER.SelectCommand = cmdKAS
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
                        PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        ASK()
                        SUEIN.Focus()
                        Exit Sub
                    End If
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim Fehler As New Fehlermeldung(st, ex, False, "")
                    Exit Sub
                End Try
            End Using
        ElseIf CB_LO.Checked Then
            Using cmdKAS As New OdbcCommand
                cmdKAS.Parameters.Clear()
                Try
                    cmdKAS.Connection = cnnPGMKAIBS
                    cmdKAS.CommandType = CommandType.Text
                    ' Wage entries use firm LO_FIRMA and catalogue uk_lo.
                    cmdKAS.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND LOWER(BEZ) LIKE ? ORDER BY BEZ"
                    cmdKAS.Parameters.Add("FIRMA", OdbcType.Int).Value = LO_FIRMA
                    cmdKAS.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_lo
                    cmdKAS.Parameters.Add("BEZ", OdbcType.Char).Value = "%" & SuBez.ToLower & "%"
                    cmdKAS.CommandType = CommandType.Text
                    daKASLON.SelectCommand = cmdKAS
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
                        PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        ASK()
                        SUEIN.Focus()
                        Exit Sub
                    End If
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim Fehler As New Fehlermeldung(st, ex, False, "")
                    Exit Sub
                End Try
            End Using
        End If

        ' Display table: POV holds the entry number, BEZ the description, ANS the formatted amount
        ' text, and ART a two-letter code of the source catalogue (ST, MA, GE, LO).
        Dim dtANZ As New DataTable
        dtANZ.Columns.Add("POV", GetType(String))
        dtANZ.Columns.Add("BEZ", GetType(String))
        dtANZ.Columns.Add("ANS", GetType(String))
        dtANZ.Columns.Add("ART", GetType(String))

        ' The grid ends this sequence unbound and with its value lists cleared. It is bound to the
        ' filled table only at the end, so if a conversion below fails and exits, the grid stays
        ' empty.
        SUANZ.DataSource = Nothing
        SUANZ.DisplayLayout.ValueLists.Clear()
        SUANZ.DataSource = dtANZ
        SUANZ.DataSource = Nothing
        SUANZ.DisplayLayout.ValueLists.Clear()

        If CB_TL.Checked Then
            Try
                For ix = 0 To dtKASTL.Rows.Count - 1
                    Dim dr = dtANZ.NewRow
                    dr.Item("POV") = iBSStr(dtKASTL.Rows(ix).Item("NUMMER")).Trim
                    dr.Item("BEZ") = iBSStr(dtKASTL.Rows(ix).Item("BEZ")).Trim
                    ' The cost is shown with two decimals and thousands grouping, followed by "
                    ' €". Under a German culture, 1234.5 becomes "1.234,50 €"; the separators
                    ' follow the current culture.
                    dr.Item("ANS") = iBSDec(dtKASTL.Rows(ix).Item("KOS")).ToString("###,###,##0.00") & " €"
                    dr.Item("ART") = "ST"
                    dtANZ.Rows.Add(dr)
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        ElseIf CB_MA.Checked Then
            Try
                For ix = 0 To dtKASMAT.Rows.Count - 1
                    Dim dr = dtANZ.NewRow
                    dr.Item("POV") = iBSStr(dtKASMAT.Rows(ix).Item("NUMMER")).Trim
                    dr.Item("BEZ") = iBSStr(dtKASMAT.Rows(ix).Item("KBEZ")).Trim
                    ' MEI scales the stored price down to a single unit: 1 divides by 10, 2 by
                    ' 100, 3 by 1000, and any other value by 1. The result is rounded to two
                    ' decimals away from zero. Examples: KPREIS 45 with MEI 3 gives 0.045, shown
                    ' as 0.05; KPREIS 12.345 with MEI 2 gives 0.12.
                    If iBSInt(dtKASMAT.Rows(ix).Item("MEI")) = 1 Then   ' Preis je 10 Einheiten
                        dr.Item("ANS") = Math.Round(iBSDec(dtKASMAT.Rows(ix).Item("KPREIS")) / 10, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " €"
                    ElseIf iBSInt(dtKASMAT.Rows(ix).Item("MEI")) = 2 Then   ' Preis je 100 Einheiten
                        dr.Item("ANS") = Math.Round(iBSDec(dtKASMAT.Rows(ix).Item("KPREIS")) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " €"
                    ElseIf iBSInt(dtKASMAT.Rows(ix).Item("MEI")) = 3 Then   ' Preis je 1000 Einheiten
                        dr.Item("ANS") = Math.Round(iBSDec(dtKASMAT.Rows(ix).Item("KPREIS")) / 1000, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " €"
                    Else
                        dr.Item("ANS") = Math.Round(iBSDec(dtKASMAT.Rows(ix).Item("KPREIS")) / 1, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " €"
                    End If
                    dr.Item("ART") = "MA"
                    dtANZ.Rows.Add(dr)
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        ElseIf CB_GE.Checked Then
            Try
                For ix = 0 To dtKASGER.Rows.Count - 1
                    Dim dr = dtANZ.NewRow
                    dr.Item("POV") = iBSStr(dtKASGER.Rows(ix).Item("NUMMER")).Trim
                    dr.Item("BEZ") = iBSStr(dtKASGER.Rows(ix).Item("BEZ")).Trim
                    ' Device entries carry no amount, so ANS stays empty.
                    dr.Item("ANS") = ""
                    dr.Item("ART") = "GE"
                    dtANZ.Rows.Add(dr)
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        ElseIf CB_LO.Checked Then
            Try
                For ix = 0 To dtKASLON.Rows.Count - 1
                    Dim dr = dtANZ.NewRow
                    dr.Item("POV") = iBSStr(dtKASLON.Rows(ix).Item("NUMMER")).Trim
                    dr.Item("BEZ") = iBSStr(dtKASLON.Rows(ix).Item("BEZ")).Trim
                    ' Hours are shown with four decimals and an " h" suffix. For example, 1.5
                    ' becomes "1,5000 h" under a German culture.
                    dr.Item("ANS") = iBSDec(dtKASLON.Rows(ix).Item("STD")).ToString("###,###,##0.0000") & " h"
                    dr.Item("ART") = "LO"
                    dtANZ.Rows.Add(dr)
                Next
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If

        ' Focus moves to the grid so that the arrow keys and Enter act on the results straight
        ' away.
        SUANZ.DataSource = dtANZ
        SUANZ.Show()
        SUANZ.Focus()
    End Sub

    ''' <summary>
    ''' Up and Left move to the previous row, Down and Right to the next, and PageDown moves a page.
    ''' Each of these is marked handled, so the grid's own key handling is skipped. Enter loads the
    ''' active row but is not marked handled. End and Home are listed without any action, so the
    ''' grid's default behaviour still applies to them.
    ''' </summary>
    Private Sub SUANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles SUANZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                SUANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRow, False, False)
                e.Handled = True
            Case Keys.Down
                SUANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, True, True)
                e.Handled = True
            Case Keys.Right
                SUANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, True, True)
                e.Handled = True
            Case Keys.Left
                SUANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRow, False, False)
                e.Handled = True
            Case Keys.PageDown
                SUANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case Keys.Enter
                ' Without an active row, for example when the result list is empty, Enter does
                ' nothing.
                If SUANZ.ActiveRow IsNot Nothing Then
                    Dim pov As String = iBSStr(SUANZ.ActiveRow.Cells("POV").Value).Trim
                    L_HOLE_PV(pov)
                End If
            Case Keys.End
            Case Keys.Home
        End Select
    End Sub

    ''' <summary>
    ''' The first click after a scroll of the grid is consumed and the flag is reset. Only a later
    ''' click loads the active row.
    ''' </summary>
    Private Sub SUANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles SUANZ.MouseClick
        If KeineEvents = True Then
            KeineEvents = False
            Exit Sub
        End If

        Dim pov As String = ""
        ' If there is no active row, the property access throws. The exception is swallowed and
        ' nothing is loaded.
        Try
            pov = iBSStr(SUANZ.ActiveRow.Cells("POV").Value).Trim
        Catch ex As Exception
            Exit Sub
        End Try
        L_HOLE_PV(pov)
    End Sub

    ''' <summary>
    ''' Set on every row-region scroll and cleared by the next mouse click. The next click on the
    ''' grid is therefore ignored once.
    ''' </summary>
    Private Sub SUANZ_AfterRowRegionScroll(sender As Object, e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles SUANZ.AfterRowRegionScroll
        KeineEvents = True
    End Sub
End Class
