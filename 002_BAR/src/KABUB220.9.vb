' Handles startup, saved user presets, fonts, the distribution-choice grid, key routing and
' field-to-control loading for the KABUB220 form. L_START opens both ODBC connections, gives the
' KABULV, KABKOA and KABPRZ adapters their table structure and generated write commands, then runs
' the loaders in a fixed order and shows the starting totals. L_SETZE_VG packs window geometry and
' menu states into the DRVOR string of the user's KAVOR row and writes it back through a command
' builder. StartMerker is shared state: L_START sets it, the first Enter on VERTEILUNG clears it,
' and while it is set VERTEILUNG_ValueChanged does nothing.
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Class KABUB220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Eigene Prozeduren - Every"

    Private Sub L_SETZE_VG()
        ' Setzen der Vorgaben
        If EndeMerker = True Then
            Exit Sub
        End If
        EndeMerker = True
        Dim odb_Command As New Odbc.OdbcCommand
        odb_Command.Parameters.Clear()
        Try
            odb_Command.Connection = cnnPGMKAIBS
            ' Both parameters are positional "?" markers, so they must be added in the same order
            ' as they appear in the SQL text.
            odb_Command.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            odb_Command.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            odb_Command.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            odb_Command.CommandType = CommandType.Text
            daKAVOR.SelectCommand = odb_Command
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives its commands from the SELECT just assigned, so SelectCommand
            ' must be set and filled first; passing True names parameters after the columns.
            Dim cb_Update As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb_Update.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb_Update.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb_Update.GetDeleteCommand(True)
            Dim x_STR As String = ""
            ' If the user has no KAVOR row for this program, Rows(0) throws and control goes to
            ' the outer Catch, which shows the error dialog; no new row is inserted here.
            x_STR = dtKAVOR.Rows(0).Item("DRVOR")
            With dtKAVOR.Rows(0)
                If Me.WindowState = FormWindowState.Maximized Then
                    PutItemID(x_STR, "MERKER_MAX", "T")
                Else
                    PutItemID(x_STR, "MERKER_MAX", "F")
                End If
                PutItemID(x_STR, "X_POS", CStr(Location.X))
                PutItemID(x_STR, "Y_POS", CStr(Location.Y))
                PutItemID(x_STR, "ME_X", CStr(Me.Width))
                PutItemID(x_STR, "ME_Y", CStr(Me.Height))

                Try
                    ' "A" and "M" are stored directly; other values are stored only if they sort
                    ' between "1" and "ZZZZ", so "P" is saved too. Any value outside that range
                    ' leaves REST_KA as it was, and an exception is swallowed so the rest of the
                    ' preset still saves.
                    If VERTEILUNG.Value = "A" Or VERTEILUNG.Value = "M" Then
                        PutItemID(x_STR, "REST_KA", CStr(VERTEILUNG.Value))
                    ElseIf VERTEILUNG.Value >= "1" And VERTEILUNG.Value <= "ZZZZ" Then
                        PutItemID(x_STR, "REST_KA", CStr(VERTEILUNG.Value))
                    End If
                Catch ex As Exception

                End Try

                Dim x_Pos As Integer = 0
                x_Pos = SPLITTER_VER.SplitterDistance

                PutItemID(x_STR, "SPLITTER_VER", CStr(x_Pos))

                If tsm_SCHRIST.Checked = True Then
                    PutItemID(x_STR, "tsm_SCHRIST", "T")
                Else
                    PutItemID(x_STR, "tsm_SCHRIST", "F")
                End If
                If tsm_TT.Checked = True Then
                    PutItemID(x_STR, "tsm_TT", "T")
                Else
                    PutItemID(x_STR, "tsm_TT", "F")
                End If
                If tsm_EXART_EXCEL.Checked = True Then
                    PutItemID(x_STR, "EXART_EXCEL", "T")
                Else
                    PutItemID(x_STR, "EXART_EXCEL", "F")
                End If
                If tsm_EXART_PDF.Checked = True Then
                    PutItemID(x_STR, "EXART_PDF", "T")
                Else
                    PutItemID(x_STR, "EXART_PDF", "F")
                End If
                If tsm_QUER.Checked = True Then
                    PutItemID(x_STR, "PDF_QUER", "T")
                Else
                    PutItemID(x_STR, "PDF_QUER", "F")
                End If

                If tsm_NEKA_BGK.Checked = True Then
                    PutItemID(x_STR, "tsm_NEKA_BGK", "T")
                Else
                    PutItemID(x_STR, "tsm_NEKA_BGK", "F")
                End If
                If tsm_NEKA_AGK.Checked = True Then
                    PutItemID(x_STR, "tsm_NEKA_AGK", "T")
                Else
                    PutItemID(x_STR, "tsm_NEKA_AGK", "F")
                End If
                If tsm_NEKA_WUG.Checked = True Then
                    PutItemID(x_STR, "tsm_NEKA_WUG", "T")
                Else
                    PutItemID(x_STR, "tsm_NEKA_WUG", "F")
                End If
                If tsm_BGK.Checked = True Then
                    PutItemID(x_STR, "tsm_BGK", "T")
                Else
                    PutItemID(x_STR, "tsm_BGK", "F")
                End If

                ' The first checked item wins in the order 09, 10, 11, 12; when none is checked,
                ' GRAD is saved as "8".
                If tsm_09.Checked = True Then
                    PutItemID(x_STR, "GRAD", "9")
                ElseIf tsm_10.Checked = True Then
                    PutItemID(x_STR, "GRAD", "10")
                ElseIf tsm_11.Checked = True Then
                    PutItemID(x_STR, "GRAD", "11")
                ElseIf tsm_12.Checked = True Then
                    PutItemID(x_STR, "GRAD", "12")
                Else
                    PutItemID(x_STR, "GRAD", "8")
                End If

                Try
                    ' If the grid has no active row, reading ActiveRow.Height throws and the
                    ' stored row height is simply left unchanged.
                    PutItemID(x_STR, "BGEIN_ZH", CStr(iBSInt(BGEIN.ActiveRow.Height)))
                Catch ex As Exception

                End Try

                Try
                    PutItemID(x_STR, "DRANZ_ZH", CStr(iBSInt(DRANZ.ActiveRow.Height)))
                Catch ex As Exception

                End Try
                ' PROGRAMM and BENUTZER are set to the same values used in the WHERE clause.
                .Item("DRVOR") = x_STR
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER
            End With
            ' Sends the changed row through the UpdateCommand generated above.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            ' ASKText is reset and then filled as PutItemID entries, with only T0 and B0 carrying
            ' text, before ASK is called with DollarStatus set to 0.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorlagen")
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
        Finally
            ' Runs on success and on failure, so the command is always disposed.
            If odb_Command IsNot Nothing Then
                odb_Command.Dispose()
            End If
        End Try

    End Sub

    Public Sub L_START()

        KASOUT.START_INI()

        ' Fonts are set before PALAB and before any data is loaded.
        L_SCHRIST()

        PALAB(CType(Me, Control))

        ' The flag is raised before loading, so VERTEILUNG_ValueChanged ignores value changes made
        ' during startup.
        StartMerker = True

        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' A failed open only sets DollarStatus to -999; startup continues, and the first Fill
            ' below then fails, reports through Fehlermeldung and leaves L_START.
            DollarStatus = -999
        End Try
        BGEIN.Hide()
        KAANZ.Hide()

        Me.Text = Me_Text

        Me.iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        ' On screens lower than 991 pixels the form is shrunk to the screen height minus 50 (for
        ' example 900 becomes 850). Panel1 loses its bottom anchor so it keeps its size instead of
        ' shrinking with the form.
        If SCREEN_VER < 991 Then
            Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            Me.Height = SCREEN_VER - 50
        End If

        Dim odb_Com As New Odbc.OdbcCommand

        odb_Com.Parameters.Clear()
        Try
            odb_Com.Connection = cnnPGMKAIBS
            ' With the FIRMA = -1 filter this query serves as the structure source: Fill gives
            ' dtKABULV its columns, and the builder below derives its insert, update and delete
            ' commands from this SELECT.
            odb_Com.CommandText = "SELECT * FROM KABULV WHERE FIRMA = -1"
            odb_Com.CommandType = CommandType.Text
            daKABULV.SelectCommand = odb_Com
            dtKABULV = New DataTable
            daKABULV.Fill(dtKABULV)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Feh As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try
        Try
            ' The builder is kept in a field alongside its adapter. A failure here or in any Fill
            ' leaves L_START early, so the remaining adapters and all loaders below are skipped.
            cbKABULV = New Odbc.OdbcCommandBuilder(daKABULV)
            daKABULV.InsertCommand = cbKABULV.GetInsertCommand(True)
            daKABULV.UpdateCommand = cbKABULV.GetUpdateCommand(True)
            daKABULV.DeleteCommand = cbKABULV.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Feh As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        Dim odb_Com_dtb As New Odbc.OdbcCommand

        odb_Com_dtb.Parameters.Clear()
        Try
            odb_Com_dtb.Connection = cnnPGMKAIBS
            ' Same pattern as KABULV: dtKABKOA gets its columns and the builder its source SELECT.
            odb_Com_dtb.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = -1"
            odb_Com_dtb.CommandType = CommandType.Text
            daKABKOA.SelectCommand = odb_Com_dtb
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Feh As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try
        Try
            cbKABKOA = New Odbc.OdbcCommandBuilder(daKABKOA)
            daKABKOA.InsertCommand = cbKABKOA.GetInsertCommand(True)
            daKABKOA.UpdateCommand = cbKABKOA.GetUpdateCommand(True)
            daKABKOA.DeleteCommand = cbKABKOA.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Feh As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        Dim odb_Com_PRZ As New Odbc.OdbcCommand

        odb_Com_PRZ.Parameters.Clear()
        Try
            odb_Com_PRZ.Connection = cnnPGMKAIBS
            ' Same pattern for KABPRZ, the third and last adapter set up before the loaders run.
            odb_Com_PRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
            odb_Com_PRZ.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = odb_Com_PRZ
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Feh As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try
        Try
            cbKABPRZ = New Odbc.OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Feh As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        ' These loaders run only after all three adapters are configured, and in this fixed order.
        L_PB_ANZ("AUS", 0)

        L_HOLE_VG()

        L_HOLE_VL()

        L_HOLE_BA()

        L_NR()

        L_HOLE_KA()

        L_ANZ()

        Dim dec_GS As Decimal
        ' dec_GS starts at 0 and holds whatever L_HOLE_PS leaves in it; it feeds the three sum
        ' fields at the end.
        L_HOLE_PS(dec_GS)

        SU_SOL.Appearance.ForeColor = FARBE_ANZ_V
        SU_SOL.Appearance.BackColor = FARBE_ANZ_H
        SU_IST.Appearance.ForeColor = FARBE_ANZ_V
        SU_IST.Appearance.BackColor = FARBE_ANZ_H
        SU_DIF.Appearance.ForeColor = FARBE_ANZ_V
        SU_DIF.Appearance.BackColor = FARBE_ANZ_H

        BGK.Appearance.ForeColor = FARBE_WIF_V
        BGK.Appearance.BackColor = FARBE_WIF_H

        ' Raised again after the loaders, so ValueChanged stays suppressed until the user first
        ' enters VERTEILUNG, even if the flag was changed during loading.
        StartMerker = True

        PROJEKT_REF = PROJEKT_NR

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' Tooltips are on only when the global TOOLTIP_EIN is on and the menu item is checked;
        ' with the global switch off, the menu item is also unchecked.
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        ' Target and actual both start at dec_GS, so the difference shows 0 at start. The format
        ' groups digits with the current culture's separators, for example 1234567.5 shows as
        ' 1,234,567.50 under en-US.
        SU_SOL.Value = dec_GS.ToString("###,###,###,##0.00")
        SU_DIF.Value = (dec_GS - dec_GS).ToString("###,###,###,##0.00")
        SU_IST.Value = dec_GS.ToString("###,###,###,##0.00")


    End Sub

    Private Sub L_SCHRIST()

        ' The setting "Bold" takes precedence over the menu item, which in turn takes precedence
        ' over "Regular"; with any other setting and the item unchecked, fonts stay as they are.
        ' Only the form's direct child controls are assigned here.
        If SCHRIST = "Bold" Then

            For Each Control As Control In Me.Controls
                Control.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next Control
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            SUM_H.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each Control As Control In Me.Controls
                Control.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next Control
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            SUM_H.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        ElseIf SCHRIST = "Regular" Then
            For Each Control As Control In Me.Controls
                Control.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            SUM_H.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        End If

    End Sub

    Private Sub VERTEILUNG_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VERTEILUNG.ValueChanged

        ' While startup is running or VERTEILUNG has not yet been entered, changes are ignored.
        If StartMerker = True Then
            Exit Sub
        End If
        For Each Gridrow As UltraGridRow In KAANZ.Rows
            For Each Gridcell As UltraGridCell In Gridrow.Cells
                ' For "P" the UMB cells, and for "M" the UMP cells, go back to the default tab
                ' behaviour; other values change nothing, and no cell is taken out of the tab
                ' order here.
                If VERTEILUNG.Value = "P" And Gridcell.Column.Key = "UMB" Then
                    Gridcell.TabStop = DefaultableBoolean.Default
                ElseIf VERTEILUNG.Value = "M" And Gridcell.Column.Key = "UMP" Then
                    Gridcell.TabStop = DefaultableBoolean.Default
                End If
            Next Gridcell
        Next Gridrow
    End Sub

    Private Sub VERTEILUNG_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VERTEILUNG.Enter
        Me.iBS_SetStatusText("Verteilen des Umlagebetrags auf...")

        ' Only the first Enter clears the startup flag; after that ValueChanged reacts to every
        ' change.
        If StartMerker = False Then
            Exit Sub
        End If
        StartMerker = False

    End Sub

    Private Sub VERTEILUNG_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles VERTEILUNG.InitializeLayout
        Try
            ' Builds a single-line layout with one hidden group, where only the TYP column is
            ' visible and every cell is disabled, so the grid shows the option text but cannot be
            ' edited in place.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                .ColHeadersVisible = False
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                VERTEILUNG.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                VERTEILUNG.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                Dim c_col_Column As UltraGridColumn
                For Each c_col_Column In .Columns
                    c_col_Column.CellActivation = Activation.Disabled
                    c_col_Column.Group = .Groups("T1")
                    ' The key is compared in lower case, so any spelling of TYP matches; every
                    ' other column is hidden.
                    Select Case c_col_Column.Key.ToLower
                        Case "typ"
                            c_col_Column.Header.Caption = ""
                            c_col_Column.Header.ToolTipText = "Wahl der Umlageverteilungsoption... ."
                            c_col_Column.Width = 200
                            c_col_Column.Header.Appearance.TextHAlign = HAlign.Left
                            c_col_Column.Header.Appearance.BackColor = HeaderFarbe
                            c_col_Column.CellAppearance.TextHAlign = HAlign.Left
                            c_col_Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c_col_Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            c_col_Column.AllowRowFiltering = DefaultableBoolean.False
                            c_col_Column.Level = 0
                        Case Else
                            c_col_Column.Hidden = True
                    End Select
                Next
                Dim c_int_Visible As Integer = 0
                e.Layout.Bands(0).Columns("TYP").Header.VisiblePosition = c_int_Visible
                c_int_Visible += 1

            End With
        Catch ex As Exception
            ' Any layout error is reported through Fehlermeldung and the grid keeps whatever
            ' layout was already applied.
            Dim st As New StackTrace()
            Dim Feh As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub L_ENDE()

        Me.Dispose()

        ' Closes both ODBC connections opened in L_START.
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

        Me.Close()

    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Control Then

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.F12 Then
            F12.Focus()
            F12.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then

        End If
        ' Ctrl, End and all unlisted keys go to the base handling.
        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Enter is turned into Tab only when the message's LParam carries this fixed value; a
        ' normal Enter goes to the base handling unchanged.
        If keyData = Keys.Enter Then
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function


#End Region

#Region "Every"

    Private Function InitPGM() As Boolean

        ' Always reports success.
        Return True

    End Function

#End Region

#Region " Data to UC "

    Private Sub DB2UCBOInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        ' A DBNull field gives "" from ToString, so null fields clear the combo; non-empty text
        ' that is not numeric makes CInt throw to the caller.
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    Private Sub DB2UNEDouble(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        ' Null or empty fields show 0; a zero value is written as an Integer 0 rather than as a
        ' Double, and any other value is converted with CDbl, which throws on non-numeric text.
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr(ue_FeldName)) = 0 Then
                ue_UNE.Value = 0
            Else
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            End If
        Else
            ue_UNE.Value = 0
        End If
    End Sub

#End Region

End Class
