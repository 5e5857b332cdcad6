' Sets up the sheet grid BLANZ and shows the positions of one sheet in BPANZ.
' BLANZ_InitializeLayout runs when BLANZ is bound: it puts five visible columns into one group,
' hides the rest and colours each sheet row by its ERL and AKT values. L_HOLE_BP reads the
' positions of the sheet in BLATT into dtBOZ, keeps one row per OZ in dtBPO, binds that to BPANZ
' and hides ADANZ and BSANZ. Pressing Enter in BPANZ stores the row's OZ in OZAktuell and LEPO,
' runs L_HOLE_OZ over OZANZ and calls L_ANZ_OZ. On its next load, L_HOLE_BP uses OZAktuell to
' reactivate that row.
Imports VB = Microsoft.VisualBasic
Imports System.Data.Odbc
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.ComponentModel.Design
Imports System.Resources
Imports GL
Imports CYLARIA.ENTW.iBS


Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub BLANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) _
    Handles BLANZ.InitializeLayout
        ' The status text is cleared and the form repainted before the layout work starts.
        iBS_SetStatusText("")
        Me.Refresh()

        ' With ZEBRA_EIN the colours come from iBSuGrid_InitFarben; otherwise solid borders are
        ' used, and the per-column colours further down are also set only in that case.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(BLANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            BLANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            BLANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            BLANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        ' Any failure here is reported through Fehlermeldung and leaves the method, so the zebra
        ' active-row colours, row colouring, saved-layout loading and translation below are all
        ' skipped.
        Try
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                ' With a level count of 1 and group headers hidden, every column placed in the
                ' single group CG shows under one header row.
                Dim CG As UltraGridGroup = .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True

                ' GridAnzeige anpassen
                If tsm_GRID_FIX.Checked Then
                    ' When tsm_GRID_FIX is checked, columns keep their set widths; otherwise all
                    ' columns are resized to fill the grid width.
                    e.Layout.AutoFitStyle = AutoFitStyle.None
                Else
                    e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                End If

                e.Layout.EmptyRowSettings.ShowEmptyRows = True 'letzte leere Zeile anzeigen
                e.Layout.Override.RowSelectors = DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton

                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_16
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable
                ' AUSWAHL
                '==========
                .Columns("AKT").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox 'Checkboxen
                .Columns("AKT").Group = CG
                .Columns("AKT").Level = 0
                'Anzeige aktive Zelle
                BLANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                BLANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                BLANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                BLANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                BLANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Each column first gets AllowEdit and group CG, then the Select overrides this
                ' per key; keys are compared in lower case, so the key "BNR" matches "bnr".
                Dim CE As ColumnEnumerator = .Columns.GetEnumerator
                While CE.MoveNext
                    Dim C As UltraGridColumn = CE.Current
                    C.CellActivation = Activation.AllowEdit
                    C.Group = CG
                    Select Case C.Key.ToLower
                        Case "bnr"
                            ' The caption includes the row count of dtKABMEK at layout time, e.g.
                            ' 12 rows gives LB_Blatt & " [12]"; it is only refreshed when the
                            ' layout is initialised again.
                            C.Header.Caption = LB_Blatt & " [" & dtKABMEK.Rows.Count & "]"
                            C.Width = 50
                            C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            C.Header.Appearance.BackColor = HeaderFarbe
                            C.Header.ToolTipText = "Aufmaßblattnummer [Anzahl]. Durch Klicken auf die Blattnummer werden die Positionen dieses Blattes angezeigt."
                            C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            If Not ZEBRA_EIN Then
                                C.CellAppearance.ForeColor = TLANZ_FARBE_V
                                C.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            C.AllowRowFiltering = DefaultableBoolean.True
                            C.Level = 0

                        Case "tex"
                            C.Header.Caption = "Bezeichnung"
                            C.Width = 200
                            C.CellActivation = Activation.AllowEdit
                            C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            C.Header.Appearance.BackColor = HeaderFarbe
                            C.Header.ToolTipText = "Bezeichnung des Aufmaßblattes (1.Zeile). Der Text kann hier direkt geändert werden!"
                            C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                C.CellAppearance.ForeColor = TLANZ_FARBE_V
                                C.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            C.AllowRowFiltering = DefaultableBoolean.True
                            C.Level = 0

                        Case "akt"
                            C.Header.Caption = ""
                            C.Header.Appearance.Image = My.Resources.opts_16
                            C.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
                            C.Header.ToolTipText = "Aktiviert: Dieses Aufmaßblatt wird in der Mengenermittlung berücksichtigt."
                            C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            C.Header.Appearance.BackColor = HeaderFarbe

                            C.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            C.Width = 20
                            ' Although AKT is shown as a checkbox, NoEdit lets the cell be
                            ' activated but not toggled in the grid.
                            C.CellActivation = Activation.NoEdit
                            C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                C.CellAppearance.ForeColor = TLANZ_FARBE_V
                                C.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            C.AllowRowFiltering = DefaultableBoolean.True
                            C.Level = 0
                            C.TabStop = True

                        Case "bkz"
                            C.Header.Caption = "Kz"
                            C.Width = 20
                            C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            C.Header.Appearance.BackColor = HeaderFarbe
                            C.Header.ToolTipText = "Blattkennzeichen: FA=Fakturmengen, LV=LV Mengen, VA=VA Mengen, GS=GeSchätze Mengen."
                            C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            If Not ZEBRA_EIN Then
                                C.CellAppearance.ForeColor = TLANZ_FARBE_V
                                C.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            C.AllowRowFiltering = DefaultableBoolean.True
                            C.Level = 0

                        Case "ktr"
                            C.Header.Caption = "Ktr."
                            C.Width = 50
                            C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            C.Header.Appearance.BackColor = HeaderFarbe
                            C.Header.ToolTipText = "Kostenträgernummer"
                            C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            If Not ZEBRA_EIN Then
                                C.CellAppearance.ForeColor = TLANZ_FARBE_V
                                C.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            C.AllowRowFiltering = DefaultableBoolean.True
                            C.Level = 0

                        Case Else
                            ' Every column other than these five is hidden and kept out of the
                            ' column chooser, so the user cannot bring it back.
                            C.Hidden = True
                            C.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                    End Select
                End While

                ' Y counts up from 0, so the columns show as BNR, TEX, AKT, BKZ, KTR regardless of
                ' their order in the data source.
                Dim Y As Integer = 0

                e.Layout.Bands(0).Columns("BNR").Header.VisiblePosition = Y : Y += 1   'Anzahl; Aufmaßblattnummer
                e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = Y : Y += 1
                e.Layout.Bands(0).Columns("AKT").Header.VisiblePosition = Y : Y += 1
                e.Layout.Bands(0).Columns("BKZ").Header.VisiblePosition = Y : Y += 1
                e.Layout.Bands(0).Columns("KTR").Header.VisiblePosition = Y : Y += 1

            End With

        Catch ex As Exception
            Dim S As New StackTrace
            Dim F As New Fehlermeldung(S, ex)
            Exit Sub
        End Try

        ' Zebra-Layout
        '==============
        If ZEBRA_EIN Then
            Try
                With BLANZ.DisplayLayout
                    ' The active-row colours go to every band, not only band 0.
                    Dim BE As BandEnumerator = .Bands.GetEnumerator
                    While BE.MoveNext
                        Dim B As UltraGridBand = BE.Current
                        With B.Override
                            .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                            .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                        End With
                    End While
                End With

            Catch ex As Exception
                Dim S As New StackTrace
                Dim F As New Fehlermeldung(S, ex)
                Exit Sub
            End Try
        End If
        '==============

        Dim RE As RowEnumerator = BLANZ.Rows.GetEnumerator
        ' Each row starts with a green, bold BNR cell and turns coral when ERL is "T" or AKT is
        ' not true. For example, ERL "T" with AKT true gives coral, ERL "" with AKT false gives
        ' coral, and ERL "" with AKT true stays green.
        While RE.MoveNext
            Dim R As UltraGridRow = RE.Current
            R.Cells("BNR").Appearance.BackColor = Color.LightGreen
            R.Cells("BNR").Appearance.FontData.Bold = DefaultableBoolean.True
            If iBSStr(R.Cells("ERL").Value) = "T" Or Not iBSBool(R.Cells("AKT").Value) Then
                R.Cells("BNR").Appearance.BackColor = Color.LightCoral
                R.Cells("BNR").Appearance.FontData.Bold = DefaultableBoolean.False
                R.Cells("TEX").Appearance.BackColor = Color.LightCoral
            End If
        End While
        ' A saved layout is loaded after the settings above, so with layout management on it
        ' overrides them; translation runs last on the final grid.
        If BLANZ.iBSLayoutVerwalten Then BLANZ.iBSLayoutLaden()
        'Grid übersetzen
        iBSTranslate.iBSTranslateGrid(BLANZ)
    End Sub

    Private Sub L_HOLE_BP()

        ' dtBPO is rebuilt on each call, so an empty result or an error still binds an empty
        ' five-column table to BPANZ.
        dtBPO = New DataTable
        dtBPO.Columns.Add("DOZ", GetType(String))
        dtBPO.Columns.Add("TEX", GetType(String))
        dtBPO.Columns.Add("EPF", GetType(String))
        dtBPO.Columns.Add("OZ_", GetType(String))
        dtBPO.Columns.Add("DEL", GetType(String))

        Dim cmdODBC As New Odbc.OdbcCommand
        Try
            With cmdODBC
                .Connection = cnnPGMKAIBS
                ' ODBC placeholders are positional, so the parameters below must be added in this
                ' order: firm, project for KABPOS, project for KABMED, sheet. Because KZ and ERG
                ' are selected, DISTINCT can still return several rows for one OZ.
                .CommandText = "SELECT DISTINCT KABMED.BLATT, KABMED.KZ, KABMED.ERG, KABPOS.OZ, KABPOS.TEXT, KABPOS.EP_FAK FROM KABMED, KABPOS WHERE KABPOS.FIRMA = ? AND KABPOS.PROJEKT = ? AND KABMED.PROJEKT = ? AND KABPOS.OZ = KABMED.OZ AND KABMED.BLATT = ? ORDER BY KABPOS.OZ"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("BLATT", OdbcType.Char).Value = BLATT.Value
                .CommandType = System.Data.CommandType.Text
            End With

            daBOZ.SelectCommand = cmdODBC

            dtBOZ = New DataTable
            daBOZ.Fill(dtBOZ)

            ' An empty result shows BPANZ with the empty dtBPO and returns; the Finally block
            ' still disposes the command.
            If dtBOZ.Rows.Count = 0 Then
                BPANZ.Show()
                BPANZ.DataSource = dtBPO
                Exit Sub
            End If

        Catch ex As Exception
            Dim S As New StackTrace
            Dim F As New Fehlermeldung(S, ex)
            BPANZ.Show()
            BPANZ.DataSource = dtBPO
            Exit Sub
        Finally
            If cmdODBC IsNot Nothing Then cmdODBC.Dispose()
        End Try

        ' Rows arrive sorted by OZ and AOZ holds the previous OZ, so only the first row of each
        ' run is added. For example, rows A, A, B give two entries, with TEXT and EP_FAK taken
        ' from the first A.
        Dim AOZ As String = ""
        Dim AEP As String = ""
        For I = 0 To dtBOZ.Rows.Count - 1
            If AOZ <> dtBOZ.Rows(I)("OZ") Then
                AOZ = dtBOZ.Rows(I)("OZ")
                ' The format groups thousands and always shows two decimals with the current
                ' culture's separators, e.g. 1234.5 becomes "1,234.50" and 0.5 becomes "0.50".
                AEP = iBSDec(dtBOZ.Rows(I)("EP_FAK")).ToString("###,###,##0.00")
                KAS113_LSHIFT(AOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                ' DOZ takes G_DROZ as it stands after KAS113_LSHIFT is called with AOZ, while the
                ' raw OZ is kept in OZ_ for matching against OZAktuell here and in BPANZ_KeyDown.
                dtBPO.Rows.Add(G_DROZ, iBSStr(dtBOZ.Rows(I)("TEXT")).Trim, AEP, AOZ, "•")
            End If
        Next

        ' If tsb_ADR reads "Blattpositionen", ADANZ is hidden and the text is set back to
        ' "Adressen" before BSANZ is hidden and BPANZ is shown.
        If tsb_ADR.Text = "Blattpositionen" Then
            ADANZ.Hide()
            tsb_ADR.Text = "Adressen"
        End If

        BSANZ.Hide()

        BPANZ.Show()
        BPANZ.DataSource = dtBPO

        Try
            ' This reactivates the row whose OZ_ equals the last chosen OZAktuell; errors are
            ' ignored, leaving the grid as bound.
            If Not OZAktuell = "" Then
                For I = 0 To BPANZ.Rows.Count - 1
                    If BPANZ.Rows(I).Cells("OZ_").Value = OZAktuell Then
                        BPANZ.Rows(I).Activated = True
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub BPANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles BPANZ.KeyDown
        ' Only Enter has an action; the other listed keys do nothing here and keep the grid's
        ' default handling.
        Select Case e.KeyValue

            Case 46 'ENTF

            Case 40 'Pfeil nach unten

            Case 39 'Pfeil nach rechts

            Case 37 'Pfeil nach links

            Case 34 'Bild ab

            Case 36 'Pos 1

            Case 13 'Enter

                Try
                    ' With no active row, reading the cell fails and the handler returns with
                    ' OZAktuell unchanged.
                    OZAktuell = iBSStr(BPANZ.ActiveRow.Cells("OZ_").Value)
                Catch ex As Exception
                    Exit Sub
                End Try

                Cursor.Current = Cursors.WaitCursor

                ' LEPO gets the same OZ, and the loop stops at the first OZANZ row for which
                ' L_HOLE_OZ returns True. L_ANZ_OZ runs afterwards whether or not any row matched.
                LEPO = OZAktuell
                For Each RO As UltraGridRow In OZANZ.Rows
                    If L_HOLE_OZ(RO) Then Exit For
                Next

                L_ANZ_OZ()

            Case 35 'Ende
            Case 116 'F5
            Case 117 'F6
        End Select
    End Sub

End Class
