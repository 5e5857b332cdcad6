' Belongs to the KABAN111 form and handles its text modules, startup and placeholder list. A click
' in the TXANZ grid reads the RTF module stored under the program key "BAR-" plus the row's
' number. It then loads that module into the RTF_TEXT editor, using RichTextBox1 and RichTextBox2
' as conversion buffers, and asks first whether to replace or extend any existing text. L_START
' runs the startup sequence: it opens both ODBC connections, loads data, prepares the KABPRO and
' KABPRN adapters and fills the placeholder combo and the WBANZ list. It also closes the form when
' RTF editing is switched off. StartMerker, which L_START sets, makes the grid click do nothing
' while it is True; the combo handlers copy the chosen placeholder token to the clipboard for
' pasting into the editor.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.Logging
Imports System.Resources
Imports CYLARIA.ENTW.GL
Imports CYLARIA.ENTW.KA
Imports Aloaha_ZUGFeRD.FacturX

Partial Class KABAN111
    Inherits iBSForm

    ''' <summary>
    ''' Ends early with nothing changed when no row is active, when StartMerker is set, when the
    ''' module is not found, when a read fails, or when the user cancels; only a completed transfer
    ''' updates tstb_NUMMER and deactivates the row.
    ''' </summary>
    Private Sub TXANZ_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TXANZ.Click
        If TXANZ.ActiveRow Is Nothing Then Exit Sub
        If StartMerker Then Exit Sub
        ' The number is trimmed before it is used in the key, so a cell value of " 12 " yields the
        ' key "BAR-12".
        Dim AGTNummer As String = iBSStr(TXANZ.ActiveRow.Cells("TNR").Value).Trim
        Dim cmd_GLRTFTEXT As New OdbcCommand
        Try
            cmd_GLRTFTEXT.Connection = cnnPGMDBIBS
            ' ODBC binds the "?" placeholders by position, so the two parameters must stay in the
            ' order PROGRAMM, LFDNR; only the row with LFDNR 0 is read.
            cmd_GLRTFTEXT.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?"
            cmd_GLRTFTEXT.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "BAR-" & AGTNummer
            cmd_GLRTFTEXT.Parameters.Add("LFDNR", Odbc.OdbcType.Int).Value = 0
            cmd_GLRTFTEXT.CommandType = CommandType.Text
            daGLRTFTEXT.SelectCommand = cmd_GLRTFTEXT
            ' Fill adds rows to an existing table, so a fresh table per click keeps rows from an
            ' earlier module out of Rows(0).
            dtGLRTFTEXT = New DataTable
            daGLRTFTEXT.Fill(dtGLRTFTEXT)
            ' An unknown number gives no row; the method leaves silently, without a message and
            ' without touching the editor.
            If dtGLRTFTEXT.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim ex1 As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Finally also runs on the Exit Sub statements inside the Try, so the command is
            ' disposed on every path.
            If cmd_GLRTFTEXT IsNot Nothing Then cmd_GLRTFTEXT.Dispose()
        End Try
        tstb_NUMMER.Text = AGTNummer
        Try
            'Rtf Inhalt zur Anzeige bringen
            RichTextBox1.Rtf = RTF_TEXT.Content
            ' With no visible text in the document, the module is loaded directly and no question
            ' is asked.
            If RichTextBox1.Text = "" Then
                RichTextBox1.Rtf = dtGLRTFTEXT.Rows(0).Item("RTFTEXT")
                RTF_TEXT.Content = RichTextBox1.Rtf
            Else
                ASKText = ""
                PutItemID(ASKText, "T0", "Mit dem gewählten Textbaustein das vorhandene Dokument erweitern oder ein neues Dokument erzeugen?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "Neues Dokument")
                PutItemID(ASKText, "B1", "Dokument erweitern")
                PutItemID(ASKText, "B2", "Abbrechen")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                ' DollarStatus is reset before ASK; afterwards 1 replaces the document with the
                ' module, 2 appends it, and any other value leaves the document as it is.
                DollarStatus = 0
                Call ASK()
                If DollarStatus = 1 Then
                    RichTextBox1.Rtf = dtGLRTFTEXT.Rows(0).Item("RTFTEXT")
                    RTF_TEXT.Content = RichTextBox1.Rtf
                ElseIf DollarStatus = 2 Then
                    RichTextBox2.Rtf = dtGLRTFTEXT.Rows(0).Item("RTFTEXT")
                    ' Assigning Text replaces RichTextBox1's content with plain text, so the
                    ' combined result is the old text, two blank-line breaks and the module text,
                    ' without their character formatting.
                    RichTextBox1.Text = RichTextBox1.Text & Chr(13) & Chr(10) & Chr(13) & Chr(10) & RichTextBox2.Text
                    RTF_TEXT.Content = RichTextBox1.Rtf
                Else
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Dim ex1 As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try
        ' Reached only after the document was changed; none of the early exits deactivate the row.
        TXANZ.ActiveRow.Activated = False
    End Sub

    ''' <summary>
    ''' Sets up the text module grid so that only the number and keyword columns are shown, as one
    ''' read-only group; a saved user layout and translation are applied on top afterwards.
    ''' </summary>
    Private Sub TXANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles TXANZ.InitializeLayout
        ' ZEBRA_EIN chooses between the shared alternating-colour setup and plain solid borders
        ' with the fixed OZANZ colours set per column below.
        If ZEBRA_EIN Then
            Call iBSuGrid_InitFarben(TXANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
        Else
            TXANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            TXANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            TXANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        With e
            Try
                Dim band As UltraGridBand = .Layout.Bands(0)
                ' All columns are placed in the single group "T1" on one level, with the group
                ' header hidden, so the group does not show.
                band.LevelCount = 1
                band.Groups.Clear()
                band.GroupHeadersVisible = False
                band.Groups.Add("T1")
                .Layout.GroupByBox.Hidden = True
                .Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                .Layout.EmptyRowSettings.ShowEmptyRows = True
                .Layout.Override.RowSelectors = DefaultableBoolean.True
                .Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                .Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                .Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                .Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                .Layout.Override.MaxSelectedRows = 1
                .Layout.Override.ShowInkButton = ShowInkButton.Always
                TXANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                TXANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
                For Each column In band.Columns
                    ' Cells are disabled for editing; the transfer is triggered by the grid's
                    ' Click handler, not by cell activation.
                    column.CellActivation = Activation.Disabled
                    column.Group = band.Groups("T1")
                    ' Keys are compared in lower case, so the match is case-insensitive; every
                    ' column other than TNR and STI is hidden and removed from the column chooser.
                    Select Case column.Key.ToLower
                        Case "tnr"
                            column.Header.Caption = "Nummer"
                            column.Width = 30
                            column.Header.Appearance.TextHAlign = HAlign.Left
                            column.Header.ToolTipText = "Anklicken, um den Textbaustein in den gewählten Anfangs- oder Endetext zu übertragen"
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = DefaultableBoolean.False
                            column.Level = 0
                        Case "sti"
                            column.Header.Caption = "Stichwort"
                            column.Width = 50
                            column.Header.Appearance.TextHAlign = HAlign.Left
                            column.Header.ToolTipText = "Anklicken, um den Textbaustein in den gewählten Anfangs- oder Endetext zu übertragen"
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            column.AllowRowFiltering = DefaultableBoolean.False
                            column.Level = 0
                        Case Else
                            column.Hidden = True
                            column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    End Select
                Next
                Dim AnzSpalten As Integer = 0
                ' Fixes TNR at position 0 and STI at 1; an exception anywhere in this block ends
                ' the handler, skipping the active-row colours, layout loading and translation
                ' below.
                .Layout.Bands(0).Columns("TNR").Header.VisiblePosition = AnzSpalten : AnzSpalten = AnzSpalten + 1
                .Layout.Bands(0).Columns("STI").Header.VisiblePosition = AnzSpalten : AnzSpalten = AnzSpalten + 1
            Catch ex As Exception
                Dim New_ex As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try
        End With
        If ZEBRA_EIN Then
            Try
                For Each uBand As Infragistics.Win.UltraWinGrid.UltraGridBand In TXANZ.DisplayLayout.Bands
                    With uBand.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim New_ex As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If
        ' Loaded after the defaults so that a stored user layout overrides them.
        If TXANZ.iBSLayoutVerwalten Then
            TXANZ.iBSLayoutLaden()
        End If
        iBSTranslate.iBSTranslateGrid(TXANZ)
    End Sub

    ''' <summary>
    ''' Startup sequence; the order matters, because the connections must be open before the L_HOLE_
    ''' loads and the adapter setup, and the final menu click comes last.
    ''' </summary>
    Private Sub L_START()
        Call START_INI()
        Call L_SCHRIST()
        Call PALAB(Me)
        ' From here on TXANZ_Click ignores clicks, for as long as StartMerker stays True.
        StartMerker = True
        tscb_DADI.BackColor = HeaderFarbe
        Try
            cnnPGMDBIBS.ConnectionString = cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' A failed connection is only recorded in DollarStatus; startup continues and later
            ' queries fail in their own handlers.
            DollarStatus = -999
        End Try
        TXANZ.Hide()
        Me.Text = Me_Text
        Me.AutoScroll = True

        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi
        ' On screens with a height value below 499 the form is shortened by 50, and Panel1 is
        ' anchored left, top and right so it widens with the form but no longer stretches
        ' vertically.
        If SCREEN_VER < 499 Then
            Panel1.Anchor = (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) Or System.Windows.Forms.AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        Call L_HOLE_VG()
        Call L_HOLE_PR()
        Call L_HOLE_TX()
        Call L_HOLE_BA()

        Dim cmd_KABPRO As New Odbc.OdbcCommand
        cmd_KABPRO.Parameters.Clear()
        Try
            cmd_KABPRO.Connection = cnnPGMKAIBS
            ' The select is only used to give the adapter its table layout; the command builder
            ' derives the insert, update and delete commands from it.
            cmd_KABPRO.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = -1"
            cmd_KABPRO.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd_KABPRO
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
        Catch ex As Exception
            Dim ex1 As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' A failure here ends startup at once, so tooltips, the placeholder lists, the RTF
            ' check and the final menu click are all skipped.
            Exit Sub
        Finally
        End Try
        Try
            cbKABPRO = New Odbc.OdbcCommandBuilder(daKABPRO)
            With cbKABPRO
                ' True makes the generated parameters carry the column names; update and delete
                ' generation needs key information from the select, and the Catch handles the case
                ' where it fails.
                daKABPRO.InsertCommand = .GetInsertCommand(True)
                daKABPRO.UpdateCommand = .GetUpdateCommand(True)
                daKABPRO.DeleteCommand = .GetDeleteCommand(True)
            End With
        Catch ex As Exception
            Dim ex1 As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        Dim cmd_KABPRN As New Odbc.OdbcCommand
        cmd_KABPRN.Parameters.Clear()
        Try
            cmd_KABPRN.Connection = cnnPGMKAIBS
            cmd_KABPRN.CommandText = "SELECT * FROM KABPRN WHERE FIRMA = -1"
            cmd_KABPRN.CommandType = CommandType.Text
            daKABPRN.SelectCommand = cmd_KABPRN
            dtKABPRN = New DataTable
            daKABPRN.Fill(dtKABPRN)
        Catch ex As Exception
            Dim ex1 As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try
        Try
            cbKABPRN = New Odbc.OdbcCommandBuilder(daKABPRN)
            With cbKABPRN
                daKABPRN.InsertCommand = .GetInsertCommand(True)
                daKABPRN.UpdateCommand = .GetUpdateCommand(True)
                daKABPRN.DeleteCommand = .GetDeleteCommand(True)
            End With
        Catch ex As Exception
            Dim ex1 As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' Tooltips end up enabled only when both the global TOOLTIP_EIN switch and the tsm_TT menu
        ' item are on; with the switch off, the menu item is also unchecked.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If
        ' Each entry has the form "token=description", and only the part before "=" is copied by
        ' the combo handlers; this list and the DADIListe rows below hold the same 18 entries and
        ' must be kept in step.
        tscb_DADI.Items.Add("$AD_Firmenbezeichnung=Bezeichnung der Firma")
        tscb_DADI.Items.Add("$AD_Datum=Tagesdatum")
        tscb_DADI.Items.Add("$AG_Adresse=Auftraggeber_Adresse (komplett)")
        tscb_DADI.Items.Add("$AG_Name1=Auftraggeber_Name1")
        tscb_DADI.Items.Add("$AG_Name2=Auftraggeber_Name2")
        tscb_DADI.Items.Add("$AG_Name3=Auftraggeber_Name3")
        tscb_DADI.Items.Add("$AG_Name4=Auftraggeber_Name4")
        tscb_DADI.Items.Add("$AG_Strasse=Auftraggeber_Strasse")
        tscb_DADI.Items.Add("$AG_LKZ=Auftraggeber_LKZ")
        tscb_DADI.Items.Add("$AG_PLZ=Auftraggeber_PLZ")
        tscb_DADI.Items.Add("$AG_ORT=Auftraggeber_ORT")
        tscb_DADI.Items.Add("$AG_PLZ_PF=Auftraggeber_PLZ_PF")
        tscb_DADI.Items.Add("$AG_ORT_PF=Auftraggeber_ORT_PF")
        tscb_DADI.Items.Add("$PR_Projektnummer=Projektnummer")
        tscb_DADI.Items.Add("$PR_Kurzbezeichnung_1=Kurzbezeichnung 1")
        tscb_DADI.Items.Add("$PR_Kurzbezeichnung_2=Kurzbezeichnung 2")
        tscb_DADI.Items.Add("$PR_Kurzbezeichnung_3=Kurzbezeichnung 3")
        tscb_DADI.Items.Add("$PR_Unser_Zeichen=Unser Zeichen")
        Dim DADIListe As New DataTable
        ' The column is named BEZ, the key that DD_DADI_InitializeLayout formats.
        DADIListe.Columns.Add("BEZ", GetType(String))
        DADIListe.Rows.Add("$AD_Firmenbezeichnung=Bezeichnung der Firma")
        DADIListe.Rows.Add("$AD_Datum=Tagesdatum")
        DADIListe.Rows.Add("$AG_Adresse=Auftraggeber_Adresse (komplett)")
        DADIListe.Rows.Add("$AG_Name1=Auftraggeber_Name1")
        DADIListe.Rows.Add("$AG_Name2=Auftraggeber_Name2")
        DADIListe.Rows.Add("$AG_Name3=Auftraggeber_Name3")
        DADIListe.Rows.Add("$AG_Name4=Auftraggeber_Name4")
        DADIListe.Rows.Add("$AG_Strasse=Auftraggeber_Strasse")
        DADIListe.Rows.Add("$AG_LKZ=Auftraggeber_LKZ")
        DADIListe.Rows.Add("$AG_PLZ=Auftraggeber_PLZ")
        DADIListe.Rows.Add("$AG_ORT=Auftraggeber_ORT")
        DADIListe.Rows.Add("$AG_PLZ_PF=Auftraggeber_PLZ_PF")
        DADIListe.Rows.Add("$AG_ORT_PF=Auftraggeber_ORT_PF")
        DADIListe.Rows.Add("$PR_Projektnummer=Projektnummer")
        DADIListe.Rows.Add("$PR_Kurzbezeichnung_1=Kurzbezeichnung 1")
        DADIListe.Rows.Add("$PR_Kurzbezeichnung_2=Kurzbezeichnung 2")
        DADIListe.Rows.Add("$PR_Kurzbezeichnung_3=Kurzbezeichnung 3")
        DADIListe.Rows.Add("$PR_Unser_Zeichen=Unser Zeichen")
        WBANZ.DataSource = DADIListe
        ' This check runs after the connections, loads and lists are set up; with RTF editing
        ' disabled, the user is told and the form closes without reaching the final menu click.
        If RTF_AKTIV = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "In den globalen Einstellungen ist die RTF Bearbeitung deaktiviert!")
            PutItemID(ASKText, "T1", "Diese bitte zuerst aktivieren!")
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
            Call ASK()
            Me.Close()
            Exit Sub
        End If
        ' A non-empty BA_ANZ text checks CB_BA.
        If BA_ANZ.Text <> "" Then
            CB_BA.Checked = True
        End If
        tsm_TX.BackColor = HeaderFarbe
        tsm_AG.BackColor = HeaderFarbe
        tsm_WB.BackColor = HeaderFarbe
        ' Runs the tsm_TX click handler as the last startup step.
        tsm_TX.PerformClick()

    End Sub

    ''' <summary>
    ''' Bold wins when SCHRIST is "Bold" or tsm_SCHRIST is checked; Regular applies only when
    ''' SCHRIST is "Regular" and the menu item is unchecked; any other value leaves fonts untouched.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            ' Only the form's direct child controls are set; nested controls take the new font
            ' from their parent unless they set their own font.
            For Each ctlHostControl As Control In Me.Controls
                ctlHostControl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each ctlHostControl As Control In Me.Controls
                ctlHostControl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

        ElseIf SCHRIST = "Regular" Then
            For Each ctlHostControl As Control In Me.Controls
                ctlHostControl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows the placeholder list as a single BEZ column without header; any other column is
    ''' hidden.
    ''' </summary>
    Private Sub DD_DADI_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DADI.InitializeLayout
        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)
            DD_DADI.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_DADI.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            band.ColHeadersVisible = False
            Dim column As UltraGridColumn
            For Each column In band.Columns
                column.Header.Appearance.TextVAlign = VAlign.Middle
                column.CellAppearance.TextVAlign = VAlign.Middle

                Select Case column.Key.ToLower
                    Case "bez"
                        column.Header.Caption = "Wörterbuch"
                        ' The width is taken from the splitter position when the layout is
                        ' initialised and does not follow later splitter moves.
                        column.Width = SPLITTER_VER.SplitterDistance
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.CellAppearance.ForeColor = FARBE_ANZ_V
                        column.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        column.Hidden = True
                End Select
            Next
            ' Starts at -1 so that the first increment puts BEZ at position 0.
            Dim AnzSpalten As Integer = -1
            AnzSpalten = AnzSpalten + 1 : e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = AnzSpalten
        Catch ex As Exception
            Dim New_ex As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try
    End Sub

    Private Sub tsm_DADI_Click(sender As Object, e As EventArgs) Handles tsm_WB.Click

    End Sub

    Private Sub tscb_DADI_TextChanged(sender As Object, e As System.EventArgs) Handles tscb_DADI.TextChanged
        ' Clearing first means an emptied combo leaves the clipboard empty, unlike the Leave
        ' handler.
        Clipboard.Clear()
        Try
            If tscb_DADI.Text <> "" Then
                ' Splitting "$AG_PLZ=Auftraggeber_PLZ" gives "$AG_PLZ" as element 0; text without
                ' "=" is copied whole.
                Dim Splitster() As String = tscb_DADI.Text.Split("=")
                Clipboard.SetText(Splitster(0))
                ' Focus moves to the editor so the token can be pasted there right away.
                RTF_TEXT.Focus()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies the token again when the combo loses focus; the clipboard is not cleared here, so an
    ''' empty combo keeps the previous clipboard content.
    ''' </summary>
    Private Sub tscb_DADI_Leave(sender As Object, e As System.EventArgs) Handles tscb_DADI.Leave
        Try
            If tscb_DADI.Text <> "" Then
                Dim Splitster() As String = tscb_DADI.Text.Split("=")
                Clipboard.SetText(Splitster(0))
                RTF_TEXT.Focus()
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
