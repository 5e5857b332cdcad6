' Sets up and drives the position grid POAUS and the F4 action of the KABPO113 form. When the
' grid's layout initializes, one handler decides which position columns are shown, based on the
' tsm_EX_POS_ menu items, and gives them fixed positions in order. F4 first sums LV_MENGE for the
' current firm and project over ODBC. If that sum is zero it stops with a message built for
' BAR_Subs.ASK. Otherwise it opens one of two modal dialogs, chosen by tsm_220, and afterwards
' re-reads the OZ tree and list for the LEPO value saved before the dialog opened.
Imports GL
Imports iBS = CYLARIA.ENTW.iBS
Partial Class KABPO113
    Inherits iBS.iBSForm

    ''' <summary>
    ''' Runs whenever POAUS builds its layout, for example after new data is bound. Every column is
    ''' made read-only, put into the single group "T1" and styled by its key. Then visible positions
    ''' are numbered. An exception is reported to GL.Fehlermeldung, and the rest of the layout is
    ''' skipped.
    ''' </summary>
    Private Sub POAUS_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles POAUS.InitializeLayout

        ' Refresh is called right after setting the status text so the text appears before the
        ' layout work, which runs on the UI thread and would otherwise hold back the repaint.
        iBS_SetStatusText("Aufbereiten Projektanzeige...")
        Me.Refresh()

        ' With ZEBRA_EIN the coloring is left to iBSuGrid_InitFarben with the four POANZ_FARBE
        ' constants. Without it, solid cell and row borders and vertically centered cell text are
        ' set here instead.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(POAUS, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            POAUS.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            POAUS.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            POAUS.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try

            ' The band gets one level and exactly one group "T1" with its header hidden. Each
            ' column is assigned to this group below, so the header shows a single flat row of
            ' column captions. Clearing first makes every initialization start from the same
            ' single group.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
            End With

            e.Layout.GroupByBox.Hidden = True

            ' ResizeAllColumns scales all columns to fill the grid width, so the widths set below
            ' act as starting sizes rather than fixed pixel values.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            ' Empty rows fill the grid area below the last data row, so the grid does not end in a
            ' blank area when there are few positions.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default

            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            ' A click on any cell selects the whole row, and at most one row can be selected at a
            ' time.
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.MaxSelectedRows = 1

            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never

            ' The selection overlay border thickness comes from
            ' BAR_Global.ActiveCellBorderThickness, a shared setting rather than a value fixed in
            ' this form.
            POAUS.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            POAUS.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
            POAUS.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            POAUS.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            POAUS.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' Row filtering is switched on, so users can narrow the visible rows column by column.
            POAUS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True

            ' i is the next free visible position. It is used only in the ordering block after the
            ' column loop.
            Dim i As Integer

            With e.Layout.Bands(0)

                ' The With on the enumerator makes .MoveNext and .Current refer to it. Each column
                ' first becomes NoEdit and joins group "T1", and only then does its key decide
                ' caption, width and visibility.
                With .Columns.GetEnumerator()

                    While .MoveNext

                        With CType(.Current, Infragistics.Win.UltraWinGrid.UltraGridColumn)

                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

                            .Group = e.Layout.Bands(0).Groups("T1")

                            ' Keys are compared in lower case, so a column named "OZ____" in the
                            ' data still matches "oz____". Apart from OZ, each known column is
                            ' shown only when its tsm_EX_POS_ menu item is checked, and is hidden
                            ' otherwise. Quantity and amount columns get right-aligned cells, and
                            ' text columns get left-aligned cells.
                            Select Case .Key.ToLower

                                Case "oz____"
                                    ' The OZ caption includes the row count of dtKABPOS at the
                                    ' moment the layout is built; for example, 37 rows gives "OZ
                                    ' [37]". The number changes only when this handler runs again.
                                    .Header.Caption = "OZ [" & dtKABPOS.Rows.Count & "]"
                                    .Width = 80
                                    .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                    .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                    .Level = 0

                                Case "lv_men"
                                    If tsm_EX_POS_LV_MEN.Checked Then
                                        .Header.Caption = "LV Menge"
                                        .Width = 120
                                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                        .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                        .Level = 0
                                    Else
                                        .Hidden = True
                                    End If

                                Case "va_men"
                                    If tsm_EX_POS_VA_MEN.Checked Then
                                        .Header.Caption = "VA Menge"
                                        .Width = 120
                                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                        .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                        .Level = 0
                                    Else
                                        .Hidden = True
                                    End If

                                Case "fa_men"
                                    If tsm_EX_POS_FA_MEN.Checked Then
                                        .Header.Caption = "FA Menge"
                                        .Width = 120
                                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                        .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                        .Level = 0
                                    Else
                                        .Hidden = True
                                    End If

                                Case "me____"
                                    If tsm_EX_POS_ME____.Checked Then
                                        .Header.Caption = "ME"
                                        .Width = 50 'ME
                                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                        .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        .Level = 0
                                    Else
                                        .Hidden = True
                                    End If

                                Case "posart"
                                    If tsm_EX_POS_POSART.Checked Then
                                        .Header.Caption = "PA"
                                        .Width = 100 'Posart
                                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        .Level = 0
                                    Else
                                        .Hidden = True
                                    End If

                                Case "kt____"
                                    If tsm_EX_POS_KT.Checked Then
                                        .Header.Caption = "Kurztext"
                                        .Width = 120 'Kurztext
                                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        .Level = 0
                                    Else
                                        .Hidden = True
                                    End If

                                ' KT20ST and KT40ST carry the same caption "Kurztext" as KT____.
                                ' Where they appear in the row is decided in the ordering block by
                                ' the matching _O menu items.
                                Case "kt20st"
                                    If tsm_EX_POS_KT20ST.Checked Then
                                        .Header.Caption = "Kurztext"
                                        .Width = 120 'Kurztext 20 Stellen
                                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        .Level = 0
                                    Else
                                        .Hidden = True
                                    End If

                                Case "kt40st"
                                    If tsm_EX_POS_KT40ST.Checked Then
                                        .Header.Caption = "Kurztext"
                                        .Width = 120 'Kurztext 40 Stellen
                                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        .Level = 0
                                    Else
                                        .Hidden = True
                                    End If

                                Case "lt____"
                                    If tsm_EX_POS_LT____.Checked Then
                                        .Header.Caption = "Langtext"
                                        .Width = 120 'Langtext
                                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                        .Level = 0
                                    Else
                                        .Hidden = True
                                    End If

                                Case "ep_kal"
                                    If tsm_EX_POS_EP_KAL.Checked Then
                                        .Header.Caption = "EP € [Kalk.]"
                                        .Width = 120 'EP-kalkuliert
                                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                        .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                        .Level = 0
                                    Else
                                        .Hidden = True
                                    End If

                                Case "ep_kos"
                                    If tsm_EX_POS_EP_KOS.Checked Then
                                        .Header.Caption = "EP € [Kosten]"
                                        .Width = 120 'EP-Kosten
                                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                        .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                        .Level = 0
                                    Else
                                        .Hidden = True
                                    End If

                                Case "kalkos"
                                    If tsm_EX_POS_KALKOS.Checked Then
                                        .Header.Caption = "Differenz €"
                                        .Width = 120 'Kalkulierter Gewinn absolut
                                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                        .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                        .Level = 0
                                    Else
                                        .Hidden = True
                                    End If

                                Case "ep_zil"
                                    If tsm_EX_POS_EP_ZIL.Checked Then
                                        .Header.Caption = "EP € [Ziel-EP]"
                                        .Width = 120 'EP-Ziel
                                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                        .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                        .Level = 0
                                    Else
                                        .Hidden = True
                                    End If

                                Case "ep_fak"
                                    If tsm_EX_POS_EP_FAK.Checked Then
                                        .Header.Caption = "EP € [Fakt.]"
                                        .Width = 120 'EP-fakturiert
                                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                        .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                        .Level = 0
                                    Else
                                        .Hidden = True
                                    End If

                                Case "nachla"
                                    If tsm_EX_POS_NACHLA.Checked Then
                                        .Header.Caption = "Nachlaß [%]"
                                        .Width = 60 'Nachlaß
                                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                        .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                        .Level = 0
                                    Else
                                        .Hidden = True
                                    End If

                                Case "stdvor"
                                    If tsm_EX_POS_STDVOR.Checked Then
                                        .Header.Caption = "Vorgabe [h]"
                                        .Width = 60 'Vorgabestunden
                                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                        .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                        .Level = 0
                                    Else
                                        .Hidden = True
                                    End If

                                ' A column whose key is not listed stays hidden and is also
                                ' excluded from the column chooser, so users cannot bring it back
                                ' themselves.
                                Case Else

                                    .Hidden = True
                                    .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                            End Select

                        End With

                    End While

                End With


                'Spalten Folge:

                i = 0

                ' Positions are handed out in ascending order of i, only to columns that are
                ' shown. Visible columns therefore get consecutive positions with no gaps, and
                ' OZ____ always comes first. Hidden columns are not renumbered.
                With e.Layout.Bands(0)

                    .Columns("OZ____").Header.VisiblePosition = i : i += 1
                    ' When KT20ST or KT40ST is shown and its _O item is also checked, it goes
                    ' right after OZ. When the _O item is unchecked, the column goes after POSART
                    ' instead. Exactly one of the two branches applies, so no column is placed
                    ' twice. Example: KT20ST and KT20ST_O checked, LV_MEN and ME____ checked,
                    ' nothing else: OZ 0, KT20ST 1, LV_MEN 2, ME____ 3.
                    If tsm_EX_POS_KT20ST.Checked And tsm_EX_POS_KT20ST_O.Checked Then
                        .Columns("KT20ST").Header.VisiblePosition = i : i += 1
                    End If
                    If tsm_EX_POS_KT40ST.Checked And tsm_EX_POS_KT40ST_O.Checked Then
                        .Columns("KT40ST").Header.VisiblePosition = i : i += 1
                    End If

                    ' In a single-line If, both statements after Then belong to the condition, so
                    ' i only advances when the column is shown. With LV_MEN unchecked and VA_MEN
                    ' checked, VA_MEN takes the position LV_MEN would have had.
                    If tsm_EX_POS_LV_MEN.Checked Then .Columns("LV_MEN").Header.VisiblePosition = i : i += 1
                    If tsm_EX_POS_VA_MEN.Checked Then .Columns("VA_MEN").Header.VisiblePosition = i : i += 1
                    If tsm_EX_POS_FA_MEN.Checked Then .Columns("FA_MEN").Header.VisiblePosition = i : i += 1
                    If tsm_EX_POS_ME____.Checked Then .Columns("ME____").Header.VisiblePosition = i : i += 1
                    If tsm_EX_POS_POSART.Checked Then .Columns("POSART").Header.VisiblePosition = i : i += 1

                    ' This is the counterpart of the branches after OZ: a text column without its
                    ' _O item is placed between POSART and KT____.
                    If tsm_EX_POS_KT20ST.Checked And Not tsm_EX_POS_KT20ST_O.Checked Then
                        .Columns("KT20ST").Header.VisiblePosition = i : i += 1
                    End If
                    If tsm_EX_POS_KT40ST.Checked And Not tsm_EX_POS_KT40ST_O.Checked Then
                        .Columns("KT40ST").Header.VisiblePosition = i : i += 1
                    End If

                    ' The remaining columns follow in a fixed order: text columns first, then the
                    ' price columns, and the discount and hours columns last.
                    If tsm_EX_POS_KT.Checked Then .Columns("KT____").Header.VisiblePosition = i : i += 1
                    If tsm_EX_POS_LT____.Checked Then .Columns("LT____").Header.VisiblePosition = i : i += 1
                    If tsm_EX_POS_EP_KAL.Checked Then .Columns("EP_KAL").Header.VisiblePosition = i : i += 1
                    If tsm_EX_POS_EP_KOS.Checked Then .Columns("EP_KOS").Header.VisiblePosition = i : i += 1
                    If tsm_EX_POS_KALKOS.Checked Then .Columns("KALKOS").Header.VisiblePosition = i : i += 1
                    If tsm_EX_POS_EP_ZIL.Checked Then .Columns("EP_ZIL").Header.VisiblePosition = i : i += 1
                    If tsm_EX_POS_EP_FAK.Checked Then .Columns("EP_FAK").Header.VisiblePosition = i : i += 1
                    If tsm_EX_POS_NACHLA.Checked Then .Columns("NACHLA").Header.VisiblePosition = i : i += 1
                    If tsm_EX_POS_STDVOR.Checked Then .Columns("STDVOR").Header.VisiblePosition = i : i += 1

                End With

            End With

        Catch ex As Exception

            ' The exception is passed to GL.Fehlermeldung together with the current stack trace.
            ' The Catch does not leave the method, so the status text reset below still runs after
            ' a failure.
            Dim MyStackTrace As New StackTrace()
            Dim APPfehler As New GL.Fehlermeldung(MyStackTrace, ex, False, "")

        End Try

        ' The status text is cleared and repainted at the end, both after normal completion and
        ' after a handled exception.
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Guards the F4 action: it opens a follow-up dialog only when the summed LV_MENGE for
    ''' BAR_Global.PR_FIRMA and BAR_Global.PROJEKT_NR is not zero. After a successful check, tsm_220
    ''' decides between F4_215 and F4_220.
    ''' </summary>
    Private Sub F4_Click(sender As Object, e As EventArgs) Handles F4.Click

        ' The command is disposed in Finally, and that runs on every exit from the Try, including
        ' both Exit Sub paths.
        Dim db_kmd As New Odbc.OdbcCommand

        Try

            With db_kmd

                .Connection = cnnPGMKAIBS
                ' ODBC uses positional ? markers, so the parameters must be added in the order
                ' FIRMA, then PROJEKT. Their names are not used for matching.
                .CommandText = "SELECT SUM (LV_MENGE) FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?"

                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR

                .CommandType = CommandType.Text

                ' A total of zero is treated as no positions. That includes a project whose rows
                ' exist but all have zero quantity, so the dialogs open only when the sum is
                ' nonzero.
                If iBSDec(.ExecuteScalar) = 0 Then

                    ' ASKText is rebuilt from empty through PutItemID as keyed items: T0 to T5, B0
                    ' to B5 and BI. Only T0, B0 and BI get content here, and the rest are set to
                    ' empty strings before BAR_Subs.ASK is called.
                    ASKText = ""

                    PutItemID(ASKText, "T0", "Es sind keine Positionen vorhanden!")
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

                    ' BAR_Global.DollarStatus is reset to 0 right before the BAR_Subs.ASK call.
                    BAR_Global.DollarStatus = 0

                    BAR_Subs.ASK()

                    ' Leaving here still runs the Finally block, so the command is disposed and
                    ' neither dialog opens.
                    Exit Sub

                End If

            End With

        Catch ex As Exception

            Dim MyStackTrace As New StackTrace()
            Dim APPfehler As New GL.Fehlermeldung(MyStackTrace, ex, False, "")

            ' On a database error the handler returns after reporting, so no dialog is opened for
            ' an unchecked project.
            Exit Sub

        Finally

            db_kmd.Dispose()

        End Try

        '______________________________________________________________

        If tsm_220.Checked = False Then

            ' With tsm_220 unchecked the KABTK215 path is taken, and with it checked the KABEN220
            ' path.
            F4_215()

        Else

            F4_220()

        End If

    End Sub

    ''' <summary>
    ''' Hands the current LEPO to BAR_Global.VerbindungsOffizier and shows KABTK215 modally while
    ''' this form is disabled. Afterwards it re-reads the OZ tree and then the OZ list. The list is
    ''' loaded with the LEPO value saved before the dialog, so it reflects the value current when F4
    ''' was pressed even if LEPO changes meanwhile.
    ''' </summary>
    Private Sub F4_215()

        Dim frmKABTK215 As New KABTK215

        Dim LEPO_save As String = LEPO

        BAR_Global.VerbindungsOffizier = LEPO

        frmKABTK215.ShowInTaskbar = False

        Try

            ' Disabling this form blocks input to it while the dialog is open. The Finally
            ' re-enables it on every path, including when ShowDialog throws.
            Me.Enabled = False

            frmKABTK215.ShowDialog()

            ' A form shown with ShowDialog is not disposed when it closes, so it is released here
            ' after it returns.
            frmKABTK215.Dispose()

        Catch ex As Exception

            Dim MyStackTrace As New StackTrace()
            Dim APPfehler As New GL.Fehlermeldung(MyStackTrace, ex, False, "")

            ' After an exception the method leaves once Finally has re-enabled the form, so the
            ' tree and list are not re-read on this path.
            Exit Sub

        Finally

            Me.Enabled = True

        End Try

        'OZ-Tree neu einlesen: LÖSCHEN

        L_OZ_TREE()

        'OZ_Liste neu einlesen:

        L_ANZ_OZ(LEPO_save)

    End Sub

    ''' <summary>
    ''' Re-reads the OZ list for the current LEPO, then the OZ tree. The RO tree is re-read as well,
    ''' but only when PROJEKT_NR equals PROJEKT_REF. nichts_machen is True only while the trees are
    ''' being re-read and is set back to False at the end.
    ''' </summary>
    Sub L_KABTK215_ANZ()

        L_ANZ_OZ(LEPO)

        nichts_machen = True

        L_OZ_TREE()

        If PROJEKT_NR = PROJEKT_REF Then
            L_RO_TREE()
        End If

        nichts_machen = False

    End Sub

    ''' <summary>
    ''' Follows the same pattern as F4_215 but opens KABEN220: save LEPO, disable this form, show
    ''' the dialog modally, re-enable in Finally, then re-read the OZ tree and list with the saved
    ''' value.
    ''' </summary>
    Private Sub F4_220()

        'LEPO zwischenspeichern
        Dim LEPO_save As String = LEPO

        Dim frmKABTK220 As New KABEN220

        'Anzeigen der Kabel
        BAR_Global.OZAktuell = LEPO
        ' Before the dialog opens, BAR_Global.OZAktuell and BAR_Global.VerbindungsOffizier both
        ' hold the current LEPO, whereas F4_215 sets only VerbindungsOffizier.
        BAR_Global.VerbindungsOffizier = BAR_Global.OZAktuell

        frmKABTK220.ShowInTaskbar = False

        Try
            Me.Enabled = False

            frmKABTK220.ShowDialog()

            frmKABTK220.Dispose()

        Catch ex As Exception

            Dim MyStackTrace As New StackTrace()
            Dim APPfehler As New GL.Fehlermeldung(MyStackTrace, ex, False, "")

            ' As in F4_215, a failure while showing the dialog skips the tree and list reload, and
            ' the form is still re-enabled by Finally.
            Exit Sub

        Finally

            Me.Enabled = True

        End Try

        'OZ-Tree neu einlesen: LÖSCHEN

        L_OZ_TREE()

        'OZ_Liste neu einlesen:

        L_ANZ_OZ(LEPO_save)

    End Sub

End Class
