' Handles choosing a print template by loading that template's comment, lays out two dropdowns,
' and switches between UPB and F5. Its renumbering flow zeroes the project's cost-type figures,
' opens the numbering dialog and then calls L_HOLE_PR. Other routines load the project's full
' KABKOA set, fill the cost-type dropdown from a fixed table, show the project's Bauakte path, and
' read or write the KAVOR record whose five integer shares are summed. All database work uses
' cnnPGMKAIBS with positional ODBC parameters. Errors are passed to Fehlermeldung.
Imports System.Data.SqlClient
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports GL

Partial Friend Class KAL265
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '
    ' KALKULATION
    '------------

    Private Sub DD_DV_ValueChanged(sender As Object, e As EventArgs) Handles DD_DV.ValueChanged

        ' While StartMerker is True the handler does nothing, so no file is read and the dropdown
        ' is not toggled.
        If StartMerker Then Exit Sub
        ' The box is cleared first so that a failed read leaves it empty rather than showing the
        ' previous template's comment.
        DRUVOR_KOM.Text = ""
        Dim LLK As New LLKommentar
        Try
            Dim Fle() As String
            ' Only the text before the first "-->" is used as the file name, so
            ' "Rechnung-->Standard" gives DRUCKVORLAGEN\Rechnung.LST; a value with no "-->" is
            ' used whole.
            Fle = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
            ' A null Value, a failed split or a failed read all land in the empty Catch, so the
            ' user sees only an empty comment box.
            LLK.LeseKommentar(DRUCKVORLAGEN & "\" & Fle(0) & ".LST", iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
        Catch ex As Exception
        End Try
        ' Reached on success and failure alike, because the Catch above does not leave the method.
        DD_DV.ToggleDropdown()
    End Sub
    ''' <summary>
    ''' Hides the headers and every column except KOMM, which is shown 500 wide in the FARBE_ANZ
    ''' colours.
    ''' </summary>
    Private Sub DRUVOR_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout

        Try
            Dim Band As UltraGridBand = e.Layout.Bands(0)
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            Band.ColHeadersVisible = False
            Dim C As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each C In Band.Columns
                C.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                C.Header.Appearance.BackColor = HeaderFarbe
                C.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case C.Key.ToLower
                    Case "komm"
                        C.Header.Caption = "Kommentar"
                        C.Width = 500
                        C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        C.CellAppearance.ForeColor = FARBE_ANZ_V
                        C.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        C.Hidden = True
                End Select
            Next
            Dim I As Integer = -1
            I = I + 1
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = I
        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim FMELD As New Fehlermeldung(ST, ex, False, "")
        End Try

    End Sub


    ''' <summary>
    ''' With ART "AUS", UPB is hidden and F5 shown. Any other ART resets UPB to 0, gives it F5's
    ''' width, swaps the two and sets a range of 0 to V_MAX with step 1.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            F5.Show()
        Else
            UPB.Value = 0
            UPB.Width = F5.Width
            F5.Hide()
            UPB.Show()
            UPB.Maximum = V_MAX
            ' UPB_WiN chooses between the themed default fill and the explicit UPB_FARBE colours.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If
    End Sub

    Private Sub L_NR()

        '### Setzen / Korrektur der Kalkulationsnummern
        '   =========================================

        If iBSVariante = iBSEnumVariante.Anzeigen Then Exit Sub

        '### Archivierte Projekte können nicht nummeriert werden
        Try
            ' The empty Catch means that a missing dtKASPST row or ARCHIV column does not block
            ' numbering; only an explicit "T" stops it.
            If iBSStr(dtKASPST.Rows(0)("ARCHIV")).Trim = "T" Then Exit Sub
        Catch
        End Try

        '### Selektierte Kostenarten nullsetzen
        L_KA_UP()

        '### Form laden
        Dim dlg As New KABNR220
        ' Reached whatever L_KA_UP did, since it reports no result; after "no cost types" or a
        ' save error the dialog still opens.
        dlg.ShowInTaskbar = False
        Try
            ' The form stays disabled while the modal dialog is open, and Finally re-enables it.
            ' After an error, Exit Sub skips L_HOLE_PR, so the grid is not reloaded.
            Enabled = False
            dlg.ShowDialog()
            dlg.Dispose()
        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim FMELD As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try

        L_HOLE_PR()
    End Sub

    ''' <summary>
    ''' Loads all KABKOA rows of PR_FIRMA and PROJEKT_NR into dtKABKOA, sets their cost and hour
    ''' columns to zero and writes them back through daKABKOA.
    ''' </summary>
    Sub L_KA_UP()
        '### Kostenarten Nullsetzen ###
        Dim CMD As New Odbc.OdbcCommand
        ' Refresh paints the status text before the database work blocks the UI thread.
        iBS_SetStatusText("Nullsetzen der Kostenarten aktiv...")
        Me.Refresh()
        '### Hole KABKOA ######################################################"
        Try
            CMD.Parameters.Clear()
            CMD.Connection = cnnPGMKAIBS
            CMD.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
            ' The "?" placeholders are positional, so the parameters must be added in SQL order:
            ' FIRMA first, then PROJEKT.
            CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            CMD.CommandType = CommandType.Text
            daKABKOA.SelectCommand = CMD
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

            ' With no rows, a one-button message (T0 text, OK on B0) is shown and the method
            ' returns. Nothing is saved, and the status text stays set because the clearing step
            ' is never reached.
            If dtKABKOA.Rows.Count = 0 Then 'Keine Kostenarten gefunden
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
        Catch ex As Exception
            '### Hole Kostenarten kan net ###
            Dim ST As New StackTrace(True)
            Dim FMELD As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            If CMD IsNot Nothing Then CMD.Dispose()
        End Try

        '##########################
        '### Kostenarten Nullen ###
        For I = 0 To dtKABKOA.Rows.Count - 1

            ' Ten KOS_ cost columns and six hour columns are set to 0 in every row; each
            ' assignment marks the row Modified, so the Update below writes every row back.
            dtKABKOA.Rows(I)("KOS_D") = 0
            dtKABKOA.Rows(I)("KOS_I") = 0
            dtKABKOA.Rows(I)("KOS_U") = 0
            dtKABKOA.Rows(I)("KOS_F") = 0
            dtKABKOA.Rows(I)("KOS_V") = 0
            dtKABKOA.Rows(I)("KOS_NEP") = 0
            dtKABKOA.Rows(I)("KOS_VA") = 0
            dtKABKOA.Rows(I)("KOS_FA") = 0
            dtKABKOA.Rows(I)("KOS_GS") = 0
            dtKABKOA.Rows(I)("KOS_IST") = 0
            dtKABKOA.Rows(I)("STUNDEN") = 0
            dtKABKOA.Rows(I)("STUNDEN_F") = 0
            dtKABKOA.Rows(I)("STD_VA") = 0
            dtKABKOA.Rows(I)("STD_FA") = 0
            dtKABKOA.Rows(I)("STD_GS") = 0
            dtKABKOA.Rows(I)("STD_IST") = 0
        Next

        '#######################################################

        '### Kostenarten sichern
        Try
            ' If saving fails, the method returns before the status line is cleared.
            daKABKOA.Update(dtKABKOA)
        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim FMELD As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        End Try

        '### Statuszeile löschen
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Loads the project's cost types sorted by GRUPPE and then NUMMER. KABKOA_I becomes the last
    ''' valid row index, -1 for an empty set, so a loop from 0 to KABKOA_I runs zero times.
    ''' </summary>
    Private Sub L_HOLE_KA()

        Dim CMD As New Odbc.OdbcCommand
        CMD.Parameters.Clear()

        Try
            '### ------ Hole Kostenarten -------
            CMD.Connection = cnnPGMKAIBS
            CMD.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY GRUPPE ASC, NUMMER ASC"
            CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            CMD.CommandType = CommandType.Text
            daKABKOA_ALLE.SelectCommand = CMD
            ' The table is replaced before Fill. If Fill throws, dtKABKOA_ALLE is left empty while
            ' KABKOA_I keeps its previous value.
            dtKABKOA_ALLE = New DataTable
            daKABKOA_ALLE.Fill(dtKABKOA_ALLE)

            '### Anzahl der Kostenarten (i - variable)
            KABKOA_I = dtKABKOA_ALLE.Rows.Count - 1

        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim FMELD As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            If CMD IsNot Nothing Then CMD.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Builds a fixed six-row key/label table: L Lohn, M Material, G Geräte, S Sonstiges, N
    ''' Nachunternehmer, K Keine Verrechnung.
    ''' </summary>
    Private Sub L_HOLE_DK()

        '### DATA-DICTIONARY wird geholt
        Dim ddt As New DataTable
        ddt.Columns.Add("KEY", GetType(String))
        ddt.Columns.Add("DAT", GetType(String))

        ddt.Rows.Add("L", "Lohn")
        ddt.Rows.Add("M", "Material")
        ddt.Rows.Add("G", "Geräte")
        ddt.Rows.Add("S", "Sonstiges")
        ddt.Rows.Add("N", "Nachunternehmer")
        ddt.Rows.Add("K", "Keine Verrechnung")

        ' DataSource is cleared first so the dropdown rebinds to the new table rather than keeping
        ' the old binding.
        DD_KA.DataSource = Nothing
        DD_KA.DataSource = ddt
        DD_KA.DisplayMember = "DAT"
        ' The bound value is the one-letter key and the label is only displayed, so picking
        ' "Geräte" stores "G".
        DD_KA.ValueMember = "KEY"

    End Sub

    ''' <summary>
    ''' Puts every column into one group T1 with a single level. Only DAT is visible, with disabled
    ''' cells and no row filtering, and columns auto-fit with empty rows shown.
    ''' </summary>
    Private Sub DD_KA_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DD_KA.InitializeLayout

        Try
            Dim Band As UltraGridBand = e.Layout.Bands(0)
            DD_KA.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Band.LevelCount = 1
            Band.GroupHeadersVisible = False
            Band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            For Each C In Band.Columns
                C.CellActivation = Activation.Disabled
                C.Group = Band.Groups("T1")
                Select Case C.Key.ToLower
                    Case "dat"
                        C.Header.Caption = "Kostenart"
                        C.Header.ToolTipText = "Kostenart."
                        C.Width = 140
                        C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        C.Header.Appearance.BackColor = HeaderFarbe
                        C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        C.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        C.Level = 0
                    Case Else
                        C.Hidden = True
                End Select
            Next
            Dim I As Integer = 0
            ' DAT is placed at visible position 0.
            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = I
            I = I + 1

        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim FMELD As New Fehlermeldung(ST, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' BA_ANZ is hidden first, so it is shown only when a path is actually built. Nothing is read
    ''' when BAUAKTE is empty.
    ''' </summary>
    Private Sub L_HOLE_BA()
        Dim CMD2 As New Odbc.OdbcCommand
        BA_ANZ.Hide()
        If BAUAKTE <> "" Then
            'hole Bauakte
            BAUAKTE_PROJEKT = ""
            CMD2.Parameters.Clear()
            Try
                CMD2.Connection = cnnPGMKAIBS
                CMD2.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                CMD2.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                CMD2.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                CMD2.CommandType = CommandType.Text
                daKABPRZ.SelectCommand = CMD2
                dtKABPRZ = New DataTable
                daKABPRZ.Fill(dtKABPRZ)
                ' A project with no KABPRZ row returns here; the Finally still disposes CMD2.
                If dtKABPRZ.Rows.Count = 0 Then Exit Sub
                ' DATEN is a keyed string read with GetItemID. A blank TEXT_250 leaves H_TX
                ' unchanged instead of clearing it.
                If iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "TEXT_250")).Trim = "" Then
                Else
                    H_TX.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "TEXT_250")).Trim
                End If
                If iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "BAUAKTE")).Trim <> "" Then
                    Dim BA_NAME As String = iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "BAUAKTE")).Trim
                    '
                    If BA_NAME.Length > 4 Then
                        ' Example: BAUAKTE "Akten" with name "P12345" gives Akten\P12345; if
                        ' BAUAKTE_PR is "Plan", it gives Akten\P12345\Plan.
                        If iBSStr(BAUAKTE_PR).Trim = "" Then
                            BAUAKTE_PROJEKT = BAUAKTE & "\" & iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "BAUAKTE")).Trim
                        Else
                            BAUAKTE_PROJEKT = BAUAKTE & "\" & iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "BAUAKTE")).Trim & "\" & BAUAKTE_PR
                        End If
                        BA_ANZ.Value = BAUAKTE_PROJEKT
                        BA_ANZ.Show()
                    End If
                End If


            Catch ex As Exception

                Dim ST As New StackTrace(True)
                Dim FMELD As New Fehlermeldung(ST, ex, False, "")

            Finally
                If CMD2 IsNot Nothing Then CMD2.Dispose()

            End Try

        End If
    End Sub


    ''' <summary>
    ''' Reads the single KAVOR row whose PROGRAMM and BENUTZER are both "EFB" and loads its five
    ''' shares into H_LO to H_NU.
    ''' </summary>
    Private Sub L_HOLE_EF()

        Dim CMD As New Odbc.OdbcCommand
        CMD.Parameters.Clear()

        Try

            CMD.Connection = cnnPGMKAIBS
            CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            CMD.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "EFB"
            CMD.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "EFB"
            CMD.CommandType = CommandType.Text
            daKAVOR.SelectCommand = CMD
            ' Clear before Fill stops rows piling up across calls; dtKAVOR must already exist,
            ' because it is not created here.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives insert, update and delete commands from the select, so Update
            ' can write the row. True makes the generated parameters use column names.
            Dim CB As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = CB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = CB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = CB.GetDeleteCommand(True)
            Dim SDRVOR As String = ""
            ' A missing row is created and saved at once with LO, MA, GE and NU set to "0"; SO is
            ' read like the others but is not seeded here.
            If dtKAVOR.Rows.Count = 0 Then
                Dim DR As DataRow = dtKAVOR.NewRow
                PutItemID(SDRVOR, "LO", "0")
                PutItemID(SDRVOR, "MA", "0")
                PutItemID(SDRVOR, "GE", "0")
                PutItemID(SDRVOR, "NU", "0")
                DR("DRVOR") = SDRVOR
                DR("PROGRAMM") = "EFB"
                DR("BENUTZER") = "EFB"
                dtKAVOR.Rows.Add(DR)
                daKAVOR.Update(dtKAVOR)
            Else
                ' Only the first matching row is used.
                SDRVOR = dtKAVOR.Rows(0)("DRVOR")
            End If

            H_LO.Value = iBSInt(GetItemID(SDRVOR, "LO"))
            H_MA.Value = iBSInt(GetItemID(SDRVOR, "MA"))
            H_GE.Value = iBSInt(GetItemID(SDRVOR, "GE"))
            H_SO.Value = iBSInt(GetItemID(SDRVOR, "SO"))
            H_NU.Value = iBSInt(GetItemID(SDRVOR, "NU"))
        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim FMELD As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            If CMD IsNot Nothing Then CMD.Dispose()
        End Try
        ' Reached only on success, since the Catch exits; for example, 40+30+10+0+20 gives 100.
        H_SUM.Value = H_LO.Value + H_MA.Value + H_GE.Value + H_SO.Value + H_NU.Value
    End Sub
    ''' <summary>
    ''' Re-reads the EFB row and writes the five H_ values back into its DRVOR string.
    ''' </summary>
    Private Sub L_SETZE_EF()

        Dim CMD As New Odbc.OdbcCommand

        CMD.Parameters.Clear()

        Try

            CMD.Connection = cnnPGMKAIBS
            CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            CMD.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "EFB"
            CMD.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "EFB"
            CMD.CommandType = CommandType.Text
            daKAVOR.SelectCommand = CMD
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim CB As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = CB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = CB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = CB.GetDeleteCommand(True)
            Dim SDRVOR As String = ""
            ' Rows(0) requires the row to exist, which L_HOLE_EF ensures. Without it, the
            ' IndexOutOfRange error goes to Fehlermeldung and nothing is saved.
            SDRVOR = dtKAVOR.Rows(0)("DRVOR")
            With dtKAVOR.Rows(0)
                ' Each value is stored through iBSInt, so only integers are kept.
                PutItemID(SDRVOR, "LO", iBSInt(H_LO.Value))
                PutItemID(SDRVOR, "MA", iBSInt(H_MA.Value))
                PutItemID(SDRVOR, "GE", iBSInt(H_GE.Value))
                PutItemID(SDRVOR, "SO", iBSInt(H_SO.Value))
                PutItemID(SDRVOR, "NU", iBSInt(H_NU.Value))
                .Item("DRVOR") = SDRVOR
                .Item("PROGRAMM") = "EFB"
                .Item("BENUTZER") = "EFB"
            End With

            ' The values written above leave PROGRAMM and BENUTZER unchanged, so the WHERE filter
            ' still finds the row on the next read.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim FMELD As New Fehlermeldung(ST, ex, False, "")
        Finally
            If CMD IsNot Nothing Then CMD.Dispose()
        End Try
    End Sub

End Class
