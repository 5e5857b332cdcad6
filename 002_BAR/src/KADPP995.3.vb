' Part of form KADPP995 with key-existence lookups and two material checks. Each L_KAB* routine
' and L_KASGEW queries one table for an integer key over the shared connection cnnPGMKAIBS. It
' leaves the rows in the form's matching data table and signals through DollarStatus, which it
' resets first, so callers must read it straight after the call. L_WG and L_MAKA, started from
' their buttons, load every KASMAT row of MA_FIRMA and ask the user to confirm via ASK. They then
' look up each non-empty WG code in KASGEW with type W and collect misses into dtPROTO, shown in
' PPANZ. Progress runs through L_PB_ANZ and UPB, with the status line updated per material.
Imports GL.GLModule
Imports GL.UFModule

Partial Class KADPP995
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Leaves DollarStatus at 0 when KABBIE has at least one row whose BIETER equals _ident, and
    ''' sets -1 when it has none or the read throws. For example, _ident 4711 with a matching row
    ''' gives 0 and dtKABBIE holding that row. The reset comes first so a -1 from an earlier lookup
    ''' cannot leak into this result.
    ''' </summary>
    Sub L_KABBIE(ByVal _ident As Integer)
        DollarStatus = 0
        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT BIETER FROM KABBIE WHERE BIETER = ?"
            ' ODBC binds '?' placeholders by position, so what counts is the order parameters are
            ' added, not their names.
            cmd.Parameters.Add("BIETER", Odbc.OdbcType.Int).Value = _ident
            cmd.CommandType = CommandType.Text
            ' Adapter and table are form fields; a fresh DataTable each call keeps rows of a
            ' previous key out, and callers can read dtKABBIE afterwards.
            daKABBIE.SelectCommand = cmd
            dtKABBIE = New DataTable
            ' Fill opens cnnPGMKAIBS itself if it is closed and returns it to its prior state.
            daKABBIE.Fill(dtKABBIE)
        Catch ex As Exception
            DollarStatus = -1
            ' Finally still runs after this Return, disposing the command, and the row-count test
            ' below is skipped.
            Return
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        ' A missing key shows up as an empty result, not as an exception.
        If dtKABBIE.Rows.Count > 0 Then
        Else
            DollarStatus = -1
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as L_KABBIE for column SUB of KABGOZ: 0 on a hit, -1 on no row or a failed
    ''' read.
    ''' </summary>
    Sub L_KABGOZ(ByVal _ident As Integer)
        DollarStatus = 0
        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT SUB FROM KABGOZ WHERE SUB = ?"
            cmd.Parameters.Add("SUB", Odbc.OdbcType.Int).Value = _ident
            cmd.CommandType = CommandType.Text
            daKABGOZ.SelectCommand = cmd
            ' Replaced on every call, so dtKABGOZ never mixes rows of two keys.
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)
        Catch ex As Exception
            DollarStatus = -1
            Return
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        If dtKABGOZ.Rows.Count > 0 Then
        Else
            DollarStatus = -1
        End If

    End Sub

    ''' <summary>
    ''' Same existence test for column AG of KABKTR, result in DollarStatus and rows in dtKABKTR.
    ''' </summary>
    Sub L_KABKTR(ByVal _ident As Integer)
        DollarStatus = 0
        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT AG FROM KABKTR WHERE AG = ?"
            cmd.Parameters.Add("AG", Odbc.OdbcType.Int).Value = _ident
            cmd.CommandType = CommandType.Text
            daKABKTR.SelectCommand = cmd
            dtKABKTR = New DataTable
            daKABKTR.Fill(dtKABKTR)
        Catch ex As Exception
            DollarStatus = -1
            Return
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        If dtKABKTR.Rows.Count > 0 Then
        Else
            DollarStatus = -1
        End If

    End Sub

    ''' <summary>
    ''' Same existence test for column LIEFERANT of KABLIE.
    ''' </summary>
    Sub L_KABLIE(ByVal _ident As Integer)
        DollarStatus = 0
        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT LIEFERANT FROM KABLIE WHERE LIEFERANT = ?"
            cmd.Parameters.Add("LIEFERANT", Odbc.OdbcType.Int).Value = _ident
            cmd.CommandType = CommandType.Text
            daKABLIE.SelectCommand = cmd
            dtKABLIE = New DataTable
            daKABLIE.Fill(dtKABLIE)
        Catch ex As Exception
            DollarStatus = -1
            Return
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        If dtKABLIE.Rows.Count > 0 Then
        Else
            DollarStatus = -1
        End If

    End Sub

    ''' <summary>
    ''' Same existence test for column ADRESSE of KABPRI.
    ''' </summary>
    Sub L_KABPRI(ByVal _ident As Integer)
        DollarStatus = 0
        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT ADRESSE FROM KABPRI WHERE ADRESSE = ?"
            cmd.Parameters.Add("ADRESSE", Odbc.OdbcType.Int).Value = _ident
            cmd.CommandType = CommandType.Text
            daKABPRI.SelectCommand = cmd
            dtKABPRI = New DataTable
            daKABPRI.Fill(dtKABPRI)
        Catch ex As Exception
            DollarStatus = -1
            Return
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        If dtKABPRI.Rows.Count > 0 Then
        Else
            DollarStatus = -1
        End If

    End Sub

    ''' <summary>
    ''' Existence test on column KUNDE of KABRAB, returning 0 on a hit and -1 when no row matches.
    ''' </summary>
    Sub L_KABRAB(ByVal _ident As Integer)
        DollarStatus = 0
        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT KUNDE FROM KABRAB WHERE KUNDE = ?"
            ' Only the position of this parameter matters for the single '?', not its name.
            cmd.Parameters.Add("ADRESSE", Odbc.OdbcType.Int).Value = _ident
            cmd.CommandType = CommandType.Text
            daKABRAB.SelectCommand = cmd
            dtKABRAB = New DataTable
            daKABRAB.Fill(dtKABRAB)
        Catch ex As Exception
            ' A failed read here is reported through GL.Fehlermeldung instead of DollarStatus,
            ' which keeps the 0 set on entry.
            Dim NA As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        If dtKABRAB.Rows.Count > 0 Then
        Else
            DollarStatus = -1
        End If

    End Sub

    ''' <summary>
    ''' Hits KASGEW rows where _ident appears in any of SUB01 to SUB05. For example, _ident 12
    ''' matches a row with SUB03 = 12 even when the other four differ, leaving DollarStatus 0.
    ''' </summary>
    Sub L_KASGEW(ByVal _ident As Integer)
        DollarStatus = 0
        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT SUB01, SUB02, SUB03, SUB04, SUB05 FROM KASGEW WHERE SUB01 = ? OR SUB02 = ? OR SUB03 = ? OR SUB04 = ? OR SUB05 = ?"
            ' Five placeholders need five positional parameters, all carrying the same value;
            ' dropping one would leave a '?' unbound.
            cmd.Parameters.Add("SUB01", Odbc.OdbcType.Int).Value = _ident
            cmd.Parameters.Add("SUB02", Odbc.OdbcType.Int).Value = _ident
            cmd.Parameters.Add("SUB03", Odbc.OdbcType.Int).Value = _ident
            cmd.Parameters.Add("SUB04", Odbc.OdbcType.Int).Value = _ident
            cmd.Parameters.Add("SUB05", Odbc.OdbcType.Int).Value = _ident
            cmd.CommandType = CommandType.Text
            daKASGEW.SelectCommand = cmd
            dtKASGEW = New DataTable
            daKASGEW.Fill(dtKASGEW)
        Catch ex As Exception
            ' Errors are shown via GL.Fehlermeldung; DollarStatus stays 0 from entry in that case.
            Dim NA As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        If dtKASGEW.Rows.Count > 0 Then
        Else
            DollarStatus = -1
        End If

    End Sub

    Private Sub B_WG_Click(sender As Object, e As EventArgs) Handles B_WG.Click
        L_WG()
    End Sub

    ''' <summary>
    ''' Checks every material of the current company for a WG code missing from KASGEW and lists
    ''' each miss in the protocol grid.
    ''' </summary>
    Private Sub L_WG()

        ' Set before anything can fail, so PrüfArt reads "WG" even when this run is aborted.
        PrüfArt = "WG"

        iBS_SetStatusText("Einlesen Material aktiv...")
        ' The whole check runs on the UI thread, so Refresh forces the status text to paint before
        ' the blocking read.
        Refresh()
        Cursor.Current = Cursors.WaitCursor

        Dim CMD As New Odbc.OdbcCommand

        Try
            CMD.Parameters.Clear()
            CMD.Connection = cnnPGMKAIBS
            ' Sorting by NUMMER makes progress and protocol rows follow material number order.
            CMD.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? ORDER BY NUMMER"
            CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
            CMD.CommandType = CommandType.Text
            daKASMAT.SelectCommand = CMD
            dtKASMAT = New DataTable
            daKASMAT.Fill(dtKASMAT)
        Catch ex As Exception
            Dim NA As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' On a load failure the error is shown and the check ends before any dialog, progress
            ' bar or protocol table is set up.
            Exit Sub
        Finally
            If Not CMD Is Nothing Then
                CMD.Dispose()
            End If
        End Try

        ' ASKText is rebuilt from empty so items of an earlier dialog cannot carry over; unused
        ' text lines and button captions are set to empty explicitly.
        ASKText = ""
        PutItemID(ASKText, "T0", "Prüfen der '" & dtKASMAT.Rows.Count & "' vorhandenen Materialdaten")
        PutItemID(ASKText, "T1", "auf vorhandene Warengruppen")

        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "!")
        ' Reset so the value tested after ASK comes from this dialog and not from an earlier
        ' lookup.
        DollarStatus = 0
        ASK()
        ' Leaving here happens before the progress bar and protocol table are touched, so only the
        ' status text needs clearing.
        If DollarStatus > 1 Then
            iBS_SetStatusText("")
            Refresh()
            Exit Sub
        End If
        ' One progress step per material row, matching the single UPB.PerformStep in each loop
        ' pass.
        L_PB_ANZ("EIN", dtKASMAT.Rows.Count)
        Cursor.Current = Cursors.WaitCursor
        'Protokolltabelle laden
        dtPROTO = New DataTable("PROTO")
        ' MAR starts False and KEY stays empty for every row written below; KOM is not filled by
        ' this check.
        dtPROTO.Columns.Add("MAR", GetType(Boolean))
        dtPROTO.Columns.Add("BEZ", GetType(String))
        dtPROTO.Columns.Add("TYP", GetType(String))
        dtPROTO.Columns.Add("KEY", GetType(String))
        dtPROTO.Columns.Add("KOM", GetType(String))

        ' Counts protocol rows, i.e. materials whose WG code was not found.
        AnzFeh = 0
        For A = 0 To dtKASMAT.Rows.Count - 1
            UPB.PerformStep()
            iBS_SetStatusText(iBSStr(dtKASMAT.Rows(A).Item("NUMMER")).Trim & " · " & iBSStr(dtKASMAT.Rows(A).Item("KBEZ")).Trim)
            Refresh()

            ' Materials without a WG have nothing to check but have already advanced the progress
            ' bar.
            If iBSStr(dtKASMAT.Rows(A).Item("WG")).Trim = "" Then Continue For

            ' A new command per row, since the previous one was disposed in Finally.
            CMD = New Odbc.OdbcCommand
            Try
                CMD.Parameters.Clear()
                CMD.Connection = cnnPGMKAIBS
                CMD.CommandText = "SELECT NUMMER FROM KASGEW WHERE TYP = ? AND NUMMER = ?"

                ' TYP 'W' limits the match to KASGEW entries of that type; the trimmed WG text
                ' goes into the Int parameter.
                CMD.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "W"
                CMD.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSStr(dtKASMAT.Rows(A).Item("WG")).Trim

                CMD.CommandType = CommandType.Text
                daKASGEW.SelectCommand = CMD
                ' dtKASGEW is the same form field L_KASGEW fills, so after this loop it holds only
                ' the last material's lookup.
                dtKASGEW = New DataTable
                daKASGEW.Fill(dtKASGEW)
            Catch ex As Exception
                ' In this check a failed lookup shows a message naming WG and material, then moves
                ' on to the next row without counting it in AnzFeh.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Lesen der Warengruppe '" & iBSStr(dtKASMAT.Rows(A).Item("WG")).Trim & "' bei Material Nummer '" & iBSStr(dtKASMAT.Rows(A).Item("NUMMER")).Trim & "'.")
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
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                Continue For
            Finally
                If Not CMD Is Nothing Then
                    CMD.Dispose()
                End If
            End Try

            ' No KASGEW row means the code is unknown. For example, a material with WG 15 and no
            ' row with TYP W and NUMMER 15 adds one protocol line and raises AnzFeh by 1.
            If dtKASGEW.Rows.Count = 0 Then

                drPROTO = dtPROTO.NewRow
                drPROTO.Item("MAR") = False
                drPROTO.Item("BEZ") = "Fehlende Warengruppe [=" & iBSStr(dtKASMAT.Rows(A).Item("WG")).Trim & "] bei Materialnummer : " & iBSStr(dtKASMAT.Rows(A).Item("NUMMER")).Trim & " im Katalog: " & iBSStr(dtKASMAT.Rows(A).Item("KATALOG")).Trim
                drPROTO.Item("TYP") = "KASMAT"
                drPROTO.Item("KEY") = ""
                dtPROTO.Rows.Add(drPROTO)

                AnzFeh = AnzFeh + 1
                Continue For
            End If
        Next

        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)
        iBS_SetStatusText("")
        Refresh()
        ' Bound only after the loop, so the grid shows the complete protocol, or an empty table
        ' when nothing was missing.
        PPANZ.DataSource = dtPROTO

        ASKText = ""
        ' Reports AnzFeh, which equals the number of rows just bound to PPANZ.
        PutItemID(ASKText, "T0", "Es wurden '" & AnzFeh & "' fehlende Warengruppen gefunden!")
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
        PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
        ASK()

    End Sub

    Private Sub B_MAKA_Click(sender As Object, e As EventArgs) Handles B_MAKA.Click
        L_MAKA()
    End Sub

    ''' <summary>
    ''' Runs the same load, confirmation and per-material KASGEW lookup as L_WG under PrüfArt
    ''' "MAKA", writing the same kind of protocol rows.
    ''' </summary>
    Private Sub L_MAKA()

        PrüfArt = "MAKA"

        iBS_SetStatusText("Einlesen Material aktiv...")
        Refresh()
        Cursor.Current = Cursors.WaitCursor

        Dim CMD As New Odbc.OdbcCommand

        Try
            CMD.Parameters.Clear()
            CMD.Connection = cnnPGMKAIBS
            CMD.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? ORDER BY NUMMER"
            CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
            CMD.CommandType = CommandType.Text
            daKASMAT.SelectCommand = CMD
            dtKASMAT = New DataTable
            daKASMAT.Fill(dtKASMAT)
        Catch ex As Exception
            Dim NA As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not CMD Is Nothing Then
                CMD.Dispose()
            End If
        End Try

        ASKText = ""
        PutItemID(ASKText, "T0", "Prüfen der '" & dtKASMAT.Rows.Count & "' vorhandenen Materialdaten")
        PutItemID(ASKText, "T1", "auf vorhandene Kostenarten.")

        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
        ASK()
        ' As in L_WG, leaving before the progress bar starts means only the status text is reset.
        If DollarStatus > 1 Then
            iBS_SetStatusText("")
            Refresh()
            Exit Sub
        End If
        L_PB_ANZ("EIN", dtKASMAT.Rows.Count)
        Cursor.Current = Cursors.WaitCursor
        'Protokolltabelle laden
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("MAR", GetType(Boolean))
        dtPROTO.Columns.Add("BEZ", GetType(String))
        dtPROTO.Columns.Add("TYP", GetType(String))
        dtPROTO.Columns.Add("KEY", GetType(String))
        dtPROTO.Columns.Add("KOM", GetType(String))

        AnzFeh = 0
        For A = 0 To dtKASMAT.Rows.Count - 1
            UPB.PerformStep()
            iBS_SetStatusText(iBSStr(dtKASMAT.Rows(A).Item("NUMMER")).Trim & " · " & iBSStr(dtKASMAT.Rows(A).Item("KBEZ")).Trim)
            Refresh()

            ' Rows with empty WG are skipped exactly as in L_WG.
            If iBSStr(dtKASMAT.Rows(A).Item("WG")).Trim = "" Then Continue For

            CMD = New Odbc.OdbcCommand
            Try
                CMD.Parameters.Clear()
                CMD.Connection = cnnPGMKAIBS
                CMD.CommandText = "SELECT NUMMER FROM KASGEW WHERE TYP = ? AND NUMMER = ?"
                CMD.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "W"

                CMD.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSStr(dtKASMAT.Rows(A).Item("WG")).Trim

                CMD.CommandType = CommandType.Text
                daKASGEW.SelectCommand = CMD
                dtKASGEW = New DataTable
                daKASGEW.Fill(dtKASGEW)
            Catch ex As Exception
                ' Unlike L_WG, one failed lookup ends the whole check after restoring cursor,
                ' progress bar and status text. dtPROTO is then not bound, so PPANZ keeps whatever
                ' it showed before.
                Dim NA As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Cursor.Current = Cursors.Arrow
                L_PB_ANZ("AUS", 0)
                iBS_SetStatusText("")
                Refresh()
                Exit Sub
            Finally
                If Not CMD Is Nothing Then
                    CMD.Dispose()
                End If
            End Try

            ' Same miss rule as in L_WG: an empty result adds a KASMAT protocol row and raises
            ' AnzFeh.
            If dtKASGEW.Rows.Count = 0 Then

                drPROTO = dtPROTO.NewRow
                drPROTO.Item("MAR") = False
                drPROTO.Item("BEZ") = "Fehlende Warengruppe [=" & iBSStr(dtKASMAT.Rows(A).Item("WG")).Trim & "] bei Materialnummer : " & iBSStr(dtKASMAT.Rows(A).Item("NUMMER")).Trim & " im Katalog: " & iBSStr(dtKASMAT.Rows(A).Item("KATALOG")).Trim
                drPROTO.Item("TYP") = "KASMAT"
                drPROTO.Item("KEY") = ""
                dtPROTO.Rows.Add(drPROTO)

                AnzFeh = AnzFeh + 1
                Continue For
            End If
        Next

        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)
        iBS_SetStatusText("")
        Refresh()
        ' Reached only when every lookup succeeded, because a failure above leaves the routine
        ' early.
        PPANZ.DataSource = dtPROTO

        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & AnzFeh & "' fehlende Warengruppen gefunden!")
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
        PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
        ASK()

    End Sub

End Class
