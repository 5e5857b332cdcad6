' Adds handlers to the KADGL920 form for four jobs: switching the drive letter of several path
' fields, warning when the Altgrad option is ticked, resetting the window size, and editing the
' two licence counts. It also loads and lays out a grid of users taken from KAVOR rows whose
' PROGRAMM is BARSTART. Dialogs are built the same way each time: keyed items are written into the
' shared ASKText string with PutItemID, DollarStatus is reset to 0, and ASK is called. The drive
' handlers pass the chosen letter to L_LW through the shared LaufWerk field. L_AKTIVE_USER builds
' dtPROTO with a single BEZ column and binds it to AUANZ, and AUANZ_InitializeLayout sets up the
' look of that column.
Imports CYLARIA.ENTW.iBS
Imports GL

Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Public Class KADGL920
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '--------------------------------------------------------------------------------------------------------------
    '-----------------------------------------------< SPEZ. MENÜPUNKTE >-----------------------------------------------
    '--------------------------------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------
    '------------------------------< TSSB LW Q    >---------------------------------------
    '--------------------------------------------------------------------------------------
    Private Sub tssb_LW_Q_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tssb_LW_Q.Click
        ' The ten drive handlers differ only in the letter they store. Each one must set LaufWerk
        ' before calling L_LW, because L_LW reads it for the question text and for every rewritten
        ' path.
        LaufWerk = "Q:"
        L_LW()
    End Sub
    '--------------------------------------------------------------------------------------
    '------------------------------< TSSB LW R    >---------------------------------------
    '--------------------------------------------------------------------------------------
    Private Sub tssb_LW_R_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tssb_LW_R.Click
        LaufWerk = "R:"
        L_LW()
    End Sub
    '--------------------------------------------------------------------------------------
    '------------------------------< TSSB LW S    >---------------------------------------
    '--------------------------------------------------------------------------------------
    Private Sub tssb_LW_S_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tssb_LW_S.Click
        LaufWerk = "S:"
        L_LW()
    End Sub
    '--------------------------------------------------------------------------------------
    '------------------------------< TSSB LW T    >---------------------------------------
    '--------------------------------------------------------------------------------------
    Private Sub tssb_LW_T_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tssb_LW_T.Click
        LaufWerk = "T:"
        L_LW()
    End Sub
    '--------------------------------------------------------------------------------------
    '------------------------------< TSSB LW U    >---------------------------------------
    '--------------------------------------------------------------------------------------
    Private Sub tssb_LW_U_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tssb_LW_U.Click
        LaufWerk = "U:"
        L_LW()
    End Sub
    '--------------------------------------------------------------------------------------
    '------------------------------< TSSB LW V    >---------------------------------------
    '--------------------------------------------------------------------------------------
    Private Sub tssb_LW_V_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tssb_LW_V.Click
        LaufWerk = "V:"
        L_LW()
    End Sub
    '--------------------------------------------------------------------------------------
    '------------------------------< TSSB LW W    >---------------------------------------
    '--------------------------------------------------------------------------------------
    Private Sub tssb_LW_W_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tssb_LW_W.Click
        LaufWerk = "W:"
        L_LW()
    End Sub
    '--------------------------------------------------------------------------------------
    '------------------------------< TSSB LW X    >---------------------------------------
    '--------------------------------------------------------------------------------------
    Private Sub tssb_LW_X_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tssb_LW_X.Click
        LaufWerk = "X:"
        L_LW()
    End Sub
    '--------------------------------------------------------------------------------------
    '------------------------------< TSSB LW Y    >---------------------------------------
    '--------------------------------------------------------------------------------------
    Private Sub tssb_LW_Y_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tssb_LW_Y.Click
        LaufWerk = "Y:"
        L_LW()
    End Sub
    '--------------------------------------------------------------------------------------
    '------------------------------< TSSB LW Z    >---------------------------------------
    '--------------------------------------------------------------------------------------
    Private Sub tssb_LW_Z_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tssb_LW_Z.Click
        LaufWerk = "Z:"
        L_LW()
    End Sub
    '--------------------------------------------------------------------------------------
    '------------------------------< L_LW       >---------------------------------------
    '--------------------------------------------------------------------------------------
    Private Sub L_LW()

        ' ASKText is emptied first so items from an earlier dialog do not carry over. T0 to T5
        ' hold the text lines and B0 to B5 the button captions, with empty strings for unused
        ' entries. BI is "?" here and "I" in the Altgrad warning.
        ASKText = ""
        PutItemID(ASKText, "T0", "Alle Einstellungen für Laufwerk:")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", LaufWerk)
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "anpassen?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' DollarStatus is reset before ASK so the check afterwards sees only this dialog's result.
        ' A value above 1 leaves every path unchanged, while 0 or 1 lets the rewrite go ahead.
        DollarStatus = 0
        ASK()
        If DollarStatus > 1 Then Exit Sub

        ' Each non-empty path keeps everything from index 2 onward and gets LaufWerk as its new
        ' first two characters. For example, with "S:" chosen, "Q:\BAR\AKTE" becomes
        ' "S:\BAR\AKTE". The first two characters are replaced whatever they are. Substring(2,
        ' Length - 2) needs a value of at least two characters, and empty fields are skipped by
        ' the test.
        If BAUAKTE.Value <> "" Then BAUAKTE.Value = LaufWerk & BAUAKTE.Value.substring(2, BAUAKTE.Value.length - 2)
        If ARCHIV.Value <> "" Then ARCHIV.Value = LaufWerk & ARCHIV.Value.substring(2, ARCHIV.Value.length - 2)
        If ANZ_INFO.Value <> "" Then ANZ_INFO.Value = LaufWerk & ANZ_INFO.Value.substring(2, ANZ_INFO.Value.length - 2)
        If FASTVIEWER.Value <> "" Then FASTVIEWER.Value = LaufWerk & FASTVIEWER.Value.substring(2, FASTVIEWER.Value.length - 2)
        If EXL.Value <> "" Then EXL.Value = LaufWerk & EXL.Value.substring(2, EXL.Value.length - 2)
        If PROG.Value <> "" Then PROG.Value = LaufWerk & PROG.Value.substring(2, PROG.Value.length - 2)
        If DRUCKVORLAGEN.Value <> "" Then DRUCKVORLAGEN.Value = LaufWerk & DRUCKVORLAGEN.Value.substring(2, DRUCKVORLAGEN.Value.length - 2)
        If REB.Value <> "" Then REB.Value = LaufWerk & REB.Value.substring(2, REB.Value.length - 2)

    End Sub
    '--------------------------------------------------------------------------------------
    '------------------------------< CHECKBOXEN  >---------------------------------------
    '--------------------------------------------------------------------------------------
    Private Sub CB_ALTGRAD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_ALTGRAD.CheckedChanged

        ' The warning appears only when the box becomes checked; unchecking shows nothing. The
        ' dialog offers only an OK button and DollarStatus is not read afterwards, so the box
        ' stays checked whatever the user does.
        If CB_ALTGRAD.Checked Then

            ASKText = ""
            PutItemID(ASKText, "T0", "ACHTUNG: Sie haben die Option 'Altgrad' aktiviert!")
            PutItemID(ASKText, "T1", "Diese Option wird von der 'REB' nicht unterstützt!")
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

    End Sub
    '--------------------------------------------------------------------------------------
    '-----------------------------< Symbolleisten Norm 
    '--------------------------------------------------------------------------------------
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        ' The toolbar button forwards to the menu item, so both run the same reset code in
        ' tsm_NORM_Click.
        tsm_NORM.PerformClick()
    End Sub
    Private Sub tsm_NORM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click

        ' The window is moved to the top-left desktop corner (0, 0) and sized to 685 by 774.
        ' WindowState is set to Normal before SetDesktopBounds, so the bounds are applied to the
        ' normal window rather than to a maximized or minimized one.
        x_pos = 0 'coordinate x for start position
        y_pos = 0 'coordinate y for start position
        Me.Width = 685 'width of the window
        Me.Height = 774 'height of the window
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)

    End Sub
    '--------------------------------------------------------------------------------------
    '------------------------------< SCHRIFTGRÖSSE    >--------------------------------------
    '--------------------------------------------------------------------------------------
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged

        ' While StartMerker is set, changes of this check state are ignored, so L_SCHRIST runs
        ' only for changes made after the flag is cleared.
        If StartMerker Then Exit Sub
        L_SCHRIST()
        ' Clicking a menu item closes its drop-down, so the Optionen menu is reopened to keep it
        ' visible after the font setting is toggled.
        tsm_OPTIONEN.ShowDropDown()

    End Sub
    '--------------------------------------------------------------------------------------
    '------------------------------< ENTER LIZMAX   >---------------------------------------
    '--------------------------------------------------------------------------------------
    Private Sub LIZMAX_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LIZMAX.Enter

        ' On entry the field takes the FARBE_AKT foreground and background pair. Leaving with Down
        ' or Enter in LIZMAX_KeyDown switches it back to the FARBE_ANZ pair.
        LIZMAX.Appearance.ForeColor = FARBE_AKT_V
        LIZMAX.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Anzahl der maximalen Benutzer für die BAR.")
        Me.Refresh()

    End Sub
    '--------------------------------------------------------------------------------------
    '------------------------------< KEYDOWN LIZMAX >---------------------------------------
    '--------------------------------------------------------------------------------------
    Private Sub LIZMAX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LIZMAX.KeyDown

        ' Only Up, Down and Enter act. Up moves to CB_KAL. Down and Enter normalise the value,
        ' restore the colours, clear the status text and move focus to F8. The empty arms for
        ' Right, Left, PageDown, Home and End do nothing.
        Select Case e.KeyValue

            Case Keys.Up
                CB_KAL.Focus()
            Case Keys.Down
                ' The value passes through iBSInt and is formatted with "###0". That gives an
                ' integer without group separators and with at least one digit, so 0 shows as "0"
                ' and 1500 as "1500".
                LIZMAX.Value = (iBSInt(LIZMAX.Value)).ToString("###0")
                LIZMAX.Appearance.ForeColor = FARBE_ANZ_V
                LIZMAX.Appearance.BackColor = FARBE_ANZ_H
                iBS_SetStatusText("")
                Me.Refresh()
                F8.Focus()   '------------------> Speichern
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                LIZMAX.Value = (iBSInt(LIZMAX.Value)).ToString("###0")
                LIZMAX.Appearance.ForeColor = FARBE_ANZ_V
                LIZMAX.Appearance.BackColor = FARBE_ANZ_H
                iBS_SetStatusText("")
                Me.Refresh()
                F8.Focus()   '------------------> Speichern
            Case Keys.End
        End Select

    End Sub
    '--------------------------------------------------------------------------------------
    '------------------------------< ENTER LIZAKT   >---------------------------------------
    '--------------------------------------------------------------------------------------
    Private Sub LIZAKT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LIZAKT.Enter

        ' Same colour and status-text handling as LIZMAX_Enter, with text for the current user
        ' count.
        LIZAKT.Appearance.ForeColor = FARBE_AKT_V
        LIZAKT.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Anzahl der aktuellenBenutzer für die BAR.")
        Me.Refresh()

    End Sub
    '--------------------------------------------------------------------------------------
    '------------------------------< KEYDOWN LIZAKT  >---------------------------------------
    '--------------------------------------------------------------------------------------
    Private Sub LIZAKT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LIZAKT.KeyDown

        ' Mirrors LIZMAX_KeyDown: Up also goes to CB_KAL, and Down or Enter normalise with iBSInt
        ' and "###0" before focusing F8.
        Select Case e.KeyValue

            Case Keys.Up
                CB_KAL.Focus()
            Case Keys.Down
                LIZAKT.Value = (iBSInt(LIZAKT.Value)).ToString("###0")
                LIZAKT.Appearance.ForeColor = FARBE_ANZ_V
                LIZAKT.Appearance.BackColor = FARBE_ANZ_H
                iBS_SetStatusText("")
                Me.Refresh()
                F8.Focus()   '------------------> Speichern
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                LIZAKT.Value = (iBSInt(LIZAKT.Value)).ToString("###0")
                LIZAKT.Appearance.ForeColor = FARBE_ANZ_V
                LIZAKT.Appearance.BackColor = FARBE_ANZ_H
                iBS_SetStatusText("")
                Me.Refresh()
                F8.Focus()   '------------------> Speichern
            Case Keys.End
        End Select

    End Sub
    '--------------------------------------------------------------------------------------
    '-----------------------------< SUB L_AKTIVEUSER
    '--------------------------------------------------------------------------------------
    Private Sub L_AKTIVE_USER()

        Dim sText As String = ""

        ' dtPROTO is rebuilt on every call with a single string column BEZ. The grid therefore
        ' only ever receives user names, and AUANZ_InitializeLayout expects that column name.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("BEZ", GetType(String))

        Dim cmd As New OdbcCommand()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            ' ODBC matches "?" placeholders by position, so the single parameter added next fills
            ' the PROGRAMM condition. Rows come back ordered by BENUTZER, which sets the order of
            ' names in the grid.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? ORDER BY BENUTZER"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BARSTART"
            cmd.CommandType = CommandType.Text
            ' The adapter's SelectCommand is replaced on each call. Fill uses whatever command was
            ' assigned last.
            daKAVOR.SelectCommand = cmd
            ' Fill appends to existing rows, so dtKAVOR is cleared first to keep names from
            ' earlier calls out of the list.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' With no matching rows the loop is skipped, and dtPROTO stays the empty table created
            ' above, so the grid shows only empty rows.
            If dtKAVOR.Rows.Count > 0 Then
                dtPROTO.Clear()
                For Each dr As DataRow In dtKAVOR.Rows
                    drPROTO = dtPROTO.NewRow()
                    ' Each KAVOR row contributes exactly one BEZ entry taken from BENUTZER through
                    ' iBSStr. A user listed twice in KAVOR therefore appears twice.
                    drPROTO("BEZ") = iBSStr(dr.Item("BENUTZER"))
                    dtPROTO.Rows.Add(drPROTO)
                Next

            End If
        Catch ex As Exception
        Finally
            ' Any exception in the query is caught without a message. The Finally block still
            ' disposes the command, and execution continues to bind whatever dtPROTO holds.
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try


        ' The grid is made visible and bound even after a failed query. It then shows either the
        ' rows added before the failure or none.
        AUANZ.Visible = True
        AUANZ.DataSource = dtPROTO

    End Sub
    '--------------------------------------------------------------------------------------
    '-----------------------------< InitializeLayout
    '--------------------------------------------------------------------------------------
    Private Sub AUANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles AUANZ.InitializeLayout

        Dim objError As Fehlermeldung


        ' With ZEBRA_EIN, iBSuGrid_InitFarben supplies the colours. Otherwise solid cell and row
        ' borders and vertically centred text are set here, and the BEZ column gets its own
        ' colours further down.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(AUANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            With AUANZ

                .DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                .DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
                .DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            End With
        End If


        Try

            ' Only band 0 is configured, since dtPROTO has no child tables. Its single level and
            ' one group "T1" with hidden header give a flat list, and every column is put into
            ' that group in the loop below.
            Dim oBand As UltraGridBand = e.Layout.Bands(0)

            oBand.LevelCount = 1

            oBand.Groups.Clear()
            oBand.GroupHeadersVisible = False

            oBand.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

            ' Empty rows are shown so the grid fills its area even when no active users were
            ' found.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
            ' MaxSelectedRows 1 limits selection to a single row. Cells cannot be changed because
            ' every column is set to NoEdit below.
            e.Layout.Override.MaxSelectedRows = 1

            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always

            AUANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            AUANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            AUANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight

            AUANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            AUANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            AUANZ.DisplayLayout.Override.AllowRowFiltering = DefaultableBoolean.True

            ' The global SuchzeileInGrid setting chooses between a filter row that defaults to
            ' Contains and the standard filter UI. BEZ opts out of row filtering at column level
            ' below.
            If GL.iBSVariable.GLDLLVar.SuchzeileInGrid Then
                AUANZ.DisplayLayout.Override.FilterUIType = FilterUIType.FilterRow
                AUANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Contains
            Else
                AUANZ.DisplayLayout.Override.FilterUIType = FilterUIType.Default
                AUANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Default

            End If

            ' Every column is made read-only and placed in group T1. The key is lower-cased, so
            ' "BEZ" matches the "bez" case. Any other column is hidden and kept out of the column
            ' chooser.
            For Each col As UltraGridColumn In oBand.Columns

                col.CellActivation = Activation.NoEdit
                col.Group = oBand.Groups("T1")

                Select Case col.Key.ToLower
                    Case "bez"
                        col.Header.Caption = "Aktive Benutzer"
                        col.Width = 200
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        If Not ZEBRA_EIN Then
                            ' These cell colours apply only without zebra colouring; with
                            ' ZEBRA_EIN the row colours set by iBSuGrid_InitFarben are left in
                            ' place.
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                    Case Else
                        col.Hidden = True
                        col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select

            Next

            Dim lPos As Int32 = 0


            ' lPos numbers the visible positions in order, and BEZ gets position 0. If no BEZ
            ' column exists this lookup throws, and the Catch below handles it.
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = lPos
            lPos += 1


            '----------------------------------------< Fehler >----------------------------------------------
        Catch ex As Exception
            ' After an error, a Fehlermeldung is created with the current stack trace and the
            ' method returns. That skips the active-row colours, the saved layout, the status
            ' reset and the translation.
            objError = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' The active-row colours are applied to every band, and only when zebra colouring is on. A
        ' failure here is reported the same way and also returns early.
        If ZEBRA_EIN Then
            Try

                For Each oBand As UltraGridBand In AUANZ.DisplayLayout.Bands
                    With oBand.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next

                '----------------------------------------< Fehler >----------------------------------------------
            Catch ex As Exception
                objError = New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If


        ' A stored layout is loaded only when layout management is enabled for AUANZ. Because it
        ' comes after all defaults, its settings override them.
        If AUANZ.iBSLayoutVerwalten Then
            AUANZ.iBSLayoutLaden()
        End If

        iBS_SetStatusText("")
        Me.Refresh()


        ' Translation runs last, after the "Aktive Benutzer" caption is set and any saved layout
        ' is loaded.
        iBSTranslateGrid(AUANZ)

    End Sub

End Class
