' Fills a seven-column grid, EXANZ, from the clipboard one column per header click, and sets up
' the form around it. L_START loads fonts, opens two ODBC connections, fills the dropdowns,
' prepares the KASMAT adapter and binds the EXCEL_EIN table. It hides the grid during setup and
' shows it only at the end, so a step that exits early leaves it hidden. Binding raises
' InitializeLayout, which makes all columns read-only with external sorting, so a header click
' fires AfterSortChange instead of reordering rows. AfterSortChange picks the paste routine by
' column key, such as L_KS_EIN for KS, and reads DollarStatus to decide whether the grid gets
' focus back.
Partial Class KASEU020
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "iBS windows form code"
#End Region

#Region "KS kopieren"
    'Aus dem Excel in die Spalte KS einfügen

    Private Sub L_KS_EIN()
        ' Pastes the clipboard's lines into column KS, one line per grid row from the top; HITS =
        ' 0 means the number column has not been filled yet, so only a warning dialog is shown.
        ' Example: "10" CR LF "20" CR LF over a grid of five rows is trimmed to "10" CR LF "20",
        ' split into "10" and LF "20", and writes 10 and 20 into rows one and two, leaving rows
        ' three to five as they were. Lines beyond the last row are ignored.
        Dim q As String
        Dim ZW_ZEILE() As String


        ' DollarStatus stays 0 after a paste and becomes -1 only after the warning dialog;
        ' EXANZ_AfterSortChange reads it to decide whether to put focus back on the grid.
        DollarStatus = 0
        If HITS = 0 Then
            ASKText = ""
            ' ASKText is rebuilt from empty so no text or button from an earlier dialog carries
            ' over; T0 holds the message, B0 the only button, and every other slot is set to
            ' empty.
            PutItemID(ASKText, "T0", "Bitte erst die Spalte 'Nummer' mit den Artikelnummer füllen!")      'Vorsicht !!!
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
            ' Set only after ASK returns, so the caller sees a negative status and refocuses the
            ' grid once the dialog is closed.
            DollarStatus = -1

        Else

            ' GetText returns an empty string when the clipboard holds no text; the split then
            ' gives one empty element, which clears KS in the first row only.
            q = System.Windows.Forms.Clipboard.GetText()
            ' Excel puts CR LF between rows, so splitting on CR alone leaves the LF at the start
            ' of every line after the first. A text that ends with a line break also yields a last
            ' element holding only that LF, so that one trailing line break is removed first.
            If q.EndsWith(vbCrLf) Then q = q.Substring(0, q.Length - 2)
            ZW_ZEILE = q.Split(vbCr)

            Dim I As Integer = 0
            Dim CB_Wert As String = ""
            ' Starts at the first row so the first clipboard line always lands in row one,
            ' whatever row was active before.
            EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInBand, False, False)
            For I = 0 To ZW_ZEILE.GetUpperBound(0)
                CB_Wert = ZW_ZEILE(I)
                Try
                    ' Only the leftover LF at the start of a line is removed; other leading
                    ' characters such as a space or minus sign are kept. An empty element stays "".
                    If CB_Wert.StartsWith(vbLf) Then
                        CB_Wert = CB_Wert.Substring(1)
                    End If
                Catch ex As System.Exception
                    CB_Wert = ""
                End Try
                ' Writes to whichever row is active; the loop moves the active row down instead of
                ' indexing rows, so each line goes to the next row in the grid's navigation order.
                EXANZ.ActiveRow.Cells("KS").Value = CB_Wert
                ' Stops once the last row has been written, so surplus clipboard lines are not
                ' used.
                If EXANZ.ActiveRow.Index = EXANZ.Rows.Count - 1 Then Exit For
                EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
            Next
            ' Returns the active row to the top once the paste is done.
            EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInBand, False, False)

        End If 'HITS
    End Sub

