' Loads one firm's material entries for the chosen catalog from the KASMAT table over ODBC, turns
' each row into display strings in a ten-column table and binds a view of it to the MAANZ grid.
' The grid's key, row-activation and click handlers then copy the active row's MNR value into
' H_NUMMER and call L_ANZ. dtKASMAT, dtMAT and dvKASMAT are form fields that each load replaces.
' L_HOLE_MA must run before the grid has rows for those handlers to act on, and StartMerker being
' True makes each of them return at once.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reads all KASMAT rows for MA_FIRMA and the catalog in DD_KAT, formats them into dtMAT and
    ''' shows them in MAANZ in place of XXANZ. It also closes the tsm_KW dropdown on every path out.
    ''' </summary>
    Private Sub L_HOLE_MA()

        iBS_SetStatusText("Einlesen Material aktiv...")
        Me.Refresh()

        ' The grid is unbound before the tables behind it are replaced during the load.
        MAANZ.DataSource = Nothing          '14.09.2011 beim Script-Lauf wir sonst die Anzege leergefegt, der GlobVer wird nicht aktualisiert 

        ' Both sides are trimmed first, so padding in the catalog value does not change whether F8
        ' and F12 are shown.
        If IBSStr(lka_ma).Trim = IBSStr(DD_KAT.Value).Trim Then
            F8.Visible = False    'Button Massen-Material 
            F12.Visible = False    'Button Import-Material
        Else
            F8.Visible = True    'Button Massen-Material 
            F12.Visible = True    'Button Import-Material
        End If

        Dim oCMD As OdbcCommand = New OdbcCommand

        oCMD.Parameters.Clear()
        Try

            'Fetch Records from Kalkulationssätze
            oCMD.Connection = cnnPGMKAIBS
            ' The three placeholders are filled by position in the order the parameters are added
            ' below, so the Add calls must keep this order.
            oCMD.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
            oCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = MA_FIRMA
            oCMD.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
            ' The lower bound is passed as a character value, so the database compares NUMMER as
            ' text.
            oCMD.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            oCMD.CommandType = CommandType.Text

            daKASMAT.SelectCommand = oCMD

            dtKASMAT = New DataTable   'KASMAT Tabelle initialisieren
            dtKASMAT.Clear()
            daKASMAT.Fill(dtKASMAT)
            ' An empty result leaves the grid unbound, because DataSource was cleared above. The
            ' Finally block still disposes the command, and the menu dropdown is closed here.
            If dtKASMAT.Rows.Count = 0 Then
                iBS_SetStatusText("")
                tsm_KW.DropDown.Close()
                Exit Sub
            End If
            ' L_PB_ANZ is called with "EIN" and the row count before the loop and with "AUS" and 0
            ' after it. UPB is stepped once per row in between.
            L_PB_ANZ("EIN", dtKASMAT.Rows.Count)

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            dtMAT = New DataTable
            dtMAT.Columns.Add("MNR", GetType(System.String))
            dtMAT.Columns.Add("BEZ", GetType(System.String))
            dtMAT.Columns.Add("EPN", GetType(System.String))
            dtMAT.Columns.Add("PRO", GetType(System.String))
            dtMAT.Columns.Add("EPB", GetType(System.String))
            dtMAT.Columns.Add("ME_", GetType(System.String))
            dtMAT.Columns.Add("VOM", GetType(System.String))
            dtMAT.Columns.Add("ALL", GetType(System.String))
            dtMAT.Columns.Add("WG_", GetType(System.String))
            dtMAT.Columns.Add("KA_", GetType(System.String))

            '******************************************************************************************
            'Hauptliste Einträge vorbereiten
            '******************************************************************************************

            Dim counter As Integer = 0
            Dim i_nummer As String
            Dim i_kbez1 As String
            Dim i_kpreis As String
            Dim i_rab_pro As String
            Dim i_kaLs As String
            Dim i_me1 As String
            Dim i_kpreis_vom As String
            Dim i_frei1 As String
            Dim i_wg_klV As String
            Dim i_ka_klV As String
            Dim g_kpreis As Decimal
            Dim g_Rab_dm As Decimal
            Dim g_Rab_pro As Decimal

            Dim r As DataRow     'Datarow für alle Zeilen
            Dim MaxRowFirm As Integer

            For i As Integer = 0 To dtKASMAT.Rows.Count - 1

                UPB.PerformStep()

                ' The status text is refreshed every 100 rows, at i = 100, 200 and so on, but not
                ' at i = 0.
                counter = i Mod 100
                If counter = 0 And i > 0 Then
                    iBS_SetStatusText("Einlesen Material|Artikel ['" & CStr(i) & "' von'" & CStr(dtKASMAT.Rows.Count) & "'] aktiv...")
                    Me.Refresh()
                End If

                r = dtKASMAT.Rows(i)          ' Setze die entsprechende Datenzeile
                MaxRowFirm = dtKASMAT.Rows.Count    'Größe der Datamenge

                i_nummer = IBSStr(dtKASMAT.Rows(i).Item("NUMMER")).Trim
                i_kbez1 = IBSStr(dtKASMAT.Rows(i).Item("KBEZ")).Trim
                i_me1 = IBSStr(dtKASMAT.Rows(i).Item("ME")).Trim
                ' The format adds group separators and two decimals using the current culture. A
                ' price or percentage of zero is shown as an empty cell instead of 0.00.
                i_kpreis = IBSDec(dtKASMAT.Rows(i).Item("KPREIS")).ToString("###,###,##0.00")
                If IBSDec(dtKASMAT.Rows(i).Item("KPREIS")) = 0 Then i_kpreis = ""
                i_rab_pro = IBSDec(dtKASMAT.Rows(i).Item("RAB_PRO")).ToString("###,###,##0.00")
                If IBSDec(dtKASMAT.Rows(i).Item("RAB_PRO")) = 0 Then i_rab_pro = ""
                i_kpreis_vom = CStr(IBSDate(dtKASMAT.Rows(i).Item("KPREIS_VOM")).Date)
                ' A date whose text begins with "00" is treated as no date, which leaves the VOM
                ' column empty.
                If i_kpreis_vom.Substring(0, 2) = "00" Then i_kpreis_vom = Nothing
                g_kpreis = IBSDec(dtKASMAT.Rows(i).Item("KPREIS"))
                g_Rab_pro = IBSDec(dtKASMAT.Rows(i).Item("RAB_PRO"))
                ' The percentage discount is applied first. For example, KPREIS 100 and RAB_PRO 15
                ' give 100 - 15 = 85.00.
                i_kaLs = Math.Round(g_kpreis - ((g_kpreis * g_Rab_pro) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                If g_kpreis = 0 Then i_kaLs = ""
                g_Rab_dm = IBSDec(dtKASMAT.Rows(i).Item("RAB_DM"))
                ' A nonzero RAB_DM amount replaces the percentage result. For example, KPREIS 100
                ' and RAB_DM 12.5 give 87.50, even if RAB_PRO is also set.
                If Not g_Rab_dm = 0 Then
                    i_kaLs = Math.Round(g_kpreis - g_Rab_dm, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    If g_kpreis = 0 Then i_kaLs = ""
                End If

                ' The ALL column holds the number and description joined without a separator, so
                ' "4711" and "Kabel" become "4711Kabel".
                i_frei1 = i_nummer & i_kbez1
                i_wg_klV = IBSStr(dtKASMAT.Rows(i).Item("WG")).Trim
                i_ka_klV = IBSStr(dtKASMAT.Rows(i).Item("KA")).Trim
                ' 1.ebene 
                dtMAT.Rows.Add(i_nummer, i_kbez1, i_kpreis, i_rab_pro, i_kaLs, i_me1, i_kpreis_vom, i_frei1, i_wg_klV, i_ka_klV)

            Next

            L_PB_ANZ("AUS", 0)
            iBS_SetStatusText("")
            Me.Refresh()

            ' The flags matre and magru are reset, and the new view starts with an empty filter,
            ' so every loaded row is visible.
            matre = False
            magru = False
            dvKASMAT = New DataView(dtMAT)
            dvKASMAT.RowFilter = ""

            MAANZ.DataSource = dvKASMAT         'Durchgeschleift
            MAANZ.Show()
            XXANZ.Hide()

        Catch ex As Exception
            ' Errors are passed to a new Fehlermeldung along with the current stack trace. The
            ' instance is not stored.
            Dim SE As New System.Diagnostics.StackTrace()
            Dim GMM As New Fehlermeldung(SE, ex, False, "")
        Finally
            If Not oCMD Is Nothing Then oCMD.Dispose()
        End Try
        ' This is reached after an error too; the early exit on an empty result closes it itself.
        tsm_KW.DropDown.Close()

    End Sub

    ''' <summary>
    ''' Focus moves to the grid as soon as the pointer enters it, so the grid receives the key
    ''' events below without a click first.
    ''' </summary>
    Private Sub MAANZ_MouseEnter(sender As Object, e As EventArgs) Handles MAANZ.MouseEnter
        MAANZ.Focus()
    End Sub

    ''' <summary>
    ''' The navigation keys are mapped to grid actions, and e.Handled stops the grid's own handling
    ''' of the same key. Keys not listed here keep their default behaviour.
    ''' </summary>
    Private Sub MAANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles MAANZ.KeyDown


        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue
            Case Keys.Up
                MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True

            Case Keys.Down
                MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True

            ' Right and Left move in tab order, so at the end of a row they can continue into the
            ' next or previous row.
            Case Keys.Right
                MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                e.Handled = True

            Case Keys.Left
                MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True

            Case Keys.PageDown
                MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownCell, False, False)
                e.Handled = True

            Case Keys.PageUp
                MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpCell, False, False)
                e.Handled = True

            Case Keys.Home
                MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstCellInRow, False, False)
                e.Handled = True

            Case Keys.End
                MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastCellInRow, False, False)
                e.Handled = True

            ' Enter loads the active row's MNR into H_NUMMER before calling L_ANZ. With no active
            ' row, the key is only consumed.
            Case Keys.Enter
                If MAANZ.ActiveRow Is Nothing Then
                    e.Handled = True
                    Exit Sub
                End If
                Try
                    H_NUMMER.Value = IBSStr(MAANZ.ActiveRow.Cells("MNR").Value).Trim
                    L_ANZ()
                Catch ex As Exception
                    H_NUMMER.Value = IBSStr(MAANZ.ActiveRow.Cells("MNR").Value).Trim
                    L_ANZ()
                End Try
                e.Handled = True
        End Select

    End Sub

    Private Sub MAANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles MAANZ.AfterRowActivate
        ' The guard relies on the exact caption text of F2. If that caption changes, activation
        ' loads the row even in that mode.
        If F2.Text = "F2: Struktur Aus" Then Exit Sub
        If StartMerker = True Then Exit Sub

        If MAANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If

        Try
            H_NUMMER.Value = IBSStr(MAANZ.ActiveRow.Cells("MNR").Value).Trim
            L_ANZ()
        Catch ex As Exception
            H_NUMMER.Value = IBSStr(MAANZ.ActiveRow.Cells("MNR").Value).Trim
            L_ANZ()
        End Try

    End Sub

    ''' <summary>
    ''' Clicking a cell works like activating a row, and it also hides SUEIN if it is showing.
    ''' </summary>
    Private Sub MAANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles MAANZ.ClickCell
        If StartMerker = True Then Exit Sub
        If MAANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If
        If F2.Text = "F2: Struktur Aus" Then Exit Sub
        If SUEIN.Visible = True Then SUEIN.Visible = False 'Infobutton ausschalten bei click
        Try
            H_NUMMER.Value = IBSStr(MAANZ.ActiveRow.Cells("MNR").Value).Trim
            L_ANZ()
        Catch ex As Exception
            H_NUMMER.Value = IBSStr(MAANZ.ActiveRow.Cells("MNR").Value).Trim
            L_ANZ()
        End Try

    End Sub

End Class
