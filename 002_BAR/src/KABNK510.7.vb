' Builds a display table of one trade's positions for one bidder, with title rows per stage, stage
' subtotals and a grand total, and binds it to NUANZ. L_NU reads the trade's position list from
' KABGOZ in OZ order and fetches each position's master record from KABPOS. For each position it
' compares G_ST1..G_ST4 with the start_s keys to detect a stage change. On a change it first
' writes sum rows for the stages being closed, innermost first, then title rows for the new
' stages, outermost first. The gpei/gpnu fields are per-level running sums shared by all these
' routines, and each routine zeroes the levels it closes or opens.
Imports GL

Imports System.Threading
Imports System.Data.Odbc

Partial Friend Class KABNK510
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' GEWERK-ARRAY

    Private Sub L_NU()
        Dim als As New Odbc.OdbcCommand

        ' The status text is cleared and the form repainted before the trade list is loaded.
        iBS_StatusStrip.Text = ""
        Me.Refresh()

        L_HOLE_GW()

        ' DD_GW is filled by L_HOLE_GW just above, so an empty list means there is no trade to
        ' evaluate.
        If DD_GW.Items.Count = 0 Then

            ' ASKText is rebuilt from empty as a keyed string: T0 carries the message and B0 the
            ' only button label, with every other key set empty, and DollarStatus is reset before
            ' ASK runs.
            ASKText = ""
            PutItemID(ASKText, "T0", "In diesem Projekt existieren keine Gewerke!")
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
            ' After the message the function menu is opened and the routine returns without
            ' binding any table.
            tsm_FUNKTIONEN.ShowDropDown()
            Exit Sub

        End If

        Cursor.Position = New Point(Cursor.Position.X, Cursor.Position.Y + 100)
        Thread.Sleep(200)
        Me.Refresh()

        iBS_StatusStrip.Text = "Einlesen der Positionen aktiv..."
        Me.Refresh()

        Cursor.Current = Cursors.WaitCursor

        ' The grid stays unbound while dtPOS is rebuilt and is bound again only at the very end,
        ' so any early exit below leaves it empty.
        NUANZ.DataSource = Nothing

        F7.Focus()

        F11.Text = "F11:-->Excel"

        Try

            ' ODBC binds "?" placeholders by position, not by parameter name, so the Add order
            ' must follow the WHERE clause; the fourth value, BINr(0), fills SUB.
            als.Parameters.Clear()


            als.Connection = cnnPGMKAIBS
            als.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB = ? ORDER BY OZ"
            als.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            als.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            als.Parameters.Add("GEWERK", OdbcType.Char).Value = iBSStr(GWNr(0)).Trim
            als.Parameters.Add("BIETER", OdbcType.Int).Value = iBSInt(BINr(0))
            als.CommandType = CommandType.Text

            ' A fresh DataTable is created so that Fill starts with no rows; its columns come from
            ' SELECT *.
            dtKABGOZ.Clear()
            daKABGOZ.SelectCommand = als
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)

        Catch ex As Exception

            ' Any failure is reported through Fehlermeldung and the routine ends; Finally still
            ' disposes the command.
            Dim objFehlermeldung As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        Finally

            If (als IsNot Nothing) Then
                als.Dispose()
            End If
        End Try

        ' The trade has no positions for this selection, so a message is shown, F7 is clicked and
        ' nothing is displayed.
        If dtKABGOZ.Rows.Count = 0 Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden keine Ansätze im Gewerk gefunden!")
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
            F7.PerformClick()
            Exit Sub


        End If

        ' All columns are strings holding already formatted values; sums and products later read
        ' them back through iBSDec.
        dtPOS = New DataTable("POS")
        dtPOS.Columns.Add("DROZ", GetType(System.String))
        dtPOS.Columns.Add("LVME", GetType(System.String))
        dtPOS.Columns.Add("REME", GetType(System.String))
        dtPOS.Columns.Add("ME__", GetType(System.String))
        dtPOS.Columns.Add("EPEI", GetType(System.String))
        dtPOS.Columns.Add("GPEI", GetType(System.String))
        dtPOS.Columns.Add("EPNU", GetType(System.String))
        dtPOS.Columns.Add("GPNU", GetType(System.String))
        dtPOS.Columns.Add("KURZ", GetType(System.String))
        dtPOS.Columns.Add("PART", GetType(System.String))
        dtPOS.Columns.Add("KZST", GetType(System.String))


        ' Empty start keys mean no stage is open yet. The first position therefore triggers title
        ' rows, and each sum routine returns at once on an empty key.
        start_s1 = ""
        start_s2 = ""
        start_s3 = ""
        start_s4 = ""
        start_s5 = ""

        gpei1 = 0
        gpei2 = 0
        gpei3 = 0
        gpei4 = 0
        gpei5 = 0
        gpeig = 0
        gpnu1 = 0
        gpnu2 = 0
        gpnu3 = 0
        gpnu4 = 0
        gpnu5 = 0
        gpnug = 0

        iBS_SetStatusText("Einlesen der Positionen [" & dtKABGOZ.Rows.Count & "] aktiv...")
        Me.Refresh()
        ' The progress bar is sized to the row count and advanced once per row; every exit after
        ' this point switches it off again with "AUS".
        L_PB_ANZ("EIN", dtKABGOZ.Rows.Count)

        Cursor.Current = Cursors.WaitCursor


        ' Three heading rows tagged "Ü" (timestamp with project, trade text, bidder text) come
        ' first. Title rows are tagged "T", sum rows "S", and position rows carry no tag.
        drPOS = dtPOS.NewRow
        drPOS("KURZ") = Date.Now & " • " & A_PROJEKT.Value
        drPOS("KZST") = "Ü"
        dtPOS.Rows.Add(drPOS)

        drPOS = dtPOS.NewRow
        drPOS("KURZ") = DD_GW.Text
        drPOS("KZST") = "Ü"
        dtPOS.Rows.Add(drPOS)

        drPOS = dtPOS.NewRow
        drPOS("KURZ") = DD_BI.Text
        drPOS("KZST") = "Ü"
        dtPOS.Rows.Add(drPOS)

        Dim pi As Integer = 0
        Dim liMEDT As Decimal = 0
        Dim olKABPOS As New Odbc.OdbcCommand

        For i As Integer = 0 To dtKABGOZ.Rows.Count - 1

            UPB.PerformStep()

            ' On every 100th row (i = 100, 200, …) the status text is refreshed and DoEvents lets
            ' the form repaint during long loads.
            pi = i Mod 100

            If (pi = 0) And (i > 0) Then
                iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABGOZ.Rows.Count & "'] aktiv...")
                Me.Refresh()
                Application.DoEvents()
                Cursor.Current = Cursors.WaitCursor
            End If


            Try

                olKABPOS.Parameters.Clear()
                olKABPOS.Connection = cnnPGMKAIBS
                ' Each position's master record is looked up by OZ, and only its first row is used
                ' below.
                olKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                olKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                olKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                olKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = dtKABGOZ.Rows(i)("OZ")
                olKABPOS.CommandType = CommandType.Text
                daKABPOS.SelectCommand = olKABPOS

                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)


            Catch ex As Exception

                ' A failed lookup aborts the whole list: progress bar, cursor and status are reset
                ' and no table is shown.
                Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
                L_PB_ANZ("AUS", 0)
                Cursor.Current = Cursors.Default
                iBS_SetStatusText("")
                Exit Sub

            Finally

                If (olKABPOS IsNot Nothing) Then
                    olKABPOS.Dispose()
                End If

            End Try

            ' LSHIFT is given the position's OZ and fills the G_ stage fields and G_DROZ, which
            ' the stage comparisons and the title routines read.
            KAS113_LSHIFT(dtKABPOS.Rows(0)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            ' L_KABMED supplies liMEDT, used as the REME quantity. A position with zero gets no
            ' row, adds nothing to the sums and causes no stage change.
            L_KABMED(dtKABPOS.Rows(0)("OZ"), liMEDT)

            If liMEDT = 0 Then Continue For

            ' When stage 4 changes, the inner sums are closed, and then titles are written from
            ' stage 3 down to stage 1. Each title routine stores its start key, so the stage 3, 2
            ' and 1 checks below do not fire again for this position. LSHIFT runs again before
            ' each title because the previous title routine passed G_DROZ through RSHIFT and
            ' L_NUEIN.
            If G_ST4 <> start_s4 Then

                L_NU210()
                L_NU220()
                L_NU230()
                L_NU240()
                L_NU140()


                KAS113_LSHIFT(dtKABPOS.Rows(0)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                L_NU130()

                KAS113_LSHIFT(dtKABPOS.Rows(0)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                L_NU120()

                KAS113_LSHIFT(dtKABPOS.Rows(0)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                L_NU110()


            End If

            ' Stage 3 changed under an unchanged stage 4: levels 1 to 3 are closed, then titles
            ' for stages 3, 2 and 1 are written.
            If G_ST3 <> start_s3 Then

                L_NU210()
                L_NU220()
                L_NU230()
                L_NU130()

                KAS113_LSHIFT(dtKABPOS.Rows(0)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                L_NU120()

                KAS113_LSHIFT(dtKABPOS.Rows(0)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                L_NU110()

            End If


            ' Stage 2 changed: levels 1 and 2 are closed, then titles for stages 2 and 1 are
            ' written.
            If G_ST2 <> start_s2 Then

                L_NU210()
                L_NU220()
                L_NU120()

                KAS113_LSHIFT(dtKABPOS.Rows(0)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                L_NU110()

            End If

            ' Only stage 1 changed: its sum is closed and its new title is written.
            If G_ST1 <> start_s1 Then
                L_NU210()
                L_NU110()
            End If


            drPOS = dtPOS.NewRow
            ' G_DROZ is refilled from the OZ because the title routines above may have replaced
            ' it.
            KAS113_LSHIFT(dtKABPOS.Rows(0)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            drPOS("DROZ") = G_DROZ

            ' The text is cut to its first 40 characters to fit the KURZ column.
            If iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim.Length > 40 Then
                drPOS("KURZ") = iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim.Substring(0, 40)
            Else
                drPOS("KURZ") = iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim
            End If

            drPOS("LVME") = iBSDec(dtKABPOS.Rows(0)("LV_MENGE")).ToString("###,###,##0.000")
            drPOS("REME") = liMEDT.ToString("###,###,##0.000")
            ' The comparison matches the formatted zero only where the culture uses a comma as
            ' decimal separator; the quantity cell is then left blank.
            If drPOS("REME") = "0,000" Then drPOS("REME") = ""
            drPOS("ME__") = iBSStr(dtKABPOS.Rows(0)("DIM")).Trim

            drPOS("EPEI") = iBSDec(dtKABPOS.Rows(0)("EP_FAK")).ToString("###,###,##0.00")
            ' The product uses the formatted values read back, so the price has two decimals and
            ' the quantity three. Example: 12,50 × 3,333 = 41,6625, rounded to 41,66; a product of
            ' exactly 2,345 rounds away from zero to 2,35.
            drPOS("GPEI") = Math.Round((iBSDec(drPOS("EPEI")) * iBSDec(drPOS("REME"))), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")


            ' EPNU comes from the trade-list row (EP), while EPEI comes from the master record
            ' (EP_FAK); zero values are shown blank.
            drPOS("EPNU") = iBSDec(dtKABGOZ.Rows(i)("EP")).ToString("###,###,##0.00")
            If drPOS("EPNU") = "0,00" Then drPOS("EPNU") = ""

            drPOS("GPNU") = Math.Round((iBSDec(drPOS("EPNU")) * iBSDec(drPOS("REME"))), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
            If drPOS("GPNU") = "0,00" Then drPOS("GPNU") = ""

            ' The POSART value selects a row in PART, and an NEP flag on that row marks the
            ' position "***NEP". Any exception is ignored, so a missing entry simply leaves PART
            ' empty.
            Try
                PART.Value = iBSStr(dtKABPOS.Rows(0)("POSART")).Trim
                If iBSBool(PART.ActiveRow.Cells("NEP").Value) Then
                    drPOS("PART") = "***NEP"
                End If
            Catch ex As Exception
            End Try

            dtPOS.Rows.Add(drPOS)


            ' SUMMEN
            '------------------------------------------------------------------
            gpei1 = gpei1 + iBSDec(drPOS("GPEI"))
            ' Each position adds to levels 1 to 4 and to the grand total. A level's sum therefore
            ' covers the positions since that level was last zeroed by a title or sum routine.
            gpnu1 = gpnu1 + iBSDec(drPOS("GPNU"))
            gpei2 = gpei2 + iBSDec(drPOS("GPEI"))
            gpnu2 = gpnu2 + iBSDec(drPOS("GPNU"))
            gpei3 = gpei3 + iBSDec(drPOS("GPEI"))
            gpnu3 = gpnu3 + iBSDec(drPOS("GPNU"))
            gpei4 = gpei4 + iBSDec(drPOS("GPEI"))
            gpnu4 = gpnu4 + iBSDec(drPOS("GPNU"))

            gpeig = gpeig + iBSDec(drPOS("GPEI"))
            gpnug = gpnug + iBSDec(drPOS("GPNU"))


        Next


        ' After the last position the stages still open are closed, innermost first.
        L_NU210()
        L_NU220()
        L_NU230()
        L_NU240()

        '------------------------------------------------

        drPOS = dtPOS.NewRow
        ' The grand-total row is always added, even when every position was skipped.
        drPOS("KZST") = "S"
        drPOS("KURZ") = "***G e s a m t s u m m e n : "
        drPOS("GPEI") = gpeig.ToString("###,###,##0.00")
        drPOS("GPNU") = gpnug.ToString("###,###,##0.00")
        dtPOS.Rows.Add(drPOS)


        L_PB_ANZ("AUS", 0)
        Cursor.Current = Cursors.Default

        iBS_SetStatusText("")
        Me.Refresh()

        NUANZ.DataSource = dtPOS

        NUANZ.Show()
        NUANZ.Focus()

    End Sub

    ''' <summary>
    ''' Writes the title row for a new stage 1. RSHIFT builds G_DROZ from stages 5 to 1, leaving
    ''' position and index empty, and L_NUEIN is then given it to fill si with the title text.
    ''' </summary>
    Private Sub L_NU110()

        Dim si As String = ""

        KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, "", "")
        L_NUEIN(G_DROZ, si, G_DROZ)

        ' A negative DollarStatus after the lookup replaces the title with the "*Fehlstufe"
        ' marker.
        If DollarStatus < 0 Then si = "*Fehlstufe"

        drPOS = dtPOS.NewRow
        drPOS("DROZ") = G_DROZ
        If si.Length > 40 Then
            drPOS("KURZ") = si.Substring(0, 40)
        Else
            drPOS("KURZ") = si
        End If
        drPOS("KZST") = "T"
        dtPOS.Rows.Add(drPOS)

        ' Opening stage 1 starts its sums at zero and records G_ST1 as the open key.
        gpei1 = 0
        gpnu1 = 0

        start_s1 = G_ST1

    End Sub

    ''' <summary>
    ''' Writes the level-1 sum row labelled with the full stage path.
    ''' </summary>
    Private Sub L_NU210()

        ' With no stage 1 open there is nothing to sum, so no row is written.
        If start_s1 = "" Then Exit Sub

        ' The label joins the start keys from the highest non-empty one downward, e.g. s3 "01", s2
        ' "02", s1 "03" gives "01.02.03". start_s1 keeps this joined label until L_NU110 stores a
        ' plain key again.
        If start_s5 <> "" Then
            start_s1 = start_s5 & "." & start_s4 & "." & start_s3 & "." & start_s2 & "." & start_s1
        Else
            If start_s4 <> "" Then
                start_s1 = start_s4 & "." & start_s3 & "." & start_s2 & "." & start_s1
            Else
                If start_s3 <> "" Then
                    start_s1 = start_s3 & "." & start_s2 & "." & start_s1
                Else
                    If start_s2 <> "" Then
                        start_s1 = start_s2 & "." & start_s1
                    End If
                End If
            End If
        End If

        drPOS = dtPOS.NewRow

        drPOS("KURZ") = "***Summe: " & start_s1
        drPOS("GPEI") = gpei1.ToString("###,###,##0.00")
        drPOS("GPNU") = gpnu1.ToString("###,###,##0.00")
        drPOS("KZST") = "S"
        dtPOS.Rows.Add(drPOS)


        ' Level 1 restarts at zero for the next stage.
        gpei1 = 0
        gpnu1 = 0

    End Sub

    ''' <summary>
    ''' Writes the title row for a new stage 2, built from stages 5 to 2, and opens level 2 with
    ''' zero sums.
    ''' </summary>
    Private Sub L_NU120()

        Dim si As String = ""

        KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, G_ST2, "", "", "")
        L_NUEIN(G_DROZ, si, G_DROZ)

        If DollarStatus < 0 Then si = "*Fehlstufe"

        drPOS = dtPOS.NewRow
        drPOS("DROZ") = G_DROZ
        If si.Length > 40 Then
            drPOS("KURZ") = si.Substring(0, 40)
        Else
            drPOS("KURZ") = si
        End If
        drPOS("KZST") = "T"
        dtPOS.Rows.Add(drPOS)

        gpei2 = 0
        gpnu2 = 0

        start_s2 = G_ST2

    End Sub

    ''' <summary>
    ''' Writes the level-2 sum row; an empty start_s2 means no stage 2 is open and nothing is
    ''' written.
    ''' </summary>
    Private Sub L_NU220()

        If start_s2 = "" Then Exit Sub

        If start_s5 <> "" Then
            start_s2 = start_s5 & "." & start_s4 & "." & start_s3 & "." & start_s2
        Else
            If start_s4 <> "" Then
                start_s2 = start_s4 & "." & start_s3 & "." & start_s2
            Else
                If start_s3 <> "" Then
                    start_s2 = start_s3 & "." & start_s2
                Else
                    If start_s2 <> "" Then
                        start_s2 = start_s2
                    End If
                End If
            End If
        End If

        drPOS = dtPOS.NewRow

        drPOS("KURZ") = "***Summe: " & start_s2
        drPOS("GPEI") = gpei2.ToString("###,###,##0.00")
        drPOS("GPNU") = gpnu2.ToString("###,###,##0.00")
        drPOS("KZST") = "S"
        dtPOS.Rows.Add(drPOS)


        ' Closing level 2 also zeroes level 1, so no stray level-1 amount carries into the next
        ' stage 2.
        gpei1 = 0
        gpnu1 = 0
        gpei2 = 0
        gpnu2 = 0

    End Sub

    ''' <summary>
    ''' Writes the title row for a new stage 3, built from stages 5 to 3, and opens level 3 with
    ''' zero sums.
    ''' </summary>
    Private Sub L_NU130()

        Dim si As String = ""

        KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, "", "", "", "")
        L_NUEIN(G_DROZ, si, G_DROZ)

        If DollarStatus < 0 Then si = "*Fehlstufe"

        drPOS = dtPOS.NewRow
        drPOS("DROZ") = G_DROZ
        If si.Length > 40 Then
            drPOS("KURZ") = si.Substring(0, 40)
        Else
            drPOS("KURZ") = si
        End If
        drPOS("KZST") = "T"
        dtPOS.Rows.Add(drPOS)

        gpei3 = 0
        gpnu3 = 0

        start_s3 = G_ST3

    End Sub

    ''' <summary>
    ''' Writes the level-3 sum row; its label joins start_s5 and start_s4 only when they are
    ''' non-empty.
    ''' </summary>
    Private Sub L_NU230()

        If start_s3 = "" Then Exit Sub

        If start_s5 <> "" Then
            start_s3 = start_s5 & "." & start_s4 & "." & start_s3
        Else
            If start_s4 <> "" Then
                start_s3 = start_s4 & "." & start_s3
            Else
                If start_s3 <> "" Then
                    start_s3 = start_s3
                End If
            End If
        End If

        drPOS = dtPOS.NewRow

        drPOS("KURZ") = "***Summe: " & start_s3
        drPOS("GPEI") = gpei3.ToString("###,###,##0.00")
        drPOS("GPNU") = gpnu3.ToString("###,###,##0.00")
        drPOS("KZST") = "S"
        dtPOS.Rows.Add(drPOS)


        ' Closing level 3 zeroes levels 1 to 3 together.
        gpei1 = 0
        gpnu1 = 0
        gpei2 = 0
        gpnu2 = 0
        gpei3 = 0
        gpnu3 = 0

    End Sub

End Class
