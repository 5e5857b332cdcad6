' Sets up the MWANZ grid of the KABRK300 form so it shows only the columns SL_UST, BEZ and SATZ,
' and fills the DD_BKR combo with the KASBKR records of the current FIRMA. L_HOLE_BK reads those
' records into the shared dtKASBKR through daKASBKR. When the table is empty, it first writes a
' default record 0 and tells the user with ASK. It then keeps either all records or only the ones
' whose USER_01 to USER_05 fields name the current user. The first key it lists goes into bkr_1.
' The hover handler uses the same ASKText/DollarStatus/ASK sequence to warn the user while ebene
' is above 1.
Option Explicit On 

Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KABRK300
	Inherits CYLARIA.ENTW.iBS.iBSForm

	'Zeichnen der Grid-Spalten bei Neuverzweigung (ACHTUNG DB-Zugriff)
	Private Sub MWANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles MWANZ.InitializeLayout
		' Running counter for the header VisiblePosition values that are assigned in order after
		' the column loop.
		Dim I As Integer

		'Abfrage welche Zeilenfärbung eingestellt ist (Standard oder Zebra)
		If ZEBRA_EIN Then
			' In zebra mode the row colors come from iBSuGrid_InitFarben with the POANZ colors,
			' and the per-column colors below are skipped.
			iBSuGrid_InitFarben(MWANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
		Else
			' Without zebra striping, cells get dotted borders, rows get none, and cell text is
			' centered vertically.
			e.Layout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
			e.Layout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
			e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

		End If

		' Any exception in this block is reported and ends the handler, so the zebra active-row
		' colors, the saved layout and the translation below are then not applied either.
		Try
			With e.Layout.Bands(0)
				'löscht alle weiteren Ebenen im Grid
				.LevelCount = 1
				' Groups are cleared and the single group T1 is recreated on every layout pass, so
				' the loop below can put every column into T1 without finding groups left from an
				' earlier pass.
				.Groups.Clear()
				.GroupHeadersVisible = False
				.Groups.Add("T1")

				'Gruppenleiste im Grid ausblenden
				e.Layout.GroupByBox.Hidden = True

				'Spaltweite an Inhalt anpassen
				e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

				'Wenn keine Zeilen dargestellt sollen lehres Grid angezeigt werden
				e.Layout.EmptyRowSettings.ShowEmptyRows = True

				'Zeilenselektor darstellen
				e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
				' Row selectors show the row index, and their header carries the column chooser
				' button with the docs_32 image.
				e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
				e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
				e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
				e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver ' VisualStudio Designer würde sonst versuchen die Klasse ColorFactory einzubinden

				'Einfachselektion in Grid aktivieren
				e.Layout.Override.MaxSelectedRows = 1

				'Ink-Button darstellen
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable

                'Cell-Klick-Aktion
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

                'Cell-Highlight, bei drüberfahren mit der Maus
                MWANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                MWANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

                'Zeilenhöhe d. Parameterdatei nehmen
                MWANZ.DisplayLayout.Override.DefaultRowHeight = mwanz_zh

                'Sobald in der Grid-Spaltenüberschrift auf das Filter-Icon geklicekt wird wird eine Zeile erzeugt
                'in dieser kann gesucht werden => suchen per Wildcardsuche ist möglich
                If GL.iBSVariable.GLDLLVar.SuchzeileInGrid Then
                    ' With the search row on, typed filter text matches with Contains by default,
                    ' so part of a value is enough to find a row.
                    MWANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
                    MWANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Contains
                Else
                    MWANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
                    MWANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Default
                End If

                ' Every column is made editable and placed in group T1 first, and the Select Case
                ' then decides which columns stay visible and how they look.
                For Each UGdb_col As UltraGridColumn In .Columns
                    'Werden die Daten will das Grid nur per Button Aktion (z. B. Funktionstaste "J" wenn man auf dem Bildschirm ist) ändern
                    UGdb_col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    'Aus welcher Gruppe sollen die Spaltenkopfzeile
                    UGdb_col.Group = .Groups("T1")

                    ' Keys are compared in lower case, so a column named SL_UST, sl_ust or Sl_Ust
                    ' all land in the same Case.
                    Select Case UGdb_col.Key.ToLower
                        Case "sl_ust"
                            UGdb_col.Header.Caption = "Nr"
                            UGdb_col.Width = 50
                            UGdb_col.Header.Appearance.TextHAlign = HAlign.Left
                            UGdb_col.Header.Appearance.BackColor = HeaderFarbe
                            UGdb_col.CellAppearance.TextHAlign = HAlign.Left
                            ' Column colors are set only when zebra striping is off, so the stripe
                            ' colors set by iBSuGrid_InitFarben are not mixed with them.
                            If ZEBRA_EIN = False Then
                                UGdb_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                UGdb_col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            UGdb_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            UGdb_col.Level = 0

                        Case "bez"
                            UGdb_col.Header.Caption = "Bezeichnung"
                            UGdb_col.Width = 200
                            UGdb_col.Header.Appearance.TextHAlign = HAlign.Left
                            UGdb_col.Header.Appearance.BackColor = HeaderFarbe
                            UGdb_col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                UGdb_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                UGdb_col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            UGdb_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            UGdb_col.Level = 0

                        Case "satz"
                            UGdb_col.Header.Caption = "%"
                            UGdb_col.Width = 50
                            UGdb_col.Header.Appearance.TextHAlign = HAlign.Right
                            UGdb_col.Header.Appearance.BackColor = HeaderFarbe
                            UGdb_col.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                UGdb_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                UGdb_col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            ' SATZ is the only visible column without a row filter, while SL_UST
                            ' and BEZ can be filtered.
                            UGdb_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            UGdb_col.Level = 0

                        ' Columns other than the three above are hidden and kept out of the column
                        ' chooser, so the user cannot show them again through the selector header
                        ' button.
                        Case Else ' alle anderen ausblenden
                            UGdb_col.Hidden = True
                            UGdb_col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                    End Select
                Next

                'Muss extra gesetzt werden, da dies vorher immer als erstes gesetzt wird und deshalb nicht zum auflösen der Doppelungen passen kann
                'Festlegen, in welcher Folge die Spalten angezeigt werden
                I = 0
                ' Fixes the order Nr, Bezeichnung, % as positions 0, 1 and 2. If one of these keys
                ' is missing from band 0, the lookup throws and the catch below ends the handler.
                e.Layout.Bands(0).Columns("SL_UST").Header.VisiblePosition = I : I = I + 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = I : I = I + 1
                e.Layout.Bands(0).Columns("SATZ").Header.VisiblePosition = I : I = I + 1

            End With
        Catch ex As Exception
            ' The exception is handed to Fehlermeldung together with the current stack trace
            ' before the handler exits.
            Dim neuerfehler As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        End Try

        ' In zebra mode the clicked row is marked with the AKT_ZEILE colors on every band, not
        ' just band 0.
        If ZEBRA_EIN Then

            Try
                '*********************************************************************
                'Zeile farblich kennzeichnen, auf die mit der Maus geklickt wurde
                '*********************************************************************

                For Each m_band As UltraGridBand In MWANZ.DisplayLayout.Bands
                    '' set override active row appearance

                    With m_band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V     'Textfarbe
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H     'Hintergrundfarbe wenn Zeile aktiv
                    End With

                Next

            Catch ex As Exception
                Dim neuerfehler As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try

        End If

        'Layout laden, wenn der Mandant das generell aktiviert hat (Layout wird dann abgespeichert)
        If MWANZ.iBSLayoutVerwalten Then MWANZ.iBSLayoutLaden()

        ' Translation runs last, after all captions above have been assigned.
        iBSTranslate.iBSTranslateGrid(MWANZ)

    End Sub

    ''' <summary>
    ''' Rebuilds the DD_BKR list from KASBKR for AppVar.FIRMA and creates a default record 0 first
    ''' if none exist. Its KEY values have the form JAHR.BKR, and BEZ is displayed.
    ''' </summary>
    Private Sub L_HOLE_BK()
        Dim dtBK As New DataTable
        'Combobox leeren, sonst stellen wir beim Nachladen doppelte Einträge fest
        DD_BKR.DataSource = Nothing
        ' The command is disposed in the Finally blocks, whether loading succeeds or fails.
        Dim mycmd_bkr As New System.Data.Odbc.OdbcCommand
        Try
            With mycmd_bkr
                .Connection = cnnPGMKAIBS
                ' ODBC binds the ? placeholder by position, so the order of the Parameters.Add
                ' calls matters, not the name FIRMA. Rows come newest year first and then by
                ' ascending BKR.
                .CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? ORDER BY JAHR DESC, BKR ASC"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                .CommandType = CommandType.Text
                daKASBKR.SelectCommand = mycmd_bkr
                ' A new DataTable on each call keeps rows from an earlier load from piling up in
                ' dtKASBKR.
                dtKASBKR = New DataTable
                daKASBKR.Fill(dtKASBKR)
            End With
            ' With no record for this FIRMA, a default record is written so the combo always has
            ' at least one entry.
            If dtKASBKR.Rows.Count = 0 Then

                Try
                    ' The command builder derives the insert, update and delete statements from
                    ' the SELECT above. True makes the parameters use column names.
                    cbKASBKR = New OdbcCommandBuilder(daKASBKR)
                    daKASBKR.InsertCommand = cbKASBKR.GetInsertCommand(True)
                    daKASBKR.UpdateCommand = cbKASBKR.GetUpdateCommand(True)
                    daKASBKR.DeleteCommand = cbKASBKR.GetDeleteCommand(True)
                Catch ex As Exception
                    Dim neuerfehler As New Fehlermeldung(New StackTrace, ex, True, "")
                    ' Leaving here runs the outer Finally, but DD_BKR keeps DataSource Nothing
                    ' because the binding at the end is not reached.
                    Exit Sub
                Finally
                End Try

                ' Default record: year 0, BKR 0, BEZ "???", number range 0 to 999999999 and
                ' BEREICH "B". Its key in the list becomes "0.0".
                Dim drnewBKR As DataRow
                drnewBKR = dtKASBKR.NewRow
                drnewBKR.Item("FIRMA") = AppVar.FIRMA 'Mandant
                drnewBKR.Item("JAHR") = 0
                drnewBKR.Item("BKR") = 0
                drnewBKR.Item("RNR") = 0
                drnewBKR.Item("BEZ") = "???"
                drnewBKR.Item("FINR") = 0
                drnewBKR.Item("RNR_VON") = 0
                drnewBKR.Item("RNR_BIS") = 999999999
                drnewBKR.Item("BEREICH") = "B"
                drnewBKR.Item("KOM") = ""
                dtKASBKR.Rows.Add(drnewBKR)
                Try
                    ' Update sends the new row to the database with the generated InsertCommand.
                    daKASBKR.Update(dtKASBKR)
                Catch ex As Exception
                    Dim neuerfehler As New Fehlermeldung(New StackTrace, ex, True, "")
                    ' On a failed insert the row is removed again, so dtKASBKR does not hold a row
                    ' the database lacks.
                    dtKASBKR.Rows.Remove(drnewBKR)
                    Exit Sub
                Finally
                    If Not mycmd_bkr Is Nothing Then
                        mycmd_bkr.Dispose()
                    End If
                End Try

                ' ASKText is emptied and then refilled with all text keys T0 to T5 and button keys
                ' B0 to B5, blanking the unused ones so nothing is left from an earlier message.
                ' BI is "I" here.
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Belegkreis '0' wurde neu angelegt!")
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

                ' DollarStatus is reset to 0 before every ASK call.
                DollarStatus = 0
                ASK()
            End If
            'Aufteilung für Datatable definieren
            dtBK.Columns.Add("KEY", GetType(String))
            ' KEY holds JAHR.BKR, BEZ the trimmed description shown in the combo, and P01 the
            ' trimmed P01 field.
            dtBK.Columns.Add("BEZ", GetType(String))
            dtBK.Columns.Add("P01", GetType(String))

            ' Stays True only when no record names the current user in any of USER_01 to USER_05.
            ' In that case every record is listed, including those assigned to other users.
            Dim r_allesanzeigen As Boolean = True

            For Each dr As DataRow In dtKASBKR.Rows
                ' VB's And evaluates both sides, and both the field and AppVar.BENUTZER compare in
                ' trimmed form. Any one match in any row is enough to switch to the restricted
                ' list.
                If iBSStr(dr.Item("USER_01")).Trim <> "" And AppVar.BENUTZER = iBSStr(dr.Item("USER_01")).Trim Then
                    r_allesanzeigen = False
                ElseIf iBSStr(dr.Item("USER_02")).Trim <> "" And AppVar.BENUTZER = iBSStr(dr.Item("USER_02")).Trim Then
                    r_allesanzeigen = False
                ElseIf iBSStr(dr.Item("USER_03")).Trim <> "" And AppVar.BENUTZER = iBSStr(dr.Item("USER_03")).Trim Then
                    r_allesanzeigen = False
                ElseIf iBSStr(dr.Item("USER_04")).Trim <> "" And AppVar.BENUTZER = iBSStr(dr.Item("USER_04")).Trim Then
                    r_allesanzeigen = False
                ElseIf iBSStr(dr.Item("USER_05")).Trim <> "" And AppVar.BENUTZER = iBSStr(dr.Item("USER_05")).Trim Then
                    r_allesanzeigen = False
                End If
            Next

            ' Example: if user MAX is entered only in USER_03 of record 2023.5, just that record
            ' is listed. If no record names MAX, all records are listed.
            For Each dr As DataRow In dtKASBKR.Rows
                If r_allesanzeigen = True Then
                    ' bkr_1 takes a key only while it is empty, so it ends up with the first key
                    ' listed in query order, for example "2023.5" from JAHR 2023 and BKR 5. A
                    ' value left over from an earlier call is kept.
                    If bkr_1 = "" Then bkr_1 = iBSInt(dr.Item("JAHR")) & "." & iBSInt(dr.Item("BKR"))
                    dtBK.Rows.Add(iBSInt(dr.Item("JAHR")) & "." & iBSInt(dr.Item("BKR")),
                                  iBSStr(dr.Item("BEZ")).Trim,
                                  iBSStr(dr.Item("P01")).Trim)
                Else 'Tab nur zeigen, wenn der Benutzer berechtigt bzw. angelegt wurde
                    ' Because of ElseIf, a record naming the user in several USER fields is still
                    ' added only once.
                    If iBSStr(dr.Item("USER_01")).Trim <> "" And AppVar.BENUTZER = iBSStr(dr.Item("USER_01")).Trim Then
                        If bkr_1 = "" Then bkr_1 = iBSInt(dr.Item("JAHR")) & "." & iBSInt(dr.Item("BKR"))
                        dtBK.Rows.Add(iBSInt(dr.Item("JAHR")) & "." & iBSInt(dr.Item("BKR")),
                                      iBSStr(dr.Item("BEZ")).Trim,
                                      iBSStr(dr.Item("P01")).Trim)
                    ElseIf iBSStr(dr.Item("USER_02")).Trim <> "" And AppVar.BENUTZER = iBSStr(dr.Item("USER_02")).Trim Then
                        If bkr_1 = "" Then bkr_1 = iBSInt(dr.Item("JAHR")) & "." & iBSInt(dr.Item("BKR"))
                        dtBK.Rows.Add(iBSInt(dr.Item("JAHR")) & "." & iBSInt(dr.Item("BKR")),
                                      iBSStr(dr.Item("BEZ")).Trim,
                                      iBSStr(dr.Item("P01")).Trim)
                    ElseIf iBSStr(dr.Item("USER_03")).Trim <> "" And AppVar.BENUTZER = iBSStr(dr.Item("USER_03")).Trim Then
                        If bkr_1 = "" Then bkr_1 = iBSInt(dr.Item("JAHR")) & "." & iBSInt(dr.Item("BKR"))
                        dtBK.Rows.Add(iBSInt(dr.Item("JAHR")) & "." & iBSInt(dr.Item("BKR")),
                                      iBSStr(dr.Item("BEZ")).Trim,
                                      iBSStr(dr.Item("P01")).Trim)
                    ElseIf iBSStr(dr.Item("USER_04")).Trim <> "" And AppVar.BENUTZER = iBSStr(dr.Item("USER_04")).Trim Then
                        If bkr_1 = "" Then bkr_1 = iBSInt(dr.Item("JAHR")) & "." & iBSInt(dr.Item("BKR"))
                        dtBK.Rows.Add(iBSInt(dr.Item("JAHR")) & "." & iBSInt(dr.Item("BKR")),
                                      iBSStr(dr.Item("BEZ")).Trim,
                                      iBSStr(dr.Item("P01")).Trim)
                    ElseIf iBSStr(dr.Item("USER_05")).Trim <> "" And AppVar.BENUTZER = iBSStr(dr.Item("USER_05")).Trim Then
                        If bkr_1 = "" Then bkr_1 = iBSInt(dr.Item("JAHR")) & "." & iBSInt(dr.Item("BKR"))
                        dtBK.Rows.Add(iBSInt(dr.Item("JAHR")) & "." & iBSInt(dr.Item("BKR")),
                                      iBSStr(dr.Item("BEZ")).Trim,
                                      iBSStr(dr.Item("P01")).Trim)
                    End If
                End If
            Next
        Catch ex As Exception
            ' This catch does not exit, so the combo below is still bound to whatever rows dtBK
            ' collected before the error.
            Dim neuerfehler As New Fehlermeldung(New StackTrace, ex)
        Finally
            If Not mycmd_bkr Is Nothing Then
                mycmd_bkr.Dispose()
            End If
        End Try
        'Combo füllen
        DD_BKR.DataSource = dtBK
        'DisplayMember sagt, welche Spalte aus der DataTable angezeigt wird
        DD_BKR.DisplayMember = "BEZ"
        'ValueMember sagt, welche Spalte aus der DataTable ans Formular übergeben wird
        DD_BKR.ValueMember = "KEY"
    End Sub
    ''' <summary>
    ''' While ebene is above 1, hovering over the record combo shows a message asking the user to
    ''' finish the current step with F7 or F8.
    ''' </summary>
    Private Sub DD_BKR_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_BKR.MouseHover
        If ebene > 1 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Beenden Sie bitte zuerst den Vorgang mit F7 oder F8!")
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
            ' Same message sequence as after creating record 0, but BI is set to "!" instead of
            ' "I".
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
        End If
    End Sub
End Class