#End Region

    ''' <summary>
    ''' Sets up the form: fonts and labels first, then connections, dropdowns, the KASMAT adapter
    ''' and the grid's data table, in that order. Every step below that fails in the adapter or
    ''' table setup shows an error and exits before EXANZ.Show.
    ''' </summary>
    Private Sub L_START()
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '++ Neues Startling für iBSWinform Ausrichten + Texte
        '++ Übergabe: Keine, Rückgabe: Keine
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        START_INI()
        L_SCHRIST()
        PALAB(Me)

        StartMerker = True

        ' A failed open is not reported here; DollarStatus is set to -999 and setup carries on
        ' with the steps below.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            DollarStatus = -999
        End Try

        EXANZ.Hide()
        Me.Text = Me_Text
        Me.AutoScroll = True
        iBS_SetStatusTextWidth(9999)
        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H
        ' Elemente für Maskengröße 800x600 verankern
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        ' On screens whose SCREEN_VER is below 880 the form is made 50 shorter than the screen,
        ' e.g. 768 gives a height of 718, and Panel1 is anchored left and right so its width
        ' follows the form.
        If SCREEN_VER < 880 Then

            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        'Dropdown Boxen vorbesetzen
        L_HOLE_VG()     'Vorgang
        L_HOLE_KA()     'Kostenart
        L_HOLE_WG()     'Warengruppe
        L_HOLE_KT()     'Kostentraeger


        DD_KT.Appearance.ForeColor = FARBE_ANZ_V
        DD_KT.Appearance.BackColor = FARBE_ANZ_H


        ' The command is built once and handed to daKASMAT, so the command builder below works
        ' from this same select.
        Dim cmd As System.Data.Odbc.OdbcCommand
        cmd = New System.Data.Odbc.OdbcCommand

        'Daten holen
        cmd.Parameters.Clear()
        Try
            With cmd
                .Connection = cnnPGMKAIBS
                ' Only rows with FIRMA = -1 are fetched into dtKASMAT; the command builder derives
                ' its insert, update and delete statements from this select's columns, so it has
                ' to be assigned first.
                .CommandText = "SELECT * FROM KASMAT WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daKASMAT.SelectCommand = cmd

            ' A new table on each run, so rows from an earlier fill are not kept.
            dtKASMAT = New DataTable
            daKASMAT.Fill(dtKASMAT)

        Catch ex As Exception
            Dim ST As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim FM As New GL.Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally

        End Try

        Try
            ' The builder needs the adapter's SelectCommand already set; passing True names the
            ' generated parameters after the columns.
            cbKASMAT = New System.Data.Odbc.OdbcCommandBuilder(daKASMAT)
            daKASMAT.InsertCommand = cbKASMAT.GetInsertCommand(True)
            daKASMAT.UpdateCommand = cbKASMAT.GetUpdateCommand(True)
            daKASMAT.DeleteCommand = cbKASMAT.GetDeleteCommand(True)
        Catch ex As Exception
            Dim ST As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim FM As New GL.Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally


        End Try

        'Aus dem Excel in die Spalte EXCEL_EIN einfügen
        Try

            ' The columns are added on every run; a second run on the same table would fail on the
            ' first duplicate column name and exit through the error path, leaving the grid
            ' hidden.
            EXCEL_EIN.TableName = "EXCEL_EIN"
            EXCEL_EIN.Columns.Add("NR", GetType(String))
            EXCEL_EIN.Columns.Add("ME", GetType(String))
            EXCEL_EIN.Columns.Add("KT", GetType(String))
            EXCEL_EIN.Columns.Add("EP", GetType(String))
            EXCEL_EIN.Columns.Add("SK", GetType(String))
            EXCEL_EIN.Columns.Add("EK", GetType(String))
            EXCEL_EIN.Columns.Add("KS", GetType(String))

            ' Binding makes the grid raise InitializeLayout, where these keys are matched in lower
            ' case to captions and widths and put in the display order NR, KT, ME, EP, SK, EK, KS.
            EXANZ.DataSource = EXCEL_EIN

        Catch ex As Exception
            Dim ST As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim FM As New GL.Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally

        End Try

        ' The delay is applied either way; whether tooltips end up enabled is settled by the
        ' checks below.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' TOOLTIP_EIN is the global switch: when it is off the menu entry is unchecked too, and
        ' when it is on an unchecked menu entry still turns tooltips off.
        If TOOLTIP_EIN = False Then
            Me.tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If Me.tsm_TT.Checked = False Then UTOOLTIP.Enabled = False
        End If

        ' Reached only if no step above exited early.
        EXANZ.Show()

    End Sub

    ''' <summary>
    ''' Sets the font of the form's direct child controls. SCHRIST = "Bold" or a checked tsm_SCHRIST
    ''' gives bold, "Regular" gives regular only when the menu entry is unchecked, and any other
    ''' value leaves fonts unchanged. Controls nested in panels get no explicit font here, so they
    ''' follow only if they inherit their parent's font.
    ''' </summary>
    Private Sub L_SCHRIST()
        '=====================================================================================
        '== Schriftart holen und übergebeben
        '=====================================================================================

        If SCHRIST = "Bold" Then
            For Each ctl As Windows.Forms.Control In Me.Controls
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf Me.tsm_SCHRIST.Checked = True Then
            For Each ctl As Windows.Forms.Control In Me.Controls
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each ctl As Windows.Forms.Control In Me.Controls
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If

    End Sub   '   L_SCHRIST

    ''' <summary>
    ''' Any exception while reading the active row's OZ cell, e.g. when no row is active, is
    ''' swallowed so a click never raises an error.
    ''' </summary>
    Private Sub EXANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles EXANZ.MouseClick
        Try
            If EXANZ.ActiveRow.Cells("OZ").Value = Nothing Then Exit Sub
        Catch ex As Exception
            ' immer treffen wenn in die erste Zeile geklickt wird
        End Try
    End Sub

    ''' <summary>
    ''' Header clicks use external sorting, so this event fires without the grid reordering rows and
    ''' serves as the paste trigger: the first sorted column's key chooses the routine, e.g.
    ''' clicking the Kostenstelle header gives KS and runs L_KS_EIN. A key with no case does
    ''' nothing.
    ''' </summary>
    Private Sub EXANZ_AfterSortChange(sender As Object, e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles EXANZ.AfterSortChange

        Dim z As String

        ' With single external sorting only one column is sorted at a time, so index 0 is the
        ' clicked header.
        z = e.Band.SortedColumns(0).Key

        Select Case z
            Case "NR"
                L_AR_EIN()
            Case "ME"
                L_ME_EIN()
            Case "KT"
                L_KT_EIN()
            Case "EP"
                L_EP_EIN()
            Case "SK"
                L_SK_EIN()
            Case "EK"
                L_EK_EIN()
            Case "KS"
                L_KS_EIN()

        End Select

        ' The routines set DollarStatus; a negative value, as after the warning in L_KS_EIN,
        ' returns focus to the grid.
        If DollarStatus < 0 Then
            EXANZ.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Runs when EXANZ is bound to EXCEL_EIN. Puts every column into one group with hidden group
    ''' headers on a single level, makes all cells read-only, gives the seven known keys captions
    ''' and widths, hides the rest and fixes their order; a saved layout and the translation are
    ''' applied last so they act on these settings.
    ''' </summary>
    Private Sub EXANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles EXANZ.InitializeLayout
        ' With zebra colours on, the shared helper sets the row colours and the per-column colours
        ' below are skipped; otherwise solid borders and centred text are used.
        If ZEBRA_EIN Then
            BAR_Subs.iBSuGrid_InitFarben(Me.EXANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)

        Else
            EXANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            EXANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            EXANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle


        End If

        Try

            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False

                .Groups.Add("T1")

                ' External sorting is what turns a header click into the AfterSortChange paste
                ' trigger without moving rows.
                .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.ExternalSortSingle

                'Gruppierung ausblenden
                e.Layout.GroupByBox.Hidden = True

                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                ' Empty rows are drawn below the data so the grid fills its area even with few
                ' rows.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex

                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard

                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                e.Layout.Override.MaxSelectedRows = 999
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnCellActivate

                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness

                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                Me.EXANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                Me.EXANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                Me.EXANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight

                Me.EXANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                Me.EXANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

                'Spalten benennen
                For Each SP As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                    ' No column can be edited by hand; cells change only through the paste
                    ' routines.
                    SP.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    SP.Group = .Groups("T1")

                    Select Case SP.Key.ToLower
                        Case "nr"
                            ' The caption shows HITS as it was when the layout was built, e.g.
                            ' "Nummer [25]"; it changes only when the layout is initialised again.
                            SP.Header.Caption = "Nummer [" & HITS & "]"
                            SP.Header.Band.HeaderVisible = False
                            SP.Width = 60
                            SP.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            SP.Header.Appearance.BackColor = HeaderFarbe
                            SP.Header.ToolTipText = "Anklicken: Die Daten der Zwischenablage werden in diese Spalte eingelesen"
                            SP.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                SP.CellAppearance.ForeColor = OZANZ_FARBE_V
                                SP.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            SP.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            SP.Level = 0

                        Case "kt"
                            SP.Header.Caption = "Bezeichnung"
                            SP.Width = 100
                            SP.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            SP.Header.Appearance.BackColor = HeaderFarbe
                            SP.Header.ToolTipText = "Anklicken: Die Daten der Zwischenablage werden in diese Spalte eingelesen"
                            SP.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                SP.CellAppearance.ForeColor = OZANZ_FARBE_V
                                SP.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            SP.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            SP.Level = 0

                        Case "me"
                            SP.Header.Caption = "ME"
                            SP.Width = 30
                            SP.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            SP.Header.Appearance.BackColor = HeaderFarbe
                            SP.Header.ToolTipText = "Anklicken: Die Daten der Zwischenablage werden in diese Spalte eingelesen"
                            SP.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                SP.CellAppearance.ForeColor = OZANZ_FARBE_V
                                SP.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            SP.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            SP.Level = 0

                        Case "ep"
                            SP.Header.Caption = "Preis €"
                            SP.Width = 50
                            SP.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            SP.Header.ToolTipText = "Anklicken: Die Daten der Zwischenablage werden in diese Spalte eingelesen"
                            SP.Header.Appearance.BackColor = HeaderFarbe
                            SP.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                SP.CellAppearance.ForeColor = OZANZ_FARBE_V
                                SP.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            SP.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            SP.Level = 0

                        Case "sk"
                            SP.Header.Caption = "Sachkonto"
                            SP.Width = 50
                            SP.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            SP.Header.ToolTipText = "Anklicken: Die Daten der Zwischenablage werden in diese Spalte eingelesen"
                            SP.Header.Appearance.BackColor = HeaderFarbe
                            SP.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                SP.CellAppearance.ForeColor = OZANZ_FARBE_V
                                SP.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            SP.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            SP.Level = 0

                        Case "ek"
                            SP.Header.Caption = "Erlöskonto"
                            SP.Width = 50
                            SP.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            SP.Header.ToolTipText = "Anklicken: Die Daten der Zwischenablage werden in diese Spalte eingelesen"
                            SP.Header.Appearance.BackColor = HeaderFarbe
                            SP.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                SP.CellAppearance.ForeColor = OZANZ_FARBE_V
                                SP.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            SP.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            SP.Level = 0

                        Case "ks"
                            SP.Header.Caption = "Kostenstelle"
                            SP.Width = 50
                            SP.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            SP.Header.ToolTipText = "Anklicken: Die Daten der Zwischenablage werden in diese Spalte eingelesen"
                            SP.Header.Appearance.BackColor = HeaderFarbe
                            SP.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                SP.CellAppearance.ForeColor = OZANZ_FARBE_V
                                SP.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            SP.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            SP.Level = 0

                        ' Any column not among the seven keys is hidden and left out of the column
                        ' chooser.
                        Case Else
                            'Übrige Spalten ausblenden
                            SP.Hidden = True
                            SP.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                    End Select

                Next

                ' The display order NR, KT, ME, EP, SK, EK, KS differs from the table's column
                ' order; a missing key throws here and ends the method through the catch, skipping
                ' the active-row colours, saved layout and translation.
                Dim sp_idx As Integer = 0
                e.Layout.Bands(0).Columns("NR").Header.VisiblePosition = sp_idx
                sp_idx += 1
                e.Layout.Bands(0).Columns("KT").Header.VisiblePosition = sp_idx
                sp_idx += 1
                e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = sp_idx
                sp_idx += 1
                e.Layout.Bands(0).Columns("EP").Header.VisiblePosition = sp_idx
                sp_idx += 1
                e.Layout.Bands(0).Columns("SK").Header.VisiblePosition = sp_idx
                sp_idx += 1
                e.Layout.Bands(0).Columns("EK").Header.VisiblePosition = sp_idx
                sp_idx += 1
                e.Layout.Bands(0).Columns("KS").Header.VisiblePosition = sp_idx
                sp_idx += 1


            End With 'e.Layout.Bands(0)

        Catch ex As Exception
            Dim ST As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim FM As New GL.Fehlermeldung(ST, ex, False, "")
            Exit Sub
        End Try

        ' Active-row colours are set per band only in zebra mode.
        If ZEBRA_EIN Then
            Try
                For Each bn As Infragistics.Win.UltraWinGrid.UltraGridBand In Me.EXANZ.DisplayLayout.Bands
                    With bn.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With 'bn.Override
                Next
            Catch ex As Exception
                Dim ST As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
                Dim FM As New GL.Fehlermeldung(ST, ex, False, "")
                Exit Sub
            End Try
        End If

        ' Loaded after all defaults above, so a saved layout overrides them.
        If EXANZ.iBSLayoutVerwalten = True Then EXANZ.iBSLayoutLaden()

        ' Runs last, after the captions are set and any saved layout is in place.
        GL.iBSTranslate.iBSTranslateGrid(EXANZ)
    End Sub

    '=== Tastenbuchstabenkombinationen überschreiben ===
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Ctrl+F and End fall through to the base handling unchanged.
        If keyData = (System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F) Then

        ElseIf keyData = System.Windows.Forms.Keys.F7 OrElse keyData = System.Windows.Forms.Keys.Escape Then
            ' Escape does the same as F7. Focusing the button first moves focus off the current
            ' control, so its leave and validation events run before the click.
            F7.Focus()
            F7.PerformClick()
            ' Returning True marks the key as handled, so the base handling never sees it.
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.End Then

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function
    '=== Tastenbuchstabenkombinationen überschreiben ===

    '=== PROCESS CMD KEY ===
    '=== Enter Key ersetzen
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = System.Windows.Forms.Keys.Return Then
            ' Only an Enter whose message carries exactly this LParam value is replaced by Tab and
            ' swallowed; an ordinary Enter goes to the base handling.
            If CInt(msg.LParam) = 20080415 Then
                ' Processing Inserted Char Event
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If


        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function
    '=== Enter Key ersetzen

    Private Function InitPGM() As Boolean

        ' Always returns True; there are no checks.
        InitPGM = True

    End Function

    ''' <summary>
    ''' Copies an integer field into a combo: an empty string form, which includes DBNull, clears
    ''' the combo; anything else goes through CInt, e.g. "42" sets 42, and a non-numeric text throws
    ''' from CInt.
    ''' </summary>
    Private Sub DB2UCBOInteger(ue_dr As DataRow,
                           ue_FeldName As String,
                           ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If


    End Sub

End Class
