' The partial form class sets up the SUANZ grid when its layout is built and handles menu and
' toolbar clicks that open other forms as modal dialogs. Each dialog handler follows the same
' order: create the form, hide it from the taskbar, disable this form, call ShowDialog and
' Dispose, re-enable in Finally, and pass any exception to GL.Fehlermeldung. After the dialog
' closes, most handlers call some of L_HOLE_KA, L_HOLE_PS, L_OZ_TREE and L_ANZ_OZ with LEPO to
' reload and redisplay. Toolbar buttons forward to menu items through PerformClick, so the dialog
' code lives in the menu handlers. State shared across handlers includes LEPO, PROJEKT_NR,
' DollarStatus, POSUCH_OZ and the checked state of tsm_KAL255_1OZ.
Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablendeklarationen"

#End Region

    ''' <summary>
    ''' Runs when SUANZ builds its layout. It puts every column of band 0 into group T1, shows only
    ''' POV, BEZ and ANS as read-only columns, fixes their order, and adds a bottom summary row when
    ''' anz_tl is True. The work is split into two Try blocks; a failure in the first leaves through
    ''' Exit Sub, so the active-row colours and the translation call at the end are skipped as well.
    ''' </summary>
    Private Sub SUANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles SUANZ.InitializeLayout
        ' Wird beim Laden der Tabelle aufgerufen, im fall von Text selber sortieren wg Bug in UltraWingrid
        Try
            ' Nur eine Band benutzen
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            ' Nur eine Ebene in der Tabelle zulassen
            band.LevelCount = 1

            ' Spaltengruppenüberschrift ausblenden
            band.GroupHeadersVisible = False
            'Gruppen erzeugen (Muss vor Spalten passieren!)
            band.Groups.Add("T1")        ' Gruppe für unbekannte Spalten

            ' Spaltengruppen-Header ausblenden
            e.Layout.GroupByBox.Hidden = True

            ' Automatische Größenanpassung der Spalten immer so durchführen, dass alle Spalten sichtbar sind
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            ' Leere Zeile anzeigen
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            ' Optik des Grids
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            ' Numbering uses the visible index, so row numbers follow the order the grid currently
            ' displays.
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
            ' The row selector header becomes the column chooser button; this is why the hidden
            ' columns further down are also excluded from the chooser.
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver


            ' Nur eine Zeile selektierbar
            e.Layout.Override.MaxSelectedRows = 1

            ' Aktuell bearbeitete Zeile
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenEnabled

            ' Aktuelle Zeile immer farblich anzeigen
            SUANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            ' Hot tracking colours the cell under the mouse, so the pointed-at row stands out
            ' against the silver row selectors.
            SUANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

            ' Spalten anlegen
            For Each Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns
                ' Each column starts out disabled and in group T1; the three displayed columns are
                ' then relaxed to NoEdit, so they can be selected and read but not edited, while
                ' every other column stays disabled.
                Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled ' Viewonly
                Spalte.Group = band.Groups("T1")
                ' Keys are compared in lower case, so a column named "POV" or "Pov" still reaches
                ' the "pov" branch.
                Select Case Spalte.Key.ToLower()
                    Case "pov"
                        Spalte.Header.Caption = "Kennung"
                        Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                        Spalte.Header.Appearance.BackColor = HeaderFarbe
                        Spalte.Width = 100
                        Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit 'Nur Lesen
                        Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                        Spalte.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        ' Level 0 is the only level, because LevelCount was set to 1 above.
                        Spalte.Level = 0
                    Case "bez"
                        ' The caption is built from BAR_Global.G_DROZ each time the layout
                        ' initialises. For example, a value of "01.02" gives "Bezeichnung
                        ' [OZ=01.02]".
                        Spalte.Header.Caption = "Bezeichnung [OZ=" & BAR_Global.G_DROZ & "]"
                        Spalte.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                        Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.Header.Appearance.BackColor = HeaderFarbe
                        Spalte.Width = 200
                        Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit 'Nur Lesen
                        Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                        Spalte.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        Spalte.Level = 0
                    Case "ans"
                        Spalte.Header.Caption = "Ansatz"
                        Spalte.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                        Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        Spalte.Header.Appearance.BackColor = HeaderFarbe
                        Spalte.Width = 100
                        Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit   'Nur Lesen
                        Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        Spalte.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                        Spalte.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        Spalte.Level = 0
                    Case Else
                        ' Any column other than the three keys is hidden, including columns the
                        ' data source adds later.
                        Spalte.Hidden = True                        ' Alle anderen Spalten NICHT anzeigen
                        Spalte.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True ' nicht im ColumnChooser aufnehmen
                End Select
            Next

            ' Wunschsortierung einstellen
            Dim beginnend_mit As Integer = 0    ' Reihenfolge der Spalten

            ' Positions are assigned from a running counter as 0, 1, 2. To add a displayed column,
            ' insert another assignment and increment pair at the place where it should appear.
            ' The counter ends at 3.
            e.Layout.Bands(0).Columns("POV").Header.VisiblePosition = beginnend_mit
            beginnend_mit += 1

            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = beginnend_mit
            beginnend_mit += 1

            e.Layout.Bands(0).Columns("ANS").Header.VisiblePosition = beginnend_mit
            beginnend_mit += 1

            ' Summenzeile
            If anz_tl Then
                ' The footer is fixed at the bottom of the grid and has no caption, so only the
                ' summary cells appear there, in the FARBE_WIF colours.
                e.Layout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed
                e.Layout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.SummaryFooterSpacingAfter = 0
                e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
                e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H


                Dim summary_v As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
                Dim summary_h As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing

                ' Summaries are added only when the band has none. Running InitializeLayout again
                ' on the same band therefore does not stack a second pair of footer cells;
                ' instead, the first existing summary is taken.
                If band.Summaries.Count = 0 Then
                    ' The sum over BEZ has a format string with no {0} placeholder. The footer
                    ' under BEZ therefore shows the fixed label "Kalkulierter EP €" rather than a
                    ' number.
                    summary_v = band.Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, e.Layout.Bands(0).Columns("BEZ"))
                    summary_v.DisplayFormat = "Kalkulierter EP €"
                    summary_v.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    summary_v.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    summary_v.Tag = ""
                    summary_v.Appearance.BackColor = FARBE_WIF_H
                    'OZ-Bezeichnung
                    summary_h = band.Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, e.Layout.Bands(0).Columns("ANS"))
                    ' The sum of ANS is shown with two decimals and group separators from the
                    ' current culture. For example, 1234567.5 appears as 1,234,567.50 in an
                    ' English culture or 1.234.567,50 in a German one.
                    summary_h.DisplayFormat = "{0:###,###,##0.00}"
                    summary_h.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    summary_h.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    summary_h.Tag = ""
                    summary_h.Appearance.BackColor = FARBE_WIF_H
                    summary_h.Appearance.BorderColor = FARBE_WIF_V
                Else
                     ' When summaries already exist, the first one is taken instead of creating
                     ' new ones.
                     summary_h = band.Summaries.Item(0)
                End If
            End If

        Catch ex As System.Exception
            ' The error is reported with the current stack trace, and the handler then leaves.
            ' Band colours and translation are not applied for this layout.
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Exit Sub
        End Try

        ' Band-Farben setzen
        Try

            ' Farbe aktuelle Zeile
            For Each band As Infragistics.Win.UltraWinGrid.UltraGridBand In SUANZ.DisplayLayout.Bands

                ' Optik des Grids
                With band.Override
                    ' The active-row colours from AKT_ZEILE_V and AKT_ZEILE_H are set on every
                    ' band of SUANZ, not only band 0.
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With ' band.Override

            Next band

        Catch ex As System.Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Exit Sub
        End Try

        ' Sprache der Oberfläche anpassen
        Call GL.iBSTranslate.iBSTranslateGrid(SUANZ)

    End Sub

    Private Sub tsm_SU_Click(sender As Object, e As System.EventArgs) Handles tsm_SU.Click
        ' Moves keyboard focus to SUEIN.
        SUEIN.Focus()
    End Sub

    Private Sub B_PV_Click(sender As Object, e As System.EventArgs) Handles B_PV.Click
        ' Focus returns to SUANZ after L_ZEIGE_PV has run.
        Call L_ZEIGE_PV()
        SUANZ.Focus()
    End Sub

    ''' <summary>
    ''' Needs an active row in OZANZ. Without one, a message built through PutItemID is shown via
    ''' ASK, and the unused KABKR215 instance is disposed. With one, the dialog is filled from REANZ
    ''' and the first row of dtKABPOS and shown modally, and L_RL_TREE runs afterwards only if
    ''' DollarStatus is 0.
    ''' </summary>
    Private Sub F11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F11.Click
        Dim KABKR215_Dialog As New KABKR215 ' Kostenkalkulation

        ' Aktuele OZ aufzeichnen
        Try
            ' If OZANZ has no active row, reading its cells throws, and the Catch below handles
            ' that case.
            OZAktuell = OZANZ.ActiveRow.Cells("OZ").Value
        Catch ' : Catch muss stehen bleiben, sonst bleibt der alte Wert stehen!
            OZAktuell = Nothing
        End Try

        If OZAktuell = Nothing Then
            ' The prompt text is rebuilt from an empty string. T0 holds the message, B0 holds the
            ' only button caption, and BI is "I". DollarStatus is reset to 0 just before ASK is
            ' called.
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Position eingestellt!")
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
            Call ASK()
            ' On this path the dialog created at the top is never shown, so it is only disposed.
            KABKR215_Dialog.Dispose()
        Else
            ' Parameterübergabe
            Try
                ' Any failure while reading the POV cell of the active REANZ row, such as there
                ' being no active row, falls back to PROJEKT_NR.
                KABKR215_Dialog.ref_anz = REANZ.ActiveRow.Cells("POV").Value
            Catch ex0 As Exception
                KABKR215_Dialog.ref_anz = PROJEKT_NR
            End Try

            ' Vorbelegung Kurztext und Langtext
            KABKR215_Dialog.ref_ktx = iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim.Replace(vbCrLf, " ") ' bereinigen
            ' The long text is only trimmed, so its line breaks are kept.
            KABKR215_Dialog.ref_ltx = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
            KABKR215_Dialog.ref_lvm = iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE"))
            KABKR215_Dialog.ref_dim = iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim

            ' Fenster aufrufen
            KABKR215_Dialog.ShowInTaskbar = False
            Try
                ' This form is disabled while the dialog is open, and Finally re-enables it even
                ' if ShowDialog or Dispose throws. In that case Return skips the tree refresh.
                Me.Enabled = False
                KABKR215_Dialog.ShowDialog()
                KABKR215_Dialog.Dispose()
            Catch ex As Exception
                Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
                Return
            Finally
                Me.Enabled = True
            End Try

            ' DollarStatus is checked after the dialog has closed; the tree is rebuilt only if it
            ' is still 0 at that point.
            If DollarStatus = 0 Then
                ' Tree reinitialisieren
                Call L_RL_TREE()
            End If

        End If

    End Sub

    Private Sub tsm_KABZG220_Click(sender As Object, e As System.EventArgs) Handles tsm_KABZG220.Click
        ' Zugänge
        Dim lvpo_old As String = LEPO
        ' LEPO is copied before the dialog opens, and that copy is passed to L_ANZ_OZ afterwards.
        ' The position shown is therefore the one that was current when the dialog opened, even if
        ' LEPO has changed in the meantime.
        Dim KABZG220_Dialog As New KABZG220 ' Zugang Leistungszuordnung
        KABZG220_Dialog.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KABZG220_Dialog.ShowDialog()
            KABZG220_Dialog.Dispose()
        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Return
        Finally
            Me.Enabled = True
        End Try

        ' Ein Zugang bedeutet ein neues Kostenelement
        ' Ein neues Kostenelement bedeutet: Alles neu einlesen!
        Call L_HOLE_KA()
        Call L_HOLE_PS()
        Call L_OZ_TREE()        ' Die Bäume müssen neu einlesen
        ' This runs after KA, PS and the tree have been reloaded, so the display is built from the
        ' new data.
        Call L_ANZ_OZ(lvpo_old)

    End Sub

    Private Sub tsf_KABKA111_Click_1(sender As Object, e As EventArgs) Handles tsf_KABKA111.Click
        ' The toolbar button only forwards the click, so both entry points run tsm_KABKA111_Click.
        Call tsm_KABKA111.PerformClick()
    End Sub

    Private Sub tsm_KABKA111_Click(sender As Object, e As EventArgs) Handles tsm_KABKA111.Click
        ' Parameterübergabe für alle weiteren Module
        PROJEKT_AKT = PROJEKT_NR ' zugewiesen werden.

        ' EP-Tischkalkulations-Dialog bei einer anstehenden Lohnvergabe aufrufen
        Dim KABKA111_Dialog As New KABKA111
        ' PROJEKT_AKT was set before the dialog object was even constructed, so the value is
        ' already in place when the dialog runs.
        KABKA111_Dialog.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KABKA111_Dialog.ShowDialog()
            KABKA111_Dialog.Dispose()
        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Return
        Finally
            Me.Enabled = True
        End Try

        ' VT übergeben
        Call L_HOLE_KA()
        Call L_HOLE_PS()
        ' Unlike the Zugang handler, this one passes the current LEPO rather than a copy taken
        ' before the dialog.
        Call L_ANZ_OZ(Me.LEPO)

    End Sub

    Private Sub tsm_KABML220_Click(sender As Object, e As System.EventArgs) Handles tsm_KABML220.Click
        '   ML Projekt  bearbeiten
        Dim KABML220_Dialog As New KABML220 ' Modulleistungen bearbeiten
        ' After this dialog, PS is not reloaded; only KA is reloaded, and the TLEIN value lists
        ' are cleared before the redisplay.
        KABML220_Dialog.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KABML220_Dialog.ShowDialog()
            KABML220_Dialog.Dispose()
        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Return
        Finally
            Me.Enabled = True
        End Try
        ' VT übergeben
        Call L_HOLE_KA()                                ' Bei EKT muss durch Zurückschreiben der POS-Tabelle in die KA-Tabelle die KA-Tabelle auf aktuellen Stand gebracht werden
        Call TLEIN.DisplayLayout.ValueLists.Clear()     ' Vorher noch TLEIN - Valuelist löschen,da sonst Tabelleneintrag nicht richtig geschrieben wird
        Call L_ANZ_OZ(Me.LEPO)
    End Sub

    Private Sub tsm_KABUB220_Click(sender As Object, e As System.EventArgs) Handles tsm_KABUB220.Click
        Dim KABUB220_Dialog As New KABUB220 ' Unterkunfts (z.B. Lager) bearbeiten
        ' Only the positions are reloaded after this dialog, KA is not, and the current LEPO is
        ' then displayed again.
        KABUB220_Dialog.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KABUB220_Dialog.ShowDialog()
            KABUB220_Dialog.Dispose()
        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Return
        Finally
            Me.Enabled = True
        End Try

        ' VT übergeben
        Call L_HOLE_PS()
        Call L_ANZ_OZ(Me.LEPO)
    End Sub

    Private Sub tsm_KABUM218_Click(sender As Object, e As System.EventArgs) Handles tsm_KABUM218.Click
        ' UM-Plan  bearbeiten
        Dim KABUM218_Dialog As New KABUM218 ' UM-Plan bearbeiten
        ' The refresh is the same as after KABUB220: L_HOLE_PS, then L_ANZ_OZ with the current
        ' LEPO.
        KABUM218_Dialog.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KABUM218_Dialog.ShowDialog()
            KABUM218_Dialog.Dispose()
        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Return
        Finally
            Me.Enabled = True
        End Try
        ' VT übergeben
        Call L_HOLE_PS()
        Call L_ANZ_OZ(Me.LEPO)
    End Sub

    Private Sub tsb_KAL250_Click(sender As Object, e As System.EventArgs) Handles tsb_KAL250.Click
        ' Forwards to the menu item so the list dialog is opened in one place only.
        Call tsm_KAL250.PerformClick()
    End Sub

    Private Sub tsm_KAL250_Click(sender As Object, e As System.EventArgs) Handles tsm_KAL250.Click
        ' The wait cursor is set before the dialog is constructed. The Catch has no Return because
        ' nothing runs after the Try.
        Cursor.Current = Cursors.WaitCursor

        Dim KAL250_Dialog As New KAL250       ' Listenausgabe

        KAL250_Dialog.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KAL250_Dialog.ShowDialog()
            KAL250_Dialog.Dispose()
        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
        Finally
            Me.Enabled = True
        End Try

    End Sub

    Private Sub tsb_KAL255_Click(sender As Object, e As System.EventArgs) Handles tsb_KAL255.Click
        ' The two KAL255 toolbar buttons share one path and differ only in this checked state:
        ' False prints for all positions, True for the current LEPO only. The state stays set
        ' after the click.
        tsm_KAL255_1OZ.Checked = False
        Call tsm_KAL255.PerformClick()
    End Sub

    Private Sub tsb_KAL255_1OZ_Click(sender As Object, e As System.EventArgs) Handles tsb_KAL255_1OZ.Click
        tsm_KAL255_1OZ.Checked = True
        Call tsm_KAL255.PerformClick()
    End Sub

    Private Sub tsm_KAL255_Click(sender As Object, e As System.EventArgs) Handles tsm_KAL255.Click
        Cursor.Current = Cursors.WaitCursor

        ' This forwards once more, so tsm_KAL255 and both toolbar buttons all end in
        ' tsm_KABUR255_Click.
        Call tsm_KABUR255.PerformClick()
    End Sub

    Private Sub tsm_KABUR255_Click(sender As Object, e As System.EventArgs) Handles tsm_KABUR255.Click
        Cursor.Current = Cursors.WaitCursor

        Dim KABUR255_Dialog As New KABUR255

        ' Nur1OZ is set only when the menu item is checked; otherwise the dialog keeps its own
        ' default.
        If tsm_KAL255_1OZ.Checked Then
            KABUR255_Dialog.Nur1OZ = Me.LEPO
        End If

        KABUR255_Dialog.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KABUR255_Dialog.ShowDialog()
            KABUR255_Dialog.Dispose()
        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
        Finally
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' This list dialog follows the same pattern as KAL250; Exit Sub in the Catch leads to the same
    ''' result as falling through, because nothing follows.
    ''' </summary>
    Private Sub tsm_KAL265_Click(sender As Object, e As System.EventArgs) Handles tsm_KAL265.Click
        Cursor.Current = Cursors.WaitCursor

        Dim KAL265_Dialog As New KAL265 ' Listenausgabe
        KAL265_Dialog.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KAL265_Dialog.ShowDialog()
            KAL265_Dialog.Dispose()
        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' This handler follows the same modal pattern as KAL265 and performs no reload afterwards.
    ''' </summary>
    Private Sub tsm_KAL266_Click(sender As Object, e As System.EventArgs) Handles tsm_KAL266.Click
        Cursor.Current = Cursors.WaitCursor

        Dim KAL266_Dialog As New KAL266 ' Listenausgabe
        KAL266_Dialog.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KAL266_Dialog.ShowDialog()
            KAL266_Dialog.Dispose()
        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' This handler follows the same modal pattern as KAL265 and performs no reload afterwards.
    ''' </summary>
    Private Sub tsm_KAL268_Click(sender As Object, e As System.EventArgs) Handles tsm_KAL268.Click
        Cursor.Current = Cursors.WaitCursor

        Dim KAL268_Dialog As New KAL268
        KAL268_Dialog.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KAL268_Dialog.ShowDialog()
            KAL268_Dialog.Dispose()
        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
    End Sub

    Private Sub tsm_KABPA218_Click(sender As Object, e As System.EventArgs) Handles tsm_KABPA218.Click
        ' Werden Daten in der EKT eingelesen, muss eine Aktualisierung erfolgen
        Dim KABPA218_Dialog As New KABPA218 ' Leistungspool

        ' The flag is reset before the dialog opens and read after Dispose, because it is a member
        ' of the dialog object and stays readable.
        KABPA218_Dialog.KABPA218_EKT = 0 ' Übergabestatus initialisieren
        KABPA218_Dialog.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KABPA218_Dialog.ShowDialog()
            KABPA218_Dialog.Dispose()
        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Return
        Finally
            Me.Enabled = True
        End Try

        ' Only a value above 0 triggers L_NR("") and reloading the positions; with 0 or a negative
        ' value, only the redisplay below runs.
        If KABPA218_Dialog.KABPA218_EKT > 0 Then   ' Ein Leistungsverzeichnis wurde gewählt

            Call L_NR("")   ' Istabrechng auf Null zurücksetzen
            Call L_HOLE_PS()    ' Positionen neu einlesen, denn die OZ-Struktur kann sich geändert haben
        End If

        ' This call always runs. When POSUCH_OZ is not empty, the second L_ANZ_OZ call below runs
        ' after it, so that position is the one that ends up displayed; when POSUCH_OZ is "", LEPO
        ' stays displayed.
        Call L_ANZ_OZ(LEPO)  '  Anzeige der Daten in OZANZ, REANZ, SUANZ
        ' FAL OZPOS aufrufen.sobald dort Struktur von OZ- oder Rechenansatz geändert wird
        ' Position anzeigen, die angezeigt wurde bevor KABPA upgedated wurde
        If POSUCH_OZ = "" Then

        Else
            Call L_ANZ_OZ(POSUCH_OZ)
        End If

    End Sub


End Class
