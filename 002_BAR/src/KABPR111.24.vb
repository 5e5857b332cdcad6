' Loads the current user's ten project favourites into two alternative grids, and fills a status
' list and status dropdown for one company. L_HOLE_LP reads the user's KAUSERZ row, calls
' L_LESE_LP once per filled slot to get the project's display text, binds the result to both PVANZ
' and PVANZ_alt, and highlights the row of the current project. L_HOLE_ST reads KASPST through its
' own short-lived connection, adds derived KEY, BEZ and KAT columns, fills the tsc_STATUS items
' and binds DD_STATUS. DD_STATUS_InitializeLayout then hides every dropdown column except BEZ.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_HOLE_LP()
        ' Unbinding first means a failed or empty load leaves the grid without its old favourites
        ' rather than showing stale ones.
        PVANZ.DataSource = Nothing

        Dim SqlComm As New OdbcCommand
        Try
            SqlComm.Connection = cnnPGMKAIBS
            SqlComm.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
            SqlComm.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            SqlComm.CommandType = CommandType.Text
            ' The adapter keeps this command as its SelectCommand, but the command is disposed in
            ' Finally, so each call builds a fresh one.
            daKAUSERZ.SelectCommand = SqlComm

            ' Clearing before Fill stops rows from an earlier call piling up, because Fill appends
            ' to an existing table.
            dtKAUSERZ.Clear()
            daKAUSERZ.Fill(dtKAUSERZ)

        Catch ex As Exception
            ' On a read error the failure is handed to Fehlermeldung and the method returns with
            ' the grids still unbound.
            Dim ErrorProt = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If SqlComm IsNot Nothing Then SqlComm.Dispose()
        End Try

        Dim fnr As Integer = 0
        Dim pnr As String = ""
        Dim kbez As String = ""
        ' ProData has a single string column PRO that both grids show; each slot gives one row, so
        ' slot order equals row order.
        Dim ProData As New DataTable With {.TableName = "PROFAV"}
        ProData.Columns.Add("PRO", GetType(String))

        ' Only the first KAUSERZ row for the user is read; its P1 to P9 and P0 column pairs hold the
        ' ten favourite slots. A user without a row yet gets an empty list.
        If dtKAUSERZ.Rows.Count = 0 Then Exit Sub
        Dim txt As String = iBSStr(dtKAUSERZ.Rows(0).Item("DATEN")).Trim
        ' Each index maps to one column pair: index 0 to 8 read P1 to P9, index 9 reads P0. An
        ' empty slot shows its 1-based number, so index 9 shows "10". A filled slot shows company
        ' and project on one line and the description below, e.g. company 3 and project "4711"
        ' give "3/4711", a line break, then the text from L_LESE_LP.
        For itex As Integer = 0 To 9
            If itex = 0 Then
                If iBSStr(dtKAUSERZ.Rows(0).Item("P1_PROJEKT")).Trim = "" Then
                    ProData.Rows.Add({(1 + itex).ToString("00")})
                Else
                    fnr = iBSInt(dtKAUSERZ.Rows(0).Item("P1_FIRMA"))
                    pnr = iBSStr(dtKAUSERZ.Rows(0).Item("P1_PROJEKT")).Trim
                    L_LESE_LP(fnr, pnr, kbez)
                    ' A project number of "0" gives a blank cell instead of the slot number.
                    ' L_LESE_LP also skips its lookup for "0", so kbez is not used in this case.
                    If pnr = "0" Then
                        ProData.Rows.Add({""})
                    Else
                        ProData.Rows.Add({fnr & "/" & pnr & vbCrLf & kbez})
                    End If
                End If

            ElseIf itex = 1 Then
                If iBSStr(dtKAUSERZ.Rows(0).Item("P2_PROJEKT")).Trim = "" Then
                    ProData.Rows.Add({(1 + itex).ToString("00")})
                Else
                    fnr = iBSInt(dtKAUSERZ.Rows(0).Item("P2_FIRMA"))
                    pnr = iBSStr(dtKAUSERZ.Rows(0).Item("P2_PROJEKT")).Trim
                    L_LESE_LP(fnr, pnr, kbez)
                    If pnr = "0" Then
                        ProData.Rows.Add({""})
                    Else
                        ProData.Rows.Add({fnr & "/" & pnr & vbCrLf & kbez})
                    End If
                End If

            ElseIf itex = 2 Then
                If iBSStr(dtKAUSERZ.Rows(0).Item("P3_PROJEKT")).Trim = "" Then
                    ProData.Rows.Add({(1 + itex).ToString("00")})
                Else
                    fnr = iBSInt(dtKAUSERZ.Rows(0).Item("P3_FIRMA"))
                    pnr = iBSStr(dtKAUSERZ.Rows(0).Item("P3_PROJEKT")).Trim
                    L_LESE_LP(fnr, pnr, kbez)
                    If pnr = "0" Then
                        ProData.Rows.Add({""})
                    Else
                        ProData.Rows.Add({fnr & "/" & pnr & vbCrLf & kbez})
                    End If
                End If

            ElseIf itex = 3 Then
                If iBSStr(dtKAUSERZ.Rows(0).Item("P4_PROJEKT")).Trim = "" Then
                    ProData.Rows.Add({(1 + itex).ToString("00")})
                Else
                    fnr = iBSInt(dtKAUSERZ.Rows(0).Item("P4_FIRMA"))
                    pnr = iBSStr(dtKAUSERZ.Rows(0).Item("P4_PROJEKT")).Trim
                    L_LESE_LP(fnr, pnr, kbez)
                    If pnr = "0" Then
                        ProData.Rows.Add({""})
                    Else
                        ProData.Rows.Add({fnr & "/" & pnr & vbCrLf & kbez})
                    End If
                End If

            ElseIf itex = 4 Then
                If iBSStr(dtKAUSERZ.Rows(0).Item("P5_PROJEKT")).Trim = "" Then
                    ProData.Rows.Add({(1 + itex).ToString("00")})
                Else
                    fnr = iBSInt(dtKAUSERZ.Rows(0).Item("P5_FIRMA"))
                    pnr = iBSStr(dtKAUSERZ.Rows(0).Item("P5_PROJEKT")).Trim
                    L_LESE_LP(fnr, pnr, kbez)
                    If pnr = "0" Then
                        ProData.Rows.Add({""})
                    Else
                        ProData.Rows.Add({fnr & "/" & pnr & vbCrLf & kbez})
                    End If
                End If

            ElseIf itex = 5 Then
                If iBSStr(dtKAUSERZ.Rows(0).Item("P6_PROJEKT")).Trim = "" Then
                    ProData.Rows.Add({(1 + itex).ToString("00")})
                Else
                    fnr = iBSInt(dtKAUSERZ.Rows(0).Item("P6_FIRMA"))
                    pnr = iBSStr(dtKAUSERZ.Rows(0).Item("P6_PROJEKT")).Trim
                    L_LESE_LP(fnr, pnr, kbez)
                    If pnr = "0" Then
                        ProData.Rows.Add({""})
                    Else
                        ProData.Rows.Add({fnr & "/" & pnr & vbCrLf & kbez})
                    End If
                End If

            ElseIf itex = 6 Then
                If iBSStr(dtKAUSERZ.Rows(0).Item("P7_PROJEKT")).Trim = "" Then
                    ProData.Rows.Add({(1 + itex).ToString("00")})
                Else
                    fnr = iBSInt(dtKAUSERZ.Rows(0).Item("P7_FIRMA"))
                    pnr = iBSStr(dtKAUSERZ.Rows(0).Item("P7_PROJEKT")).Trim
                    L_LESE_LP(fnr, pnr, kbez)
                    If pnr = "0" Then
                        ProData.Rows.Add({""})
                    Else
                        ProData.Rows.Add({fnr & "/" & pnr & vbCrLf & kbez})
                    End If
                End If

            ElseIf itex = 7 Then
                If iBSStr(dtKAUSERZ.Rows(0).Item("P8_PROJEKT")).Trim = "" Then
                    ProData.Rows.Add({(1 + itex).ToString("00")})
                Else
                    fnr = iBSInt(dtKAUSERZ.Rows(0).Item("P8_FIRMA"))
                    pnr = iBSStr(dtKAUSERZ.Rows(0).Item("P8_PROJEKT")).Trim
                    L_LESE_LP(fnr, pnr, kbez)
                    If pnr = "0" Then
                        ProData.Rows.Add({""})
                    Else
                        ProData.Rows.Add({fnr & "/" & pnr & vbCrLf & kbez})
                    End If
                End If

            ElseIf itex = 8 Then
                If iBSStr(dtKAUSERZ.Rows(0).Item("P9_PROJEKT")).Trim = "" Then
                    ProData.Rows.Add({(1 + itex).ToString("00")})
                Else
                    fnr = iBSInt(dtKAUSERZ.Rows(0).Item("P9_FIRMA"))
                    pnr = iBSStr(dtKAUSERZ.Rows(0).Item("P9_PROJEKT")).Trim
                    L_LESE_LP(fnr, pnr, kbez)
                    If pnr = "0" Then
                        ProData.Rows.Add({""})
                    Else
                        ProData.Rows.Add({fnr & "/" & pnr & vbCrLf & kbez})
                    End If
                End If

            ElseIf itex = 9 Then
                If iBSStr(dtKAUSERZ.Rows(0).Item("P0_PROJEKT")).Trim = "" Then
                    ProData.Rows.Add({(1 + itex).ToString("00")})
                Else
                    fnr = iBSInt(dtKAUSERZ.Rows(0).Item("P0_FIRMA"))
                    pnr = iBSStr(dtKAUSERZ.Rows(0).Item("P0_PROJEKT")).Trim
                    L_LESE_LP(fnr, pnr, kbez)
                    If pnr = "0" Then
                        ProData.Rows.Add({""})
                    Else
                        ProData.Rows.Add({fnr & "/" & pnr & vbCrLf & kbez})
                    End If
                End If
            End If

        Next

        ' Both grids are bound to the same DataTable, so they always show the same favourites and
        ' only one of them is visible.
        PVANZ.DataSource = ProData
        PVANZ_alt.DataSource = ProData

        PVANZ.Show()
        ' When the alternative view is checked in the menu, PVANZ is shown and then hidden again,
        ' which leaves PVANZ_alt as the visible one.
        If tsm_PVANZ_alt.Checked Then PVANZ.Hide()

        If tsm_PVANZ_alt.Checked Then
            For ipv = 0 To PVANZ_alt.Rows.Count - 1
                Try
                    ' The match is a substring test on the whole cell text. Project "47" would
                    ' therefore also select "3/4711". An empty PROJEKT_AKT selects every row,
                    ' because IndexOf of an empty string returns 0.
                    If iBSStr(PVANZ_alt.Rows(ipv).Cells("PRO").Value).Trim.IndexOf(PROJEKT_AKT) >= 0 Then
                        PVANZ_alt.Rows(ipv).Activated = True
                        PVANZ_alt.Rows(ipv).Selected = True
                    Else
                        PVANZ_alt.Rows(ipv).Activated = False
                        PVANZ_alt.Rows(ipv).Selected = False
                    End If
                Catch ex As Exception

                End Try

            Next
        Else
            For ipv = 0 To PVANZ.Rows.Count - 1
                Try
                    If iBSStr(PVANZ.Rows(ipv).Cells("PRO").Value).Trim.IndexOf(PROJEKT_AKT) >= 0 Then
                        PVANZ.Rows(ipv).Activated = True
                        PVANZ.Rows(ipv).Selected = True
                    Else
                        PVANZ.Rows(ipv).Activated = False
                        PVANZ.Rows(ipv).Selected = False
                    End If
                Catch ex As Exception

                End Try

            Next
        End If

    End Sub

    ''' <summary>
    ''' Only _kbez is written; _fnr and _pnr are read but never changed. The result is the KUBEZ1
    ''' description, plus KUBEZ2, KUBEZ3 and KUERZEL on extra lines when the matching menu option is
    ''' checked and the field is not blank.
    ''' </summary>
    Private Sub L_LESE_LP(ByRef _fnr As Integer, ByRef _pnr As String, ByRef _kbez As String)

        ' For an empty or "0" project, no query runs and _kbez keeps whatever value the caller
        ' passed in.
        If _pnr = "" Or _pnr = "0" Then

        Else
            ' Resetting here means a read error returns an empty description rather than the
            ' previous slot's text.
            _kbez = ""
            Dim SqlComm As New OdbcCommand
            SqlComm.Parameters.Clear()
            Try
                SqlComm.Connection = cnnPGMKAIBS
                SqlComm.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                SqlComm.Parameters.Add("FIRMA", OdbcType.Int).Value = _fnr
                SqlComm.Parameters.Add("NUMMER", OdbcType.Char).Value = _pnr
                SqlComm.CommandType = CommandType.Text
                daKABPRO.SelectCommand = SqlComm
                ' A new table on each call keeps one project's row from mixing with the next.
                dtKABPRO = New DataTable
                daKABPRO.Fill(dtKABPRO)
                If dtKABPRO.Rows.Count = 0 Then
                    ' A project number that has no KABPRO row still gets a visible marker in its
                    ' favourite cell.
                    _kbez = "***Projekt fehlt"
                    Exit Sub
                End If

            Catch ex As Exception
                Dim ErrorProt = New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally
                If SqlComm IsNot Nothing Then SqlComm.Dispose()
            End Try

            ' Only the first matching row is used; the Rows.Count check above guarantees that row
            ' exists.
            _kbez = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            If tsm_PROFAV_KUBEZ2.Checked And iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim <> "" Then
                _kbez = _kbez & vbNewLine & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            End If
            If tsm_PROFAV_KUBEZ3.Checked And iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim <> "" Then
                _kbez = _kbez & vbNewLine & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            End If
            If tsm_PROFAV_KUERZEL.Checked And iBSStr(dtKABPRO.Rows(0).Item("KUERZEL")).Trim <> "" Then
                _kbez = _kbez & vbNewLine & iBSStr(dtKABPRO.Rows(0).Item("KUERZEL")).Trim
            End If
        End If

    End Sub



    ''' <summary>
    ''' DD_STATUS is hidden while its data source is replaced and shown again at the end.
    ''' </summary>
    Private Sub L_HOLE_ST()

        DD_STATUS.Hide()

        ' This method uses a new connection built from AppVar.cnnStrgKAIBS instead of cnnPGMKAIBS,
        ' and disposes it in Finally.
        Dim cnnSTAMM = New OdbcConnection With {.ConnectionString = AppVar.cnnStrgKAIBS}
        cnnSTAMM.Open()

        Dim SqlComm As New OdbcCommand
        Try
            SqlComm.Connection = cnnSTAMM
            SqlComm.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? ORDER BY BEZEICHNUNG"
            SqlComm.Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
            SqlComm.CommandType = CommandType.Text
            daKASPST.SelectCommand = SqlComm

            dtKASPST = New DataTable
            daKASPST.Fill(dtKASPST)

            ' The derived columns are added after Fill, so they start empty and are filled by the
            ' loop below.
            dtKASPST.Columns.Add("KEY", GetType(String))
            dtKASPST.Columns.Add("BEZ", GetType(String))
            dtKASPST.Columns.Add("KAT", GetType(String))

            ' The extra row has no data, so the dropdown and tsc_STATUS get an empty entry after
            ' the sorted statuses.
            dtKASPST.Rows.Add()

            For Each RowKASPST As DataRow In dtKASPST.Rows
                RowKASPST.Item("KEY") = RowKASPST.Item("STATUS")
                If iBSStr(RowKASPST.Item("BEZEICHNUNG")).Trim <> "" Then
                    ' BEZ combines the name and the status code, e.g. "Offen (10)". Rows with a
                    ' blank name keep BEZ empty.
                    RowKASPST.Item("BEZ") = iBSStr(RowKASPST.Item("BEZEICHNUNG")).Trim & " (" & iBSStr(RowKASPST.Item("STATUS")).Trim & ")"
                End If
                RowKASPST.Item("KAT") = iBSStr(RowKASPST.Item("KATEGORIE")).Trim
                tsc_STATUS.Items.Add(RowKASPST.Item("KEY") & " - " & iBSStr(RowKASPST.Item("BEZEICHNUNG")).Trim)
                ' tsc_STATUS gets the first listed status as its text only while it has no text
                ' yet.
                If tsc_STATUS.Text = "" Then tsc_STATUS.Text = RowKASPST.Item("KEY") & " - " & iBSStr(RowKASPST.Item("BEZEICHNUNG")).Trim
            Next

        Catch ex As Exception
            ' After a read error the code below still binds DD_STATUS, possibly to a partly filled
            ' table.
            Dim ErrorProt As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If SqlComm IsNot Nothing Then SqlComm.Dispose()
            cnnSTAMM.Dispose()
        End Try

        ' A non-empty StatusVorgabe takes priority over the status chosen in the loop.
        If StatusVorgabe <> "" Then tsc_STATUS.Text = StatusVorgabe

        DD_STATUS.DataSource = dtKASPST
        ' KEY is the stored value and BEZ the shown text; KEY stays usable as ValueMember even
        ' though InitializeLayout hides it.
        DD_STATUS.ValueMember = "KEY"
        DD_STATUS.DisplayMember = "BEZ"
        DD_STATUS.Show()

    End Sub

    Private Sub DD_STATUS_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_STATUS.InitializeLayout

        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)
            DD_STATUS.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_STATUS.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.ColHeadersVisible = False 'Spaltenköpfe nicht anzeigen
            For Each column As UltraGridColumn In band.Columns
                column.Header.Appearance.TextVAlign = VAlign.Middle
                column.CellAppearance.TextVAlign = VAlign.Middle
                ' Column keys are compared in lower case, so "BEZ" matches "bez". Every other
                ' column, KEY and KAT included, is hidden.
                Select Case column.Key.ToLower
                    Case "bez"
                        column.Header.Caption = "Beschreibung"
                        column.Width = 200
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.CellAppearance.ForeColor = FARBE_ANZ_V
                        column.CellAppearance.BackColor = FARBE_ANZ_H

                    Case Else
                        column.Hidden = True
                End Select
            Next

            Dim CI As Integer = -1

            ' CI counts visible positions from 0, so BEZ comes first; any further visible column
            ' would take the next value.
            CI += 1 : e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = CI

        Catch ex As Exception
            Dim ErrorProt As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

End Class
