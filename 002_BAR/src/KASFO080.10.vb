' Event handlers for the KASFO080 form. When the DRANZ grid is bound, its layout handler styles
' the grid and shows only the FNR, BEZ, HFO, NFO and NEG columns, in that order. It then loads any
' saved layout and translates the grid. Menu and toolbar handlers toggle options and reopen the
' options drop-down. They also show messages through the shared ASKText/DollarStatus/ASK sequence,
' open the info form, run the QUICKY dialog and swap the two split panels. The function-key
' buttons share one lazily built bold hover font.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports CYLARIA.ENTW.iBS
Imports GL
Imports GL.iBSTranslate
Partial Friend Class KASFO080
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs whenever DRANZ builds its layout. The colour scheme comes first, then a Try block sets
    ''' the band and column options, and only if that block succeeds are the saved layout and
    ''' translation applied.
    ''' </summary>
    Private Sub DRANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout

        ' When ZEBRA_EIN is on, iBSuGrid_InitFarben receives the POANZ colour pairs. Otherwise the
        ' grid gets plain solid borders and vertically centred text.
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(DRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            DRANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        ' Any exception in this block returns at once, so iBSLayoutLaden and iBSTranslateGrid
        ' below are skipped for that layout pass.
        Try
            Dim FG As iBSuGrid = Nothing
            FG = CType(sender, iBSuGrid)

            ' Only band 0 is configured; the column loop and the ordering below touch no other
            ' band.
            Dim iBsugridBand As UltraGridBand = FG.DisplayLayout.Bands(0)
            iBsugridBand.ColHeadersVisible = True
            iBsugridBand.Layout.Appearance.ForeColor = TLANZ_FARBE_V
            iBsugridBand.Layout.Appearance.BackColor = TLANZ_FARBE_H
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            e.Layout.UseFixedHeaders = False
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False

            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver

            e.Layout.Override.AllowAddNew = AllowAddNew.Yes
            e.Layout.Override.AllowDelete = DefaultableBoolean.False
            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle

            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single
            e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand

            e.Layout.GroupByBox.Hidden = True

            ' These assignments replace the Silver border colours set a few lines above, so row
            ' and cell borders end up in TLANZ_FARBE_H.
            e.Layout.Override.RowAppearance.BorderColor = TLANZ_FARBE_H
            e.Layout.Override.CellAppearance.BorderColor = TLANZ_FARBE_H
            e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
            e.Layout.BorderStyle = UIElementBorderStyle.Solid

            e.Layout.Override.MaxSelectedRows = 0

            e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Adjacent

            e.Layout.Bands(0).Override.HeaderPlacement = HeaderPlacement.FixedOnTop


            '@@@ ROLLOVER Değişkenleri
            DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            DRANZ.DisplayLayout.Override.DefaultRowHeight = 25

            ' The first checked size item wins, tested in the order 9, 10, 11, 12 points. If none
            ' is checked, for example when tsm_12 alone is unchecked among all four, the cell font
            ' falls back to 8 points.
            If tsm_09.Checked = True Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked = True Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked = True Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked = True Then
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If

            DRANZ.AllowDrop = False

            ' Every column starts as Disabled. Only the five recognised keys are raised to
            ' ActivateOnly with row-select clicks, and every other column is hidden by Case Else.
            For Each iBsugridcolumn As UltraGridColumn In iBsugridBand.Columns

                iBsugridcolumn.CellActivation = Activation.Disabled

                ' Keys are lowercased before matching, so a bound column keyed "FNR" or "Fnr" both
                ' land in the "fnr" case.
                Select Case iBsugridcolumn.Key.ToLower

                    Case "fnr"

                        iBsugridcolumn.Header.Caption = "Nummer"
                        iBsugridcolumn.Width = 80
                        iBsugridcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        iBsugridcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        iBsugridcolumn.Header.Appearance.BackColor = HeaderFarbe
                        iBsugridcolumn.CellActivation = Activation.ActivateOnly
                        iBsugridcolumn.CellClickAction = CellClickAction.RowSelect
                        iBsugridcolumn.AllowRowFiltering = DefaultableBoolean.False


                    ' BEZ, HFO and NFO share the same settings: width 200, left alignment, a
                    ' descending sort indicator, no row filter and row-layout level 0. Only the
                    ' caption differs.
                    Case "bez"

                        iBsugridcolumn.Header.Caption = "Bezeichnung"
                        iBsugridcolumn.Header.ToolTipText = ""
                        iBsugridcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        iBsugridcolumn.Header.Appearance.BackColor = HeaderFarbe
                        iBsugridcolumn.Width = 200
                        iBsugridcolumn.SortIndicator = SortIndicator.Descending
                        iBsugridcolumn.CellActivation = Activation.ActivateOnly
                        iBsugridcolumn.CellClickAction = CellClickAction.RowSelect
                        iBsugridcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        iBsugridcolumn.AllowRowFiltering = DefaultableBoolean.False
                        iBsugridcolumn.Level = 0
                        iBsugridcolumn.SortIndicator = SortIndicator.Descending

                    Case "hfo"

                        iBsugridcolumn.Header.Caption = "Hauptformel"
                        iBsugridcolumn.Header.ToolTipText = ""
                        iBsugridcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        iBsugridcolumn.Header.Appearance.BackColor = HeaderFarbe
                        iBsugridcolumn.Width = 200
                        iBsugridcolumn.SortIndicator = SortIndicator.Descending
                        iBsugridcolumn.CellActivation = Activation.ActivateOnly
                        iBsugridcolumn.CellClickAction = CellClickAction.RowSelect
                        iBsugridcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        iBsugridcolumn.AllowRowFiltering = DefaultableBoolean.False
                        iBsugridcolumn.Level = 0
                        iBsugridcolumn.SortIndicator = SortIndicator.Descending

                    Case "nfo"

                        iBsugridcolumn.Header.Caption = "Nebenformel"
                        iBsugridcolumn.Header.ToolTipText = ""
                        iBsugridcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        iBsugridcolumn.Header.Appearance.BackColor = HeaderFarbe
                        iBsugridcolumn.Width = 200
                        iBsugridcolumn.SortIndicator = SortIndicator.Descending
                        iBsugridcolumn.CellActivation = Activation.ActivateOnly
                        iBsugridcolumn.CellClickAction = CellClickAction.RowSelect
                        iBsugridcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        iBsugridcolumn.AllowRowFiltering = DefaultableBoolean.False
                        iBsugridcolumn.Level = 0
                        iBsugridcolumn.SortIndicator = SortIndicator.Descending

                    ' NEG gets the same treatment as the text columns but a width of 40 and the
                    ' caption "Var".
                    Case "neg"

                        iBsugridcolumn.Header.Caption = "Var"
                        iBsugridcolumn.Header.ToolTipText = ""
                        iBsugridcolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        iBsugridcolumn.Header.Appearance.BackColor = HeaderFarbe
                        iBsugridcolumn.Width = 40
                        iBsugridcolumn.SortIndicator = SortIndicator.Descending
                        iBsugridcolumn.CellActivation = Activation.ActivateOnly
                        iBsugridcolumn.CellClickAction = CellClickAction.RowSelect
                        iBsugridcolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        iBsugridcolumn.AllowRowFiltering = DefaultableBoolean.False
                        iBsugridcolumn.Level = 0
                        iBsugridcolumn.SortIndicator = SortIndicator.Descending

                    ' Columns with any other key stay bound but invisible, so extra fields in the
                    ' data source never appear without a change here.
                    Case Else

                        iBsugridcolumn.Hidden = True

                End Select

            Next

            ' POS hands out consecutive positions: FNR 0, BEZ 1, HFO 2, NFO 3, NEG 4. If any of
            ' these keys is absent from the band, Columns(...) throws, the Catch returns, and the
            ' saved layout and translation are not applied.
            Dim POS As Integer = 0

            iBsugridBand.Columns("FNR").Header.VisiblePosition = POS : POS = POS + 1
            iBsugridBand.Columns("BEZ").Header.VisiblePosition = POS : POS = POS + 1
            iBsugridBand.Columns("HFO").Header.VisiblePosition = POS : POS = POS + 1
            iBsugridBand.Columns("NFO").Header.VisiblePosition = POS : POS = POS + 1
            iBsugridBand.Columns("NEG").Header.VisiblePosition = POS : POS = POS + 1

        Catch ex As Exception
            Return

        End Try

        ' The saved layout is loaded after all defaults above, so a stored user layout is applied
        ' on top of them. This happens only when iBSLayoutVerwalten is set.
        If DRANZ.iBSLayoutVerwalten = True Then DRANZ.iBSLayoutLaden()

        ' Translation runs last, after any loaded layout.
        iBSTranslateGrid(DRANZ)

    End Sub

    ''' <summary>
    ''' Reopening both menus keeps the options and export drop-downs open after the item is clicked,
    ''' so the user sees the new check state.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The tooltip component simply follows the menu item's Checked state, then the options menu is
    ''' reopened.
    ''' </summary>
    Private Sub tsm_TT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_TT.Click

        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Reads the global settings row from KAVOR, builds PROGRAMM_INFO from its INFO entry, and only
    ''' then opens the ANZINFO form. A missing row or any database error returns before the form is
    ''' shown.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click

        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()

        ' The Using block disposes the command once the query and the PROGRAMM_INFO assignment are
        ' done, before the info form is created.
        Using cmdKAVOR

            Try

                Dim PROGRAMM_KAVOR As String

                With cmdKAVOR
                    .Connection = cnnPGMKAIBS
                    ' ODBC placeholders are positional, so the two Add calls below must stay in
                    ' the same order as the ? marks: PROGRAMM first, then BENUTZER.
                    .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                    .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                    .Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                    .CommandType = CommandType.Text
                End With

                daKAVOR.SelectCommand = cmdKAVOR
                ' DataAdapter.Fill adds rows to the existing table, so the clear stops rows from
                ' earlier clicks from piling up in dtKAVOR.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                PROGRAMM_KAVOR = ""

                ' With no GLOBAL/ALLE row there is no folder to use. A single-line message with an
                ' OK button is built in ASKText, DollarStatus is reset to 0, ASK() is called, and
                ' the handler returns without opening the form.
                If dtKAVOR.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
                    Return
                Else
                    ' Only the first returned row is used. A DBNull in DRVOR makes CStr throw,
                    ' which the Catch reports through Fehlermeldung before returning.
                    PROGRAMM_KAVOR = CStr(dtKAVOR.Rows(0)("DRVOR"))
                    ' The INFO entry is trimmed and a fixed subfolder is appended. For example, an
                    ' entry of " INFO " gives "INFO\080 Formelbausteine".
                    PROGRAMM_INFO = iBSStr(GetItemID(PROGRAMM_KAVOR, "INFO")).Trim & "\" & "080 Formelbausteine"
                End If

            Catch ex As Exception
                Dim MyST As New StackTrace
                Dim MyFehlermeldung As New Fehlermeldung(MyST, ex, False, "")
                Return
            End Try

        End Using

        ' The info form is made an owned form of this one and shown modeless. A failure in Show or
        ' Activate is reported and the handler ends.
        Dim FORMULARE As New ANZINFO
        AddOwnedForm(FORMULARE)
        FORMULARE.ShowInTaskbar = True
        FORMULARE.Text = "Formelbausteine"

        Try
            FORMULARE.Show()
            FORMULARE.Activate()
        Catch ex As Exception
            Dim MyST As New StackTrace
            Dim MyFehlermeldung As New Fehlermeldung(MyST, ex, False, "")
            Return
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The whole action is delegated to KAS111.KAS111_FASTVIEWER_CLIENT.
    ''' </summary>
    Private Sub tsm_FAVI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The toolbar button forwards to the menu item, so both entry points run the same QUICKY
    ''' handler.
    ''' </summary>
    Private Sub tsb_QUICKY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_QUICKY.Click
        tsm_QUICKY.PerformClick()
    End Sub

    ''' <summary>
    ''' Shows QUICKY modally with this form's name and a two-line caption, keeping the form disabled
    ''' while the dialog is open. Afterwards, focus goes to F8 when FolgeProgramm is empty;
    ''' otherwise F7 is clicked.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_QUICKY.Click
        '#############################################################################################################
        '#############################################################################################################
        ' QUICKY Arbeitsbereich Übergabe

        Dim QUICKY As New QUICKY
        QUICKY.QUICKY_NAM = Me.Name
        QUICKY.QUICKY_BEZ = "080" & vbNewLine & _
                            "F o r m e l b a u s t e i n e"
        QUICKY.ShowInTaskbar = False
        Try
            ' Finally re-enables the form even if the dialog throws. On that error path the Catch
            ' returns, so neither Dispose nor the F8/F7 step below runs.
            Me.Enabled = False
            QUICKY.AutoScroll = True
            QUICKY.ShowInTaskbar = False
            QUICKY.ShowDialog()
            QUICKY.Dispose()

        Catch ex As Exception
            Dim MyST As New StackTrace
            Dim MyFehlermeldung As New Fehlermeldung(MyST, ex, False, "")
            Return
        Finally
            Me.Enabled = True
        End Try

        ' FolgeProgramm decides the follow-up: an empty string leaves the user on F8, and any
        ' other value triggers F7 immediately.
        If FolgeProgramm = "" Then
            F8.Focus()
        Else
            F7.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' When SoundOnOff is False, a notice is shown first. KASOUT.SOUND is still called with
    ''' TonProgrammEnde and 1000 in both cases, then the options menu is reopened.
    ''' </summary>
    Private Sub tsm_TON_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_TON.Click
        If SoundOnOff = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben die Tonausgabe im Login deaktiviert!")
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
        KASOUT.SOUND(TonProgrammEnde, 1000)
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Shows the two-line entry hint through ASK, then moves focus to H_NUMMER so the user can type
    ''' the number at once.
    ''' </summary>
    Private Sub F1_Click(sender As Object, e As System.EventArgs) Handles F1.Click

        ASKText = ""
        PutItemID(ASKText, "T0", "Geben Sie eine neue 'Nummer' ein.")
        PutItemID(ASKText, "T1", "Lösen Sie dann mit 'Enter' aus und geben Sie die entsprechenden Daten ein.")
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

        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Applies only while the form is shown modally; a modeless form returns at once and may
    ''' minimise freely.
    ''' </summary>
    Private Sub ME_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Wenn dieses Fenster eine Maske in einer Maske ist dann Minimieren unterbinden
        If Me.Modal = False Then Return

        If Me.WindowState = FormWindowState.Minimized Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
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

            ' Setting Normal raises SizeChanged again, but the state is no longer Minimized, so
            ' the handler does nothing on that second call.
            Me.WindowState = FormWindowState.Normal

        End If

    End Sub

    ''' <summary>
    ''' StartMerker suppresses the handler while it is set, so check changes made during start-up do
    ''' not run L_SCHRIST or open the menu.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged

        If StartMerker = True Then Return

        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' PanReLi records the arrangement: 0 means Panel_LI sits in Panel1 and Panel_RE in Panel2, and
    ''' 1 means they are swapped. Each click removes both panels before re-adding them to the
    ''' opposite sides, then flips the flag.
    ''' </summary>
    Private Sub tsb_PANRELI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_PANRELI.Click

        If PanReLi = 0 Then

            SPLITTER_VER.Panel1.Controls.Remove(Panel_LI)
            ' The three 200 ms sleeps run on the UI thread, so each swap blocks the form for about
            ' 600 ms in total.
            System.Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel2.Controls.Remove(Panel_RE)
            System.Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel2.Controls.Add(Panel_LI)
            System.Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel1.Controls.Add(Panel_RE)

            PanReLi = 1

        Else

            SPLITTER_VER.Panel1.Controls.Remove(Panel_RE)
            System.Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel2.Controls.Remove(Panel_LI)
            System.Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel1.Controls.Add(Panel_LI)
            System.Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel2.Controls.Add(Panel_RE)

            PanReLi = 0

        End If

        ' L_HOLE_FO is called after every swap, whichever direction it went.
        L_HOLE_FO()

    End Sub

    ''' <summary>
    ''' Cached hover font, created on first use and then shared by every function-key MouseEnter
    ''' handler below.
    ''' </summary>
    Private FTAfxHover As System.Drawing.Font

    ''' <summary>
    ''' Builds the font from FTAfx at 8 points bold only while the cache is Nothing. Each later
    ''' hover reuses the same instance instead of creating a new Font.
    ''' </summary>
    Private Function HoverFont() As System.Drawing.Font
        If FTAfxHover Is Nothing Then FTAfxHover = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        Return FTAfxHover
    End Function

    ''' <summary>
    ''' Hovering highlights the key with FTAbs and the bold font and also gives it focus; the
    ''' matching MouseLeave restores FTAbi and FTAf0. F5–F8, F11 and F12 repeat this pair.
    ''' </summary>
    Private Sub F1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F1.MouseEnter
        F1.ForeColor = FTAbs
        F1.Font = HoverFont()
        F1.Focus()
    End Sub

    Private Sub F1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F1.MouseLeave
        F1.ForeColor = FTAbi
        F1.Font = FTAf0
    End Sub

    Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = HoverFont()
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub

    Private Sub F6_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.MouseEnter
        F6.ForeColor = FTAbs
        F6.Font = HoverFont()
        F6.Focus()
    End Sub

    Private Sub F6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.MouseLeave
        F6.ForeColor = FTAbi
        F6.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = HoverFont()
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Because MouseEnter moves focus, simply passing the mouse over F8 makes it the focused key,
    ''' the same key the QUICKY handler focuses.
    ''' </summary>
    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = HoverFont()
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    Private Sub F11_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = HoverFont()
        F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub

    Private Sub F12_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = HoverFont()
        F12.Focus()
    End Sub

    ''' <summary>
    ''' F12 leaves with the normal colour and FTAf0, the same restore used by every other key, so
    ''' hover and normal styles stay consistent across the row.
    ''' </summary>
    Private Sub F12_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
    End Sub

End Class
