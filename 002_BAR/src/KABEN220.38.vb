' Loads material records from the KASMAT table over the ODBC connection cnnPGMKAIBS and binds them
' to the MAANZ grid in one of two shapes. L_MA_GRU builds a two-table DataSet: groups (from KASGEW
' lookups plus a catch-all "0" group) and items, linked by a DataRelation on GNR so items hang
' under their group. L_MA_EIN instead adds display columns to the flat KASMAT result and binds
' that table directly. Both derive a display price from KPREIS, the MEI divisor and the RAB_DM /
' RAB_PRO discounts, step the UPB progress bar between L_PB_ANZ("EIN") and L_PB_ANZ("AUS"), and
' pass exceptions to Fehlermeldung.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports GL
Imports GL.UFModule
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm
    Private Const leer As String = ""

#Region "Grid-Verwaltung"

    ''' <summary>
    ''' Grouped load: MAANZ is bound only at the very end, so each early Exit Sub (no groups, no
    ''' materials, any exception) leaves the grid without the new data.
    ''' </summary>
    Private Sub L_MA_GRU()

        iBS_SetStatusText("Einlesen Material aktiv...")
        Me.Refresh()

        ' Set before any query, so it stays True even when the method returns early.
        magru = True
        Dim ds As DataSet = New DataSet
        Dim gnrvok As Boolean = False

        ' GRU holds one row per group key GNR with its display text; TL rows carry the same GNR so
        ' they can be attached to their group later.
        Dim dtGRU As DataTable = New DataTable
        With dtGRU
            .TableName = "GRU"
            .Columns.Add("GNR", System.Type.GetType("System.String"))
            .Columns.Add("BEZ", System.Type.GetType("System.String"))
        End With
        ds.Tables.Add(dtGRU)

        Dim dtTL As DataTable = New DataTable
        With dtTL
            .TableName = "TL"
            .Columns.Add("GNR", System.Type.GetType("System.String"))
            .Columns.Add("TNR", System.Type.GetType("System.String"))
            .Columns.Add("BEZ", System.Type.GetType("System.String"))
            .Columns.Add("PRE", System.Type.GetType("System.String"))
            .Columns.Add("DIM", System.Type.GetType("System.String"))
            .Columns.Add("VOM", System.Type.GetType("System.String"))
        End With
        ds.Tables.Add(dtTL)

        Dim olecmd As System.Data.Odbc.OdbcCommand = New System.Data.Odbc.OdbcCommand

        olecmd.Parameters.Clear()

        Try

            olecmd.Connection = cnnPGMKAIBS

            ' Reads the type "W" group rows whose NUMMER is greater than "0"; the parameter is
            ' bound as a character value.
            olecmd.CommandText = "SELECT * FROM KASGEW " & _
                                 "WHERE FIRMA = ? AND TYP = ?  AND NUMMER > ? " & _
                                 "ORDER BY NUMMER"

            ' ODBC binds "?" markers by position, so these Add calls must stay in the same order
            ' as the markers in the SQL text.
            olecmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GW_FIRMA
            olecmd.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "W"
            olecmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"

            olecmd.CommandType = CommandType.Text

            Me.daKASGEW.SelectCommand = olecmd

            ' A fresh table per call keeps rows of an earlier load out of this one.
            dtKASGEW = New DataTable
            Me.dtKASGEW.Clear()
            Me.daKASGEW.Fill(dtKASGEW)

            ' Without any group rows, the user gets a message, mazae is reset, the grid is hidden
            ' and no materials are read.
            If dtKASGEW.Rows.Count = 0 Then
                ' The ASK dialog is described by ID/value pairs in ASKText; only T0 (the text) and
                ' B0 (the single OK button) carry text here.
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Warengruppen vorhanden!")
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
                mazae = 0
                MAANZ.Hide()
                Exit Sub
            End If

        Catch ex As Exception
            ' Errors are passed to Fehlermeldung with the current stack trace, and the method
            ' returns with the grid unchanged.
            Dim ST As New System.Diagnostics.StackTrace()
            Dim BM As String = ""
            Dim FM As New Fehlermeldung(ST, ex, False, BM)
            Exit Sub

        Finally

            ' Finally runs on the early Exit Sub paths too, so the command is always disposed.
            If Not olecmd Is Nothing Then
                olecmd.Dispose()
                olecmd = Nothing
            End If
        End Try

        'Nullgruppe anlegen
        dtGRU.Rows.Add("0", "Ohne Warengruppe")

        ' All materials of firm MA_FIRMA and catalog uk_ma, sorted by WG first so the rows of one
        ' group come together.
        Dim olecmd1 As System.Data.Odbc.OdbcCommand = New System.Data.Odbc.OdbcCommand

        olecmd1.Parameters.Clear()

        Try

            olecmd1.Connection = cnnPGMKAIBS

            olecmd1.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ?" & _
                                  " ORDER BY WG ASC, NUMMER ASC"

            olecmd1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
            olecmd1.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
            olecmd1.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"

            olecmd1.CommandType = CommandType.Text

            Me.daKASMAT_ALL.SelectCommand = olecmd1

            Me.dtKASMAT_ALL = New DataTable
            Me.dtKASMAT_ALL.Clear()

            Me.daKASMAT_ALL.Fill(dtKASMAT_ALL)

            ' Empty catalog: no message here, the grid is just hidden; the "0" group row already
            ' added is never bound.
            If dtKASMAT_ALL.Rows.Count = 0 Then
                mazae = 0

                MAANZ.Hide()

                Exit Sub
            End If

            ' The row count sizes the progress bar, which is stepped once per row below.
            mazae = dtKASMAT_ALL.Rows.Count

            L_PB_ANZ("EIN", mazae)

            Dim Res As Integer
            Dim I As Integer

            Dim gnr As String = ""
            Dim tnr As String = leer
            Dim bez As String = leer
            Dim pre As String = leer
            Dim dim1 As String = leer
            Dim vom As String = leer

            For I = 0 To dtKASMAT_ALL.Rows.Count - 1

                UPB.PerformStep()

                ' Status text is refreshed every 100 rows (I = 100, 200, ...); Refresh repaints
                ' the form while this loop keeps it busy.
                Res = I Mod 100

                If Res = 0 And I > 0 Then
                    iBS_SetStatusText("Einlesen Material ['" & I & "' von'" & mazae & "'] aktiv...")
                    Me.Refresh()
                End If

                gnr = iBSStr(dtKASMAT_ALL.Rows(I).Item("WG")).Trim
                tnr = iBSStr(dtKASMAT_ALL.Rows(I).Item("NUMMER")).Trim
                bez = iBSStr(dtKASMAT_ALL.Rows(I).Item("KBEZ")).Trim
                dim1 = iBSStr(dtKASMAT_ALL.Rows(I).Item("ME")).Trim
                ' Short-date pattern "d" of the current culture.
                vom = iBSDate(dtKASMAT_ALL.Rows(I).Item("KPREIS_VOM")).ToString("d")
                ' MEI picks the price unit: 1 divides KPREIS by 10, 2 by 100, 3 by 1000, anything
                ' else by 1; then rounded to 2 places away from zero, e.g. KPREIS 125.55 with MEI
                ' 2 gives 1.2555, shown as "1.26".
                If iBSInt(dtKASMAT_ALL.Rows(I).Item("MEI")) = 1 Then
                    pre = Math.Round(iBSDec(dtKASMAT_ALL.Rows(I).Item("KPREIS")) / 10, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                ElseIf iBSInt(dtKASMAT_ALL.Rows(I).Item("MEI")) = 2 Then
                    pre = Math.Round(iBSDec(dtKASMAT_ALL.Rows(I).Item("KPREIS")) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                ElseIf iBSInt(dtKASMAT_ALL.Rows(I).Item("MEI")) = 3 Then
                    pre = Math.Round(iBSDec(dtKASMAT_ALL.Rows(I).Item("KPREIS")) / 1000, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                Else
                    pre = Math.Round(iBSDec(dtKASMAT_ALL.Rows(I).Item("KPREIS")) / 1, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                End If

                ' An amount discount replaces pre with KPREIS minus RAB_DM, using the raw KPREIS
                ' without the MEI divisor and without rounding, e.g. 50 - 5 gives "45.00".
                If iBSDec(dtKASMAT_ALL.Rows(I).Item("RAB_DM")) <> 0 Then
                    pre = (iBSDec(dtKASMAT_ALL.Rows(I).Item("KPREIS")) - iBSDec(dtKASMAT_ALL.Rows(I).Item("RAB_DM"))).ToString("###,###,##0.00")
                End If

                ' Checked after RAB_DM, so a percent discount wins when both are set: KPREIS -
                ' KPREIS*RAB_PRO/100, e.g. 80 with 12.5 gives 80 - 10 = "70.00".
                If iBSDec(dtKASMAT_ALL.Rows(I).Item("RAB_PRO")) <> 0 Then
                    pre = Math.Round(iBSDec(dtKASMAT_ALL.Rows(I).Item("KPREIS")) - (iBSDec(dtKASMAT_ALL.Rows(I).Item("KPREIS")) * iBSDec(dtKASMAT_ALL.Rows(I).Item("RAB_PRO"))) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                End If

                ' Items without a group go to the "0" group created above.
                If gnr = "" Then
                    dtTL.Rows.Add("0", tnr, bez, pre, dim1, vom)
                Else
                    dtTL.Rows.Add(gnr, tnr, bez, pre, dim1, vom)

                    gnrvok = False

                    ' Linear search of GRU for this group; it runs for every grouped item, so cost
                    ' grows with items times groups.
                    For j As Integer = 0 To dtGRU.Rows.Count - 1
                        If dtGRU.Rows(j).Item("GNR") = gnr Then
                            gnrvok = True
                            Exit For
                        End If
                    Next

                    If gnrvok Then
                        Continue For
                    End If

                    ' First sighting of a group: its text comes from the KASGEW row with the same
                    ' NUMMER, shown as "number text"; if no KASGEW row matches, no GRU row is
                    ' added for this group.
                    For gr As Integer = 0 To dtKASGEW.Rows.Count - 1
                        If gnr = iBSStr(dtKASGEW.Rows(gr).Item("NUMMER")).Trim Then
                            gnr = iBSStr(dtKASGEW.Rows(gr).Item("NUMMER")).Trim
                            bez = iBSStr(dtKASGEW.Rows(gr).Item("BEZ1")).Trim
                            bez = gnr & " " & bez
                            dtGRU.Rows.Add(gnr, bez)
                        End If
                    Next

                End If

            Next

            L_PB_ANZ("AUS", 0)

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim BM As String = ""
            Dim FM As New Fehlermeldung(ST, ex, False, BM)
            Exit Sub

        Finally

            If Not olecmd1 Is Nothing Then
                olecmd1.Dispose()
                olecmd1 = Nothing
            End If
        End Try

        Dim dc1(0) As DataColumn
        Dim dc2(0) As DataColumn

        ' DataSet table lookup by name ignores case here, so "gru" and "tl" find GRU and TL.
        dc1(0) = ds.Tables("gru").Columns("GNR")
        dc2(0) = ds.Tables("tl").Columns("GNR")

        Dim dr As System.Data.DataRelation

        ' Adding this relation also creates a unique constraint on GRU.GNR and a foreign key on
        ' TL.GNR, so it fails if an item's group has no GRU row or a GNR appears twice; that
        ' failure goes to Fehlermeldung and nothing is bound.
        dr = New DataRelation("GNR_TNR", dc1, dc2)

        Try
            ds.Relations.Add(dr)
        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim BM As String = ""
            Dim FM As New Fehlermeldung(ST, ex, False, BM)
            Exit Sub
        End Try


        ' Bound as a DataSet, the grid can show GRU rows with their TL rows as a child band
        ' through the GNR_TNR relation.
        Me.MAANZ.DataSource = ds
        'Eingabegrid darstellen
        Me.MAANZ.Show()

    End Sub

    ''' <summary>
    ''' Flat load: the extra columns are computed into dtKASMAT_ALL itself, which is then bound
    ''' unless matre is set.
    ''' </summary>
    Private Sub L_MA_EIN()

        iBS_SetStatusText("Einlesen Material aktiv...")
        Me.Refresh()

        Dim olecmd As System.Data.Odbc.OdbcCommand = New System.Data.Odbc.OdbcCommand

        olecmd.Parameters.Clear()

        Try

            olecmd.Connection = cnnPGMKAIBS

            olecmd.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ?" & _
                                 " ORDER BY NUMMER"

            olecmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
            olecmd.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
            olecmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"

            olecmd.CommandType = CommandType.Text

            Me.daKASMAT_ALL.SelectCommand = olecmd

            Me.dtKASMAT_ALL = New DataTable
            Me.dtKASMAT_ALL.Clear()

            Me.daKASMAT_ALL.Fill(dtKASMAT_ALL)

            ' Unlike the grouped load, the message names the catalog and the grid stays visible
            ' but is emptied.
            If dtKASMAT_ALL.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Kein Material im Katalog '" & uk_ma & "' vorhanden!")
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
                mazae = 0
                MAANZ.Show()
                MAANZ.DataSource = Nothing
                Exit Sub
            End If

            mazae = dtKASMAT_ALL.Rows.Count

            L_PB_ANZ("EIN", mazae)

            Dim Res As Integer
            Dim I As Integer

            ' Added after Fill, so they are display-only columns that start empty in every row.
            Me.dtKASMAT_ALL.Columns.Add("OZ", System.Type.GetType("System.String"))
            Me.dtKASMAT_ALL.Columns.Add("BZ", System.Type.GetType("System.String"))
            Me.dtKASMAT_ALL.Columns.Add("EK", System.Type.GetType("System.String"))


            For I = 0 To dtKASMAT_ALL.Rows.Count - 1

                UPB.PerformStep()

                Res = I Mod 100

                If Res = 0 And I > 0 Then
                    iBS_SetStatusText("Einlesen Material ['" & I & "' von'" & mazae & "'] aktiv...")
                    Me.Refresh()
                End If

                With Me.dtKASMAT_ALL.Rows(I)
                    Dim i_count As Integer = Me.dtKASMAT_ALL.Rows.Count

                    .Item("OZ") = iBSStr(dtKASMAT_ALL.Rows(I).Item("NUMMER")).Trim
                    .Item("BZ") = iBSStr(dtKASMAT_ALL.Rows(I).Item("KBEZ")).Trim
                    ' ME is trimmed in place rather than copied to a new column.
                    .Item("ME") = iBSStr(dtKASMAT_ALL.Rows(I).Item("ME")).Trim
                    If iBSInt(dtKASMAT_ALL.Rows(I).Item("MEI")) = 1 Then
                        .Item("EK") = Math.Round(iBSDec(dtKASMAT_ALL.Rows(I).Item("KPREIS")) / 10, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    ElseIf iBSInt(dtKASMAT_ALL.Rows(I).Item("MEI")) = 2 Then
                        .Item("EK") = Math.Round(iBSDec(dtKASMAT_ALL.Rows(I).Item("KPREIS")) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    ElseIf iBSInt(dtKASMAT_ALL.Rows(I).Item("MEI")) = 3 Then
                        .Item("EK") = Math.Round(iBSDec(dtKASMAT_ALL.Rows(I).Item("KPREIS")) / 1000, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    Else
                        .Item("EK") = Math.Round(iBSDec(dtKASMAT_ALL.Rows(I).Item("KPREIS")) / 1, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    End If
                    ' A zero price shows as blank instead of "0.00".
                    If iBSDec(dtKASMAT_ALL.Rows(I).Item("KPREIS")) = 0 Then
                        .Item("EK") = ""
                    End If
                    'Rabatt in DM
                    If iBSDec(dtKASMAT_ALL.Rows(I).Item("RAB_DM")) <> 0 Then
                        ' Same rule as the grouped load: raw KPREIS minus the amount discount,
                        ' with no MEI divisor or rounding.
                        .Item("EK") = (iBSDec(dtKASMAT_ALL.Rows(I).Item("KPREIS")) - iBSDec(dtKASMAT_ALL.Rows(I).Item("RAB_DM"))).ToString("###,###,##0.00")
                    End If

                    'Rabatt in Prozent
                    If iBSDec(dtKASMAT_ALL.Rows(I).Item("RAB_PRO")) <> 0 Then
                        .Item("EK") = Math.Round(iBSDec(dtKASMAT_ALL.Rows(I).Item("KPREIS")) - (iBSDec(dtKASMAT_ALL.Rows(I).Item("KPREIS")) * iBSDec(dtKASMAT_ALL.Rows(I).Item("RAB_PRO"))) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    End If
                    ' Repeated because a discount branch may have filled EK again, e.g. KPREIS 0
                    ' with RAB_DM 2 would otherwise show "-2.00".
                    If iBSDec(dtKASMAT_ALL.Rows(I).Item("KPREIS")) = 0 Then
                        .Item("EK") = ""
                    End If

                End With

            Next


            L_PB_ANZ("AUS", 0)

            ' With matre set, the table is prepared but not bound; Exit Sub still runs Finally but
            ' skips clearing the status text.
            If matre = True Then Exit Sub

            'Eingabegrid darstellen
            Me.MAANZ.DataSource = dtKASMAT_ALL

        Catch ex As Exception
            ' No Exit Sub here, so after an error the status text below is still cleared.
            Dim ST As New System.Diagnostics.StackTrace()
            Dim BM As String = ""
            Dim FM As New Fehlermeldung(ST, ex, False, BM)
        Finally
            If Not olecmd Is Nothing Then
                olecmd.Dispose()
                olecmd = Nothing
            End If
        End Try

        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

#End Region

End Class
