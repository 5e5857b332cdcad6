' Partial class for the form KASKA010. It sets up the read-only grid DRANZ, shows short messages,
' opens an info window and a favourites dialog, and handles several options-menu items. Messages
' are built by clearing the shared string BAR_Global.ASKText, filling keyed items with
' GL.UFModule.PutItemID, setting BAR_Global.DollarStatus to 0 and then calling BAR_Subs.ASK. The
' info item reads a settings row from table KAVOR over ODBC and stores a folder path in
' BAR_Global.PROGRAMM_INFO before it opens ANZINFO. The favourites item opens QUICKY as a modal
' dialog and then reads BAR_Global.FolgeProgramm to choose between focusing F8 and clicking F7.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Class KASKA010
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablen-DEKLARATION"

#End Region

#Region "Private Sub F1_Click ... Handles F1.Click (NEUES Objekt erfassen)"
    ''' <summary>
    ''' Tells the user to type a new number and press Enter. T0 and T1 get the two instruction
    ''' sentences, B0 gets "OK", BI gets "I", and every other T and B key is written empty so the
    ''' message has no stray lines or buttons.
    ''' </summary>
    Private Sub F1_Click(sender As Object, e As EventArgs) Handles F1.Click

        ' ASKText is shared through BAR_Global, so it is cleared first. Otherwise items left over
        ' from an earlier message could stay in the string that PutItemID writes into.
        BAR_Global.ASKText = ""
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Geben Sie eine neue 'Kostenartennummer' ein.")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "Lösen Sie dann mit 'Enter' aus und geben Sie die entsprechenden Daten ein.")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
        ' DollarStatus is set to 0 right before each ASK call, in the same way as the other
        ' message paths in this class.
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()

        ' Once ASK returns, focus moves to H_NUMMER so the new number can be typed at once.
        H_NUMMER.Focus()

    End Sub
#End Region

#Region "Private Sub DRANZ_InitializeLayout..."
    ''' <summary>
    ''' Sets up DRANZ whenever its layout is initialised. It applies colours first, then grid-wide
    ''' options, then the columns and their order, then a stored layout if one is managed, and
    ''' finally the translation. Any exception inside the Try leaves the method, so neither the
    ''' stored layout nor the translation is applied in that case.
    ''' </summary>
    Private Sub DRANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout

        ' With ZEBRA_EIN set, colouring goes to iBSuGrid_InitFarben with two foreground/background
        ' colour pairs. Otherwise the grid gets solid cell and row borders and vertically centred
        ' text.
        If BAR_Global.ZEBRA_EIN Then
            BAR_Subs.iBSuGrid_InitFarben(DRANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
        Else
            DRANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        Try
            Dim dg As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
            ' DirectCast throws if sender is not an iBSuGrid. The Catch below then ends the
            ' handler before any column is set up.
            dg = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuGrid)


            With dg.DisplayLayout.Bands(0)
                '   AUSSEHEN
                .ColHeadersVisible = True
                .Layout.Appearance.ForeColor = BAR_Global.TLANZ_FARBE_V               ' Spaltenüberschriften Forecolor
                .Layout.Appearance.BackColor = BAR_Global.TLANZ_FARBE_H               ' Pfeilbutton Backcolor
            End With

            ' eine Zeile als Reserve anzeigen beim Zufügen
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = UltraWinGrid.ScrollBounds.ScrollToLastItem
            e.Layout.UseFixedHeaders = False
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.None
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            ' Rows cannot be added or deleted here. Together with the per-column activation set
            ' below, this keeps DRANZ display-only.
            e.Layout.Override.AllowAddNew = AllowAddNew.No     ' Einfügezeile erlauben ja/nein ?
            e.Layout.Override.AllowDelete = DefaultableBoolean.False
            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle     ' alles vertikal zentrieren
            ' A click selects the whole row instead of entering a cell. Only one row or cell can
            ' be selected at a time, as set by the SelectType lines that follow.
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect   'Einzelne Zeile wird mit dem Mauszeiger ausgewählt und die Zelle wird mit doppeltem Mausklick aktiviert
            e.Layout.Override.RowSelectors = DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.DataRowIndex 'Zeigt den DataRow-Index der Zeile an. Der erste sichtbare Datensatz hat den Index 0.
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
            e.Layout.Override.SelectTypeCell = SelectType.Single 'nur eine Zeile kann ausgewählt werden
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single 'nur eine Zeile kann ausgewählt werden
            e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand 'Der ExpansionIndicator wird angezeigt, um anzugeben, dass eine Zeile erweiterbar ist 
            e.Layout.GroupByBox.Hidden = True

            e.Layout.Override.RowAppearance.BorderColor = BAR_Global.TLANZ_FARBE_H
            e.Layout.Override.CellAppearance.BorderColor = BAR_Global.TLANZ_FARBE_H
            e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
            e.Layout.BorderStyle = UIElementBorderStyle.Solid

            e.Layout.Override.MaxSelectedRows = 0               ' ich möchte keine Mehrfachauswahl

            'Der NavigationMode bestimmt, wie die Zellen durch vertikale Pfeil-Tasten erreicht werden.
            e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Adjacent

            'Header oberhalb
            e.Layout.Bands(0).Override.HeaderPlacement = HeaderPlacement.OncePerRowIsland

            'MouseOver Ausleuchtung
            DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            ' Hot-tracking colours and a 25-pixel default row height apply to all rows. The font
            ' size is decided separately just below.
            DRANZ.DisplayLayout.Override.DefaultRowHeight = 25

            ' Grösse je nach Voreinstellung
            If Me.tsm_09.Checked = True Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf Me.tsm_10.Checked = True Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf Me.tsm_11.Checked = True Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf Me.tsm_12.Checked = True Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                ' This is reached only when none of tsm_09 to tsm_12 is checked. The chain tests
                ' them in that order, so if tsm_10 and tsm_12 were both checked the size would be
                ' 10.
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If

            ' es dürfen keine Zeile per Drag bewegt geändert werden
            DRANZ.AllowDrop = False

            ' Counter for the VisiblePosition values given out after the column loop. It goes up
            ' by one per column, from 0 to 8.
            Dim Position As Integer

            Dim uc As UltraGridColumn
            ' Every column is first set to Disabled. Only the nine keys matched below (compared in
            ' lower case, so "KNR" and "knr" both match) are given a caption, width, alignment and
            ' ActivateOnly. Any other column in the bound data is hidden, so a new data column
            ' stays invisible until a Case is added for it.
            For Each uc In dg.DisplayLayout.Bands(0).Columns
                uc.CellActivation = Activation.Disabled

                Select Case uc.Key.ToLower
                    Case "knr"
                        ' -------------------------------
                        uc.Header.Caption = "Nummer"
                        uc.Width = 80
                        uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        uc.Header.Appearance.TextHAlign = HAlign.Left
                        uc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ' ActivateOnly lets the cell take focus as part of row selection, but it
                        ' cannot be edited.
                        uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        uc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        uc.AllowRowFiltering = DefaultableBoolean.False


                    ' The description column is the widest at 200. It is left-aligned like the
                    ' number column and shows an ascending sort indicator.
                    Case "bez"
                        ' -------------------------------
                        uc.Header.Caption = "Bezeichnung"
                        uc.Header.ToolTipText = ""
                        uc.Header.Appearance.TextHAlign = HAlign.Left
                        uc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        uc.Width = 200
                        uc.SortIndicator = SortIndicator.Ascending
                        uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        uc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

                    Case "ml_"
                        ' -------------------------------
                        uc.Header.Caption = "ML €"
                        uc.Header.ToolTipText = ""
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        uc.Width = 80
                        uc.SortIndicator = SortIndicator.Ascending
                        uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        uc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        ' The amount and factor columns from here on have centred headers,
                        ' right-aligned cell text and a width of 80.
                        uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

                    Case "kfa"
                        ' -------------------------------
                        uc.Header.Caption = "KoF"
                        uc.Header.ToolTipText = ""
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        uc.Width = 80
                        uc.SortIndicator = SortIndicator.Ascending
                        uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        uc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

                    Case "zfa"
                        ' -------------------------------
                        uc.Header.Caption = "ZuF"
                        uc.Header.ToolTipText = ""
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        uc.Width = 80
                        uc.SortIndicator = SortIndicator.Ascending
                        uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        uc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

                    Case "bgk"
                        ' -------------------------------
                        uc.Header.Caption = "BGK"
                        uc.Header.ToolTipText = ""
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        uc.Width = 80
                        uc.SortIndicator = SortIndicator.Ascending
                        uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        uc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

                    Case "agk"
                        ' -------------------------------
                        uc.Header.Caption = "AGK"
                        uc.Header.ToolTipText = ""
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        uc.Width = 80
                        uc.SortIndicator = SortIndicator.Ascending
                        uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        uc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

                    Case "wug"
                        ' -------------------------------
                        uc.Header.Caption = "W+G"
                        uc.Header.ToolTipText = ""
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        uc.Width = 80
                        uc.SortIndicator = SortIndicator.Ascending
                        uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        uc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

                    Case "bfa"
                        ' -------------------------------
                        uc.Header.Caption = "BruFak"
                        uc.Header.ToolTipText = ""
                        uc.Header.Appearance.TextHAlign = HAlign.Center
                        uc.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        uc.Width = 80
                        uc.SortIndicator = SortIndicator.Ascending
                        uc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        uc.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        uc.AllowRowFiltering = DefaultableBoolean.False
                        uc.Level = 0
                        uc.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

                    ' Any key not listed above ends up hidden, while keeping the Disabled
                    ' activation set at the top of the loop.
                    Case Else
                        ' -------------------------------
                        uc.Hidden = True
                End Select

            Next uc

            ' The display order is fixed here and differs from the order of the cases above. It is
            ' KNR 0, BEZ 1, KFA 2, ML_ 3, ZFA 4, BGK 5, AGK 6, WUG 7 and BFA 8, so KFA comes
            ' before ML_. If any of these columns is missing from band 0, the lookup throws and
            ' the Catch ends the method.
            Position = 0
            dg.DisplayLayout.Bands(0).Columns("KNR").Header.VisiblePosition = Position
            Position = Position + 1
            dg.DisplayLayout.Bands(0).Columns("BEZ").Header.VisiblePosition = Position
            Position = Position + 1
            dg.DisplayLayout.Bands(0).Columns("KFA").Header.VisiblePosition = Position
            Position = Position + 1
            dg.DisplayLayout.Bands(0).Columns("ML_").Header.VisiblePosition = Position
            Position = Position + 1
            dg.DisplayLayout.Bands(0).Columns("ZFA").Header.VisiblePosition = Position
            Position = Position + 1
            dg.DisplayLayout.Bands(0).Columns("BGK").Header.VisiblePosition = Position
            Position = Position + 1
            dg.DisplayLayout.Bands(0).Columns("AGK").Header.VisiblePosition = Position
            Position = Position + 1
            dg.DisplayLayout.Bands(0).Columns("WUG").Header.VisiblePosition = Position
            Position = Position + 1
            dg.DisplayLayout.Bands(0).Columns("BFA").Header.VisiblePosition = Position
            Position = Position + 1

        Catch ex As Exception
            ' Returning here also skips loading the stored layout and translating the grid below.
            Return
        End Try

        ' ggf. Layout laden
        If DRANZ.iBSLayoutVerwalten = True Then
            ' This runs after all defaults above have been set, so whatever layout it loads is
            ' applied on top of them.
            DRANZ.iBSLayoutLaden()
        End If

        ' übersetzen
        GL.iBSTranslate.iBSTranslateGrid(DRANZ)

    End Sub
#End Region

#Region "  Sub tsm_EXART_PDF_Click    Handles  tsm_EXART_PDF.Click"
    '-------------------------------------------------------------------------------------------
    '   Menü: PDF        Ausgabeart auslsen und diese speichern
    '-------------------------------------------------------------------------------------------
    Sub tsm_EXART_PDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles tsm_EXART_PDF.Click

        ' Reopens the options menu and then the export submenu, so the menus are open again after
        ' this item is clicked.
        tsm_OPTIONEN.ShowDropDown()

        tsm_EXART.ShowDropDown()

    End Sub
#End Region

#Region "  Sub tsm_TT_Click    Handles  tsm_TT.Click"
    '-------------------------------------------------------------------------------------------
    '   TOOLTIP AUS ODER EIN (Sichtbar/Unsichtbar)
    '-------------------------------------------------------------------------------------------
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click

        ' The tooltip component is switched on or off to match the current check mark of tsm_TT.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If

        ' Reopens the options menu so further options can be changed without opening it again.
        tsm_OPTIONEN.ShowDropDown()

    End Sub
#End Region

#Region "  Sub tsm_INFO_Click    Handles  tsm_INFO.Click"
    ''' <summary>
    ''' Looks up the settings row for PROGRAMM "GLOBAL" and BENUTZER "ALLE", takes the INFO item
    ''' from its DRVOR column, and stores that folder plus "\010 Kostenarten" in
    ''' BAR_Global.PROGRAMM_INFO. It then opens ANZINFO as a window owned by this form. If no row is
    ''' found, or an error occurs, it shows a message or an error report instead and ANZINFO is not
    ''' opened.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click

        Dim cmdPGMKAIBS As New Odbc.OdbcCommand

        cmdPGMKAIBS.Parameters.Clear()

        Try

            cmdPGMKAIBS.Connection = cnnPGMKAIBS
            ' ODBC binds the "?" placeholders by position. The two parameters must therefore be
            ' added in the same order as the placeholders, PROGRAMM first and BENUTZER second.
            cmdPGMKAIBS.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdPGMKAIBS.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmdPGMKAIBS.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmdPGMKAIBS.CommandType = System.Data.CommandType.Text
            daKAVOR.SelectCommand = cmdPGMKAIBS
            ' dtKAVOR is cleared before Fill so that only rows from this query are in it when
            ' Rows(0) is read below.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim drKAVOR As DataRow
            Dim DRVOR As String = ""
            ' With no settings row, a message with the BI item "F" is shown and the method exits.
            ' The Finally block still disposes the command on this path.
            If dtKAVOR.Rows.Count = 0 Then
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()

                Exit Sub
            Else
                ' Only the first row is used, even if the query returns more than one.
                drKAVOR = dtKAVOR.Rows(0)
                ' DRVOR holds keyed items in the same form that PutItemID writes. A DBNull value
                ' here would fail conversion to String and end up in the Catch, which reports the
                ' error and exits.
                DRVOR = Trim(drKAVOR.Item("DRVOR"))
            End If

            ' The INFO item is read from DRVOR, passed through iBSStr and trimmed, and then the
            ' fixed folder name is appended. For example, an INFO item of " Info " gives "Info\010
            ' Kostenarten".
            BAR_Global.PROGRAMM_INFO = Trim(GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "INFO"))) & "\010 Kostenarten"

        Catch ex As Exception
            ' The exception and the current stack trace go to GL.Fehlermeldung. Exit Sub then
            ' makes sure ANZINFO is not opened with an outdated or empty path.
            Dim fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub
        Finally
            ' Runs on every path out of the Try, including both Exit Sub statements, so the
            ' command is always disposed.
            If Not cmdPGMKAIBS Is Nothing Then
                cmdPGMKAIBS.Dispose()
            End If
        End Try

        Dim ANZ As New ANZINFO
        ' As an owned form, ANZ is minimised and closed together with this form. Show is
        ' non-modal, so KASKA010 stays usable while the info window is open.
        Me.AddOwnedForm(ANZ)
        ANZ.ShowInTaskbar = True
        ANZ.Text = "Kostenarten"

        Try
            ANZ.Show()
            ANZ.Activate()
        Catch ex As Exception
            Dim fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
        Finally

        End Try

    End Sub
#End Region

#Region "  Sub tsm_FAVI_Click    Handles  tsm_FAVI.Click"
    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click

        KAS111.KAS111_FASTVIEWER_CLIENT()

    End Sub
#End Region

#Region "  Sub tsm_EXART_EXCEL_Click    Handles  tsm_EXART_EXCEL.Click"
    '-------------------------------------------------------------------------------------------
    '   Menü: EXCEL      Ausgabeart auslsen und diese speichern
    '-------------------------------------------------------------------------------------------
    Sub tsm_EXART_EXCEL_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles tsm_EXART_EXCEL.Click

        ' Same as the PDF item: the options menu and the export submenu are reopened after the
        ' click.
        tsm_OPTIONEN.ShowDropDown()

        tsm_EXART.ShowDropDown()

    End Sub
#End Region

#Region "  Sub tsm_QUER_Click    Handles  tsm_QUER.Click"
    '-------------------------------------------------------------------------------------------
    '   Menü: Seitenausrichtung Querformat
    '-------------------------------------------------------------------------------------------
    Sub tsm_QUER_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles tsm_QUER.Click

        ' Even the landscape item reopens the export submenu, not only the options menu.
        tsm_OPTIONEN.ShowDropDown()

        tsm_EXART.ShowDropDown()

    End Sub
#End Region

#Region "  Sub tsb_QUICKY_Click    Handles  tsb_QUICKY.Click"

    '-------------------------------------------------------------------------------------------
    '   QUICKY - Favoriten ausführen
    '-------------------------------------------------------------------------------------------
    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click
        ' The toolbar button runs the menu item's handler, so both start the favourites dialog in
        ' exactly the same way.
        tsm_QUICKY.PerformClick()
    End Sub
#End Region

#Region "  Sub tsm_QUICKY_Click    Handles  tsm_QUICKY.Click"
    '-------------------------------------------------------------------------------------------
    '   QUICKY - Favoriten ausführen
    '-------------------------------------------------------------------------------------------
    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click

        ' QUICKY is given this form's Name and a two-line caption made of "010" and the spaced
        ' title. It is then shown modally.
        Dim f As New QUICKY()
        f.QUICKY_NAM = Name
        f.QUICKY_BEZ = "010" & vbCrLf & "K o s t e n a r t e n"

        f.ShowInTaskbar = False
        Try
            ' This form is disabled while the dialog is open. The Finally block turns it back on
            ' even when ShowDialog throws and the Return below is taken.
            Me.Enabled = False
            f.AutoScroll = True
            f.ShowInTaskbar = False
            f.ShowDialog()
            ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is
            ' disposed here explicitly.
            f.Dispose()
        Catch ex As Exception
            Dim fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Return
        Finally
            Me.Enabled = True
        End Try

        ' BAR_Global.FolgeProgramm is read after the dialog has closed. An empty value returns
        ' focus to F8. Any other value runs F7's click handler.
        If BAR_Global.FolgeProgramm = "" Then
            F8.Focus()
        Else
            F7.PerformClick()
        End If
    End Sub
#End Region

#Region "  Sub tsm_TON_Click    Handles  tsm_TON.Click"
    '-------------------------------------------------------------------------------------------
    '   TONAUSGABE Programm-Ende aus oder an
    '-------------------------------------------------------------------------------------------
    Sub tsm_TON_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles tsm_TON.Click

        ' If sound was turned off at login, the user first sees a message about it. KASOUT.SOUND
        ' is called afterwards in both cases.
        If BAR_Global.SoundOnOff = False Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sie haben die Tonausgabe im Login deaktiviert!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
        End If

        KASOUT.SOUND(BAR_Global.TonProgrammEnde, 1000)

        ' Reopens the options menu after the sound setting has been handled.
        tsm_OPTIONEN.ShowDropDown()

    End Sub
#End Region

End Class
