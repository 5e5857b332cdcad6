' Handles the toolbar and menu commands of the KABME310 form. These expand or collapse the OZANZ
' grid, move focus between the OZANZ, H_POS, MEANZ and BPANZ areas, switch the OZANZ display mode,
' assign a cost unit (KTR) to the KABMED rows of the current sheet, and compute position totals
' per sheet. The sheet-total path runs tsb_BSU_Click → L_HOLE_BS, which calls L_KABMED once per
' distinct OZ to sum quantities and fills dtBPO for the BSANZ grid. State is shared through
' form-level fields: BLATT, PR_FIRMA and PROJEKT_NR scope the queries, and Kostentraeger, set by
' the cost-unit command, filters later quantity sums. Message boxes are built by filling ASKText
' through PutItemID and calling ASK, and the code then reads the answer from DollarStatus.
Imports System.Windows.Forms
Imports CYLARIA.ENTW.iBS
Imports GL
Imports GL.GLModule
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Chooses the action from CheckState: unchecked expands all OZANZ rows and checks the button,
    ''' checked collapses them and unchecks it. The back_16 image is shown briefly between two 100
    ''' ms pauses with forced repaints, which block the UI thread for about 200 ms. The button then
    ''' shows up_16 after expanding or down_16 after collapsing.
    ''' </summary>
    Private Sub tsb_EXPAND_Click(sender As Object, e As EventArgs) Handles tsb_EXPAND.Click
        If tsb_EXPAND.CheckState = CheckState.Unchecked Then
            OZANZ.Rows.ExpandAll(True)
            tsb_EXPAND.CheckState = CheckState.Checked
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Refresh()
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.up_16
            Refresh()
        Else
            OZANZ.Rows.CollapseAll(True)
            tsb_EXPAND.CheckState = CheckState.Unchecked
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Refresh()
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.down_16
            Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Puts the picked text into TERM and sets KZ to "*", the same marker that L_KABMED skips when
    ''' it sums quantities.
    ''' </summary>
    Private Sub TSDD_KOM_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles TSDD_KOM.DropDownItemClicked
        KZ.Value = "*"
        TERM.Value = e.ClickedItem.Text
        TERM.Focus()
    End Sub

    Private Sub tsm_OZANZ_Click(sender As Object, e As EventArgs) Handles tsm_OZANZ.Click
        OZANZ.Focus()
    End Sub

    Private Sub tsm_POS_Click(sender As Object, e As EventArgs) Handles tsm_POS.Click
        H_POS.Focus()
    End Sub

    ''' <summary>
    ''' Focuses MEANZ and activates the row whose ADR equals LetzteAdresseStrgM. If that field is
    ''' empty or no row matches, it activates the last row instead.
    ''' </summary>
    Private Sub tsm_ME_Click(sender As Object, e As EventArgs) Handles tsm_ME.Click
        MEANZ.Focus()

        If LetzteAdresseStrgM = "" Then
            Try
                ' With no rows the index is -1, and the empty Catch silently swallows the
                ' resulting error.
                MEANZ.Rows(MEANZ.Rows.Count - 1).Activated = True
                MEANZ.ActiveRowScrollRegion.ScrollRowIntoView(MEANZ.ActiveRow)
            Catch ex As Exception

            End Try
        Else
            For i = 0 To MEANZ.Rows.Count - 1
                ' The first match wins, and LetzteAdresseStrgM is kept, so the next call returns
                ' to the same row.
                If MEANZ.Rows(i).Cells("ADR").Value = LetzteAdresseStrgM Then
                    MEANZ.Rows(i).Activated = True
                    MEANZ.ActiveRowScrollRegion.ScrollRowIntoView(MEANZ.ActiveRow)
                    Exit Sub
                End If
            Next i
            Try
                MEANZ.Rows(MEANZ.Rows.Count - 1).Activated = True
                MEANZ.ActiveRowScrollRegion.ScrollRowIntoView(MEANZ.ActiveRow)
            Catch ex As Exception

            End Try
            ' LetzteAdresseStrgM is cleared only when no row matched it.
            LetzteAdresseStrgM = ""
        End If
    End Sub

    Private Sub tsm_BPANZ_Click(sender As Object, e As EventArgs) Handles tsm_BPANZ.Click
        BPANZ.Focus()
    End Sub

    Private Sub tsm_POLI_Click(sender As Object, e As EventArgs) Handles tsm_POLI.Click
        ' P_TREE is set to the opposite of the menu's Checked state. The data source is then
        ' cleared before L_OZ_TREE rebuilds the grid in that mode.
        If tsm_POLI.Checked = True Then
            P_TREE = False
        Else
            P_TREE = True
        End If

        OZANZ.DataSource = Nothing
        L_OZ_TREE()

        tsm_OPTIONEN.HideDropDown()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then writes the chosen cost unit into KTR for every KABMED row of
    ''' this firm, project and sheet. It reports the number of changed rows, makes the code the
    ''' active Kostentraeger and reloads via L_ME_ANZ.
    ''' </summary>
    Private Sub TSDD_KTR_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles TSDD_KTR.DropDownItemClicked
        Dim I As Int32
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der Kostenträger '" & e.ClickedItem.Text & "' in das Blatt '" & BLATT.Value & "' übernommen werden?")
        PutItemID(ASKText, "T1", "")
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
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' Any DollarStatus above 1 ends here, before any database change.
        If DollarStatus > 1 Then Exit Sub
        Dim PARA() As String
        ' The item text is split at "·", and only the first part is used as the code; for example,
        ' "K100·Rohbau" gives "K100".
        PARA = e.ClickedItem.Text.Split(CChar("·"))
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        cmd.Connection = cnnPGMKAIBS
        cmd.CommandText = "UPDATE KABMED SET KTR = ? WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
        cmd.Parameters.Add("KTR", OdbcType.Char).Value = PARA(0)
        cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
        cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
        cmd.Parameters.Add("BLATT", OdbcType.Char).Value = BLATT.Value

        cmd.CommandType = CommandType.Text
        Try
            I = cmd.ExecuteNonQuery
            ' The info box appears only when at least one row changed; zero affected rows passes
            ' silently.
            If I > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Es wurden '" & CStr(I) & "' Ansätze mit dem Kostenträger '" & PARA(0) & "' geändert.")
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
            End If

        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False)
            ' After an error the code still reaches AUS, so Kostentraeger is set and the display
            ' reloaded even if the update failed.
            GoTo AUS
        End Try

AUS:
        ' From here on, L_KABMED counts only rows whose KTR equals this code.
        Kostentraeger = PARA(0)
        L_ME_ANZ()

    End Sub

    Private Sub tsm_KABKT111_Click(sender As Object, e As EventArgs) Handles tsm_KABKT111.Click
        ' Opens KABKT111 modally with this form disabled; Finally re-enables the form even on
        ' error. L_HOLE_KT reloads only when no exception occurred, because the Catch returns
        ' early.
        Cursor.Current = Cursors.WaitCursor
        Dim KABKT111 As New KABKT111

        KABKT111.ShowInTaskbar = False

        Try
            Enabled = False

            KABKT111.ShowDialog()
            KABKT111.Dispose()
        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            Enabled = True
        End Try

        L_HOLE_KT()
    End Sub

    Private Sub tsm_BSU_Click(sender As Object, e As EventArgs) Handles tsm_BSU.Click
        ' Forwards to the toolbar button so the menu and the button share one code path.
        tsb_BSU.PerformClick()
    End Sub
    Private Sub tsb_BSU_Click(sender As Object, e As EventArgs) Handles tsb_BSU.Click
        BPANZ.Hide()
        BSANZ.Show()
        L_HOLE_BS()
    End Sub
    ''' <summary>
    ''' Builds the per-position totals of the current sheet into dtBPO and the sheet sum into
    ''' SummeBlatt. Both grids stay hidden while this runs, and BSANZ is shown with dtBPO at the
    ''' end.
    ''' </summary>
    Private Sub L_HOLE_BS()
        Dim LEDOZ As String = ""
        Dim LEDDIM As String = ""
        Dim LEDMEN As String = ""
        Dim LEDTX1 As String = ""
        Dim LEDEPF As String = ""
        Dim LEDGPF As String = ""
        Dim LEDMBE As Decimal = 0D
        Dim LEDPOS As Decimal = 0D
        Dim LEDGPP As Decimal = 0D
        Dim LEDKZA As String = ""
        Dim LEDSUM As Decimal = 0D
        Dim LEDEPP As Decimal = 0D
        Dim LEDPRO As Decimal = 0D
        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Blattsummenermittlung aktiv...")
        Refresh()
        BPANZ.Hide()
        BSANZ.Hide()
        dtBPO = New DataTable
        dtBPO.Columns.Add("DOZ", GetType(String))
        dtBPO.Columns.Add("MEN", GetType(String))
        dtBPO.Columns.Add("DIM", GetType(String))
        dtBPO.Columns.Add("TEX", GetType(String))
        dtBPO.Columns.Add("EPF", GetType(String))
        dtBPO.Columns.Add("GPF", GetType(String))
        dtBPO.Columns.Add("OZ_", GetType(String))
        dtBPO.Columns.Add("KMA", GetType(String))
        dtBPO.Columns.Add("PRO", GetType(String))

        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            ' DISTINCT can still return several rows per OZ, differing in KZ or ERG. ORDER BY OZ
            ' keeps them adjacent, so the loop below handles only the first row of each OZ.
            cmd.CommandText = "SELECT DISTINCT KABMED.BLATT, KABMED.KZ, KABMED.ERG, KABPOS.OZ, KABPOS.TEXT, KABPOS.DIM, KABPOS.EP_FAK, KABPOS.KZ_MAS_AUS, KABPOS.PROZENT FROM KABMED, KABPOS " _
                              & "WHERE KABPOS.FIRMA = ? AND KABPOS.PROJEKT = ? AND KABMED.PROJEKT = ? AND KABPOS.OZ = KABMED.OZ AND KABMED.BLATT = ? ORDER BY KABPOS.OZ"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("BLATT", OdbcType.Char).Value = BLATT.Value

            cmd.CommandType = CommandType.Text
            daBOZ.SelectCommand = cmd
            dtBOZ = New DataTable
            daBOZ.Fill(dtBOZ)
            ' On an empty result a warning is shown and the method returns; both grids stay hidden
            ' and the status text is not reset.
            If dtBOZ.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Im aktuellen Blatt sind keine Positionen vorhanden!")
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
                Exit Sub
            End If
        Catch ex As Exception
            ' The error is reported, but the loop still runs on whatever dtBOZ holds.
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try


        For i = 0 To dtBOZ.Rows.Count - 1
            ' The OZ change check works only because rows arrive sorted by OZ.
            If LEDOZ <> dtBOZ.Rows(i)("OZ") Then
                LEDOZ = dtBOZ.Rows(i)("OZ")
                LEDDIM = iBSStr(dtBOZ.Rows(i)("DIM")).Trim
                LEDEPP = iBSDec(dtBOZ.Rows(i)("EP_FAK"))
                LEDPRO = iBSDec(dtBOZ.Rows(i)("PROZENT"))
                ' Applies the percentage surcharge to the unit price and rounds to 2 places away
                ' from zero; for example, EP 10.00 with PROZENT 15 gives 11.50.
                If LEDPRO <> 0 Then
                    LEDEPP = LEDEPP + (LEDEPP * LEDPRO / 100)
                    LEDEPP = Math.Round(LEDEPP, 2, MidpointRounding.AwayFromZero)
                End If
                ' The quantity is read again per OZ through L_KABMED, so the current Kostentraeger
                ' filter applies to it.
                L_KABMED(LEDOZ, LEDMBE)
                LEDKZA = iBSStr(dtBOZ.Rows(i)("KZ_MAS_AUS")).Trim
                ' Positions with KZ_MAS_AUS "T" are still listed, but their quantity and total are
                ' zero.
                If LEDKZA = "T" Then LEDMBE = 0

                ' With a percent dimension the total is EP × quantity / 100 (EP 200.00, quantity 5
                ' → 10.00); otherwise it is EP × quantity (11.50 × 3.2 → 36.80). Each total is
                ' rounded before it is added to LEDSUM.
                If LEDDIM = "%" Or LEDDIM.ToLower = "proz" Then
                    LEDGPP = Math.Round(LEDEPP * LEDMBE / 100, 2, MidpointRounding.AwayFromZero)
                    LEDSUM = LEDSUM + LEDGPP
                Else
                    LEDGPP = Math.Round(LEDEPP * LEDMBE, 2, MidpointRounding.AwayFromZero)
                    LEDSUM = LEDSUM + LEDGPP
                End If
                ' Formats with three decimals and group separators in the current culture.
                LEDMEN = LEDMBE.ToString("###,###,##0.000")
                LEDEPF = LEDEPP.ToString("###,###,##0.000")
                LEDGPF = LEDGPP.ToString("###,###,##0.000")

                ' Texts longer than 60 characters are cut to their first 60.
                If iBSStr(dtBOZ.Rows(i)("TEXT")).Trim.Length > 60 Then
                    LEDTX1 = iBSStr(dtBOZ.Rows(i)("TEXT")).Trim.Substring(0, 60)
                Else
                    LEDTX1 = iBSStr(dtBOZ.Rows(i)("TEXT")).Trim
                End If
                ' G_DROZ, filled by this call, becomes the displayed OZ, while the raw OZ goes
                ' into column OZ_ for BSANZ_ClickCell.
                KAS113.KAS113_LSHIFT(LEDOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                iBS_SetStatusText("Blattsummenermittlung '" & G_DROZ & "' aktiv...")
                Refresh()
                dtBPO.Rows.Add(G_DROZ, LEDMEN, LEDDIM, LEDTX1, LEDEPF, LEDGPF, LEDOZ, LEDKZA, LEDPRO)

            End If
        Next i

        ' LEDSUM is the sum of the already rounded position totals.
        SummeBlatt = "Σ " & LEDSUM.ToString("###,###,##0.000") & " €"
        BPANZ.Hide()
        tsb_BSU.Checked = False
        BSANZ.Show()
        BSANZ.DataSource = dtBPO
        Cursor.Current = Cursors.Default
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Returns in _men the sum of ERG over the KABMED rows of one OZ in the current sheet, or 0
    ''' when there are no rows or an error occurs.
    ''' </summary>
    Sub L_KABMED(_oz As String, ByRef _men As Decimal)
        _men = 0
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ? AND OZ = ? ORDER BY ADRESSE"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("BLATT", OdbcType.Char).Value = BLATT.Value
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = _oz

            cmd.CommandType = CommandType.Text
            ' Uses the shared daKABMED and dtKABMED fields, so each call replaces dtKABMED.
            daKABMED.SelectCommand = cmd
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            If dtKABMED.Rows.Count = 0 Then
                GoTo AUS
            End If
        Catch ex As Exception
            Dim E As New GL.Fehlermeldung(New StackTrace, ex, False)
            GoTo AUS
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        For i = 0 To dtKABMED.Rows.Count - 1
            ' Rows with KZ "H" or "*" never count toward the quantity.
            If iBSStr(dtKABMED.Rows(i)("KZ")).Trim = "H" Or iBSStr(dtKABMED.Rows(i)("KZ")).Trim = "*" Then Continue For

            ' An empty Kostentraeger sums every row; otherwise only rows whose trimmed KTR
            ' matches. For example, ERG 2.5 and 1.0 with KTR K1 plus 4.0 with K2 give 3.5 for
            ' filter K1 and 7.5 with no filter.
            If Kostentraeger = "" Then
                _men = _men + iBSDec(dtKABMED.Rows(i)("ERG"))
            Else
                If iBSStr(dtKABMED.Rows(i)("KTR")).Trim = Kostentraeger Then
                    _men = _men + iBSDec(dtKABMED.Rows(i)("ERG"))
                End If
            End If
        Next
AUS:
    End Sub

    ''' <summary>
    ''' Moves from a BSANZ row to the same position in OZANZ. Clicks are ignored while StartMerker
    ''' is True or no cell is active. The code stores the raw OZ in OZAktuell and LEPO, stops at the
    ''' first OZANZ row for which L_HOLE_OZ returns True, then calls L_ANZ_OZ.
    ''' </summary>
    Private Sub BSANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles BSANZ.ClickCell

        Dim iRow As UltraGridRow
        If StartMerker = True Then Exit Sub
        If BSANZ.ActiveCell Is Nothing Then Exit Sub

        Try
            ' If OZ_ cannot be read, the click is silently ignored.
            OZAktuell = iBSStr(BSANZ.ActiveRow.Cells("OZ_").Value)
        Catch ex As Exception
            Exit Sub
        End Try
        Cursor.Current = Cursors.WaitCursor
        LEPO = OZAktuell
        For Each iRow In OZANZ.Rows
            If L_HOLE_OZ(iRow) = True Then Exit For
        Next
        L_ANZ_OZ()
    End Sub
End Class
