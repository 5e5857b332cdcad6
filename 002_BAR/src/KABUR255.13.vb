' Sets up the KAANZ grid when its layout is initialised and loads a settings record from the KAVOR
' table. KAANZ_InitializeLayout styles the grid in one of two colour modes chosen by ZEBRA_EIN,
' shows only ten known columns of band 0 in a fixed order and highlights rows by their cell
' values. It then loads a stored layout and translates the grid. L_HOLE_MT reads the KAVOR row
' keyed by this form's name and a fixed user value, creates and saves that row if none exists, and
' fills tst_Variable from its DRVOR string. When tst_Variable loses focus, L_SETZE_MT is called.
Imports System.Data.Odbc
Imports GL

Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when the grid builds its layout. The steps run in order: general styling, per-column
    ''' setup, active-row colours, row highlighting, then the active cell colour, layout loading and
    ''' translation. The three Try blocks each end the method on an error, so a failure early on
    ''' skips everything after it.
    ''' </summary>
    Private Sub KAANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KAANZ.InitializeLayout

        ' ZEBRA_EIN selects the colour mode. The same flag is tested again for each column's cell
        ' colours and for the active-row colours, so all three follow one choice.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(KAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            With KAANZ

                .DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid

                .DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid

                .DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            End With
        End If
        ' Any exception in the column setup is reported through Fehlermeldung and ends the method.
        ' The active-row colours, row highlighting, layout loading and translation are then not
        ' applied.
        Try
            With e.Layout.Bands(0)
                ' LevelCount 1 together with Level 0 on every shown column puts each record on a
                ' single visual line.
                .LevelCount = 1

                .GroupHeadersVisible = False
                ' Every column is put into this group in the loop below. With group headers
                ' hidden, the group only holds the columns together and is never shown as its own
                ' header.
                .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True

                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                ' With RowSelect and MaxSelectedRows 1 below, clicking any cell selects exactly
                ' one whole row.
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect


                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False

                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None


                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                e.Layout.Override.MaxSelectedRows = 1

                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always


                KAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                KAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Walks every column of band 0, including ones the data source adds beyond the ten
                ' handled keys.
                Dim oSpalten As Infragistics.Win.UltraWinGrid.ColumnEnumerator = .Columns.GetEnumerator

                While oSpalten.MoveNext

                    Dim oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = oSpalten.Current

                    ' Disabled is the default for every column. Each known key below raises it to
                    ' ActivateOnly or AllowEdit, and columns that reach Case Else stay disabled as
                    ' well as hidden.
                    oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                    oColumn.Group = .Groups("T1")

                    ' The key is lower-cased before matching, so "NUMMER", "Nummer" and "nummer"
                    ' all take this case.
                    Select Case oColumn.Key.ToLower

                        Case "nummer"

                            oColumn.Header.Caption = "KA"
                            oColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            oColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            oColumn.Header.Appearance.BackColor = HeaderFarbe

                            ' ResizeAllColumns scales these widths to fit the grid. Together the
                            ' ten shown columns add up to 225 (15 + 60 + seven times 20 + 10), so
                            ' Bezeichnung gets about 60/225, roughly 27 % of the width.
                            oColumn.Width = 15

                            oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            ' The fixed TLANZ cell colours apply only when zebra mode is off. In
                            ' zebra mode they would cover the alternating row colours set by
                            ' iBSuGrid_InitFarben.
                            If Not ZEBRA_EIN Then
                                oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            oColumn.Level = 0

                            ' TabStop False keeps this read-only column out of the tab order. Tab
                            ' then moves only between the editable amount columns GEM, BGA, AGA
                            ' and WUA, which do not set it.
                            oColumn.TabStop = False

                        Case "kbez"
                            oColumn.Header.Caption = "Bezeichnung"
                            oColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            oColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                            oColumn.Header.Appearance.BackColor = HeaderFarbe

                            oColumn.Width = 60

                            oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            If Not ZEBRA_EIN Then
                                oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            oColumn.Level = 0

                            oColumn.TabStop = False

                        Case "std"
                            oColumn.Header.Caption = "Stunden h"
                            oColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            oColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center

                            oColumn.Header.Appearance.BackColor = HeaderFarbe

                            oColumn.Width = 20

                            oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If Not ZEBRA_EIN Then
                                oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            oColumn.Level = 0

                            oColumn.TabStop = False

                        Case "net"
                            oColumn.Header.Caption = "Netto €"
                            oColumn.Header.ToolTipText = "Nettokosten = Kosten x Korrekturfaktor [KFak]"
                            oColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 20

                            oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly

                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If Not ZEBRA_EIN Then
                                oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0
                            oColumn.TabStop = False

                        Case "gem"
                            oColumn.Header.Caption = "Zuschlag €"
                            oColumn.Header.ToolTipText = "Zuschlag = Netto x Zuschlagsfaktor [ZFak]"
                            oColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 20
                            ' This is the first editable column. Format N2 shows two decimals, for
                            ' example 1234.5 as "1,234.50", and the mask takes an optional minus
                            ' sign, up to nine integer digits and two decimals.
                            oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            oColumn.Format = "N2"
                            oColumn.MaskInput = "-nnn,nnn,nnn.nn"
                            If Not ZEBRA_EIN Then
                                oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0

                        Case "bga"
                            oColumn.Header.Caption = "BGK €"
                            oColumn.Header.ToolTipText = "BGK = Netto + Gemeinkosten"
                            oColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 20
                            ' Editable like GEM, with the same format and input mask. The header
                            ' tooltip describes how the value is built, but this code computes
                            ' nothing.
                            oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            oColumn.Format = "N2"
                            oColumn.MaskInput = "-nnn,nnn,nnn.nn"
                            If Not ZEBRA_EIN Then
                                oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0
                        Case "aga"
                            oColumn.Header.Caption = "AGK €"
                            oColumn.Header.ToolTipText = "AGK = Netto + Gemeinkosten + BGK"
                            oColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 20
                            ' Editable amount column, set up the same way as GEM and BGA.
                            oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            oColumn.Format = "N2"
                            oColumn.MaskInput = "-nnn,nnn,nnn.nn"
                            If Not ZEBRA_EIN Then
                                oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0
                        Case "wua"
                            oColumn.Header.Caption = "W+G €"
                            oColumn.Header.ToolTipText = "W+G = Netto + Gemeinkosten + BGK + AGK"
                            oColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 20
                            ' Last of the four editable amount columns. No TabStop is set, so it
                            ' stays in the tab order like the other three.
                            oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            oColumn.Format = "N2"
                            oColumn.MaskInput = "-nnn,nnn,nnn.nn"
                            If Not ZEBRA_EIN Then
                                oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0

                        Case "sum"

                            oColumn.Header.Caption = "Summe €"
                            oColumn.Header.ToolTipText = "Summe = Netto + Gemeinkosten + BGK + AGK + W+G"
                            oColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 20

                            ' The total column is read-only (ActivateOnly) even though the columns
                            ' it sums are editable.
                            oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If Not ZEBRA_EIN Then
                                oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            oColumn.Level = 0

                            oColumn.TabStop = False

                        Case "upr"

                            oColumn.Header.Caption = "%"
                            oColumn.Header.ToolTipText = "Prozentanteil der Kostenartensumme an der Nettoangebotssumme"
                            oColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            ' This is the narrowest column: at width 10 it gets about 10/225 of
                            ' the grid width.
                            oColumn.Width = 10

                            oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

                            If Not ZEBRA_EIN Then
                                oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0

                            oColumn.TabStop = False

                        ' Any column not named above is hidden and also removed from the column
                        ' chooser, so the user cannot show it again from the grid.
                        Case Else
                            oColumn.Hidden = True
                            oColumn.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                    End Select

                End While

                ' Sets the left-to-right order explicitly: i runs from 0 for NUMMER to 9 for UPR,
                ' whatever order the data source gives the columns.
                Dim i As Integer = 0

                e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("KBEZ").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("STD").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("NET").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("GEM").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("BGA").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("AGA").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("WUA").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("SUM").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("UPR").Header.VisiblePosition = i : i += 1

            End With

        Catch ex As Exception

            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")

            Exit Sub
        End Try

        ' Only in zebra mode, the active-row colours AKT_ZEILE_V and AKT_ZEILE_H are set on every
        ' band, not just band 0.
        If ZEBRA_EIN Then
            Try
                With KAANZ.DisplayLayout.Bands.GetEnumerator

                    While .MoveNext

                        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = .Current
                        With band.Override
                            .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                            .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                        End With
                    End While
                End With
            Catch ex As Exception

                Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If
        Try
            ' Each row is checked inside its own Try. On an error, Exit While stops highlighting
            ' the remaining rows, but the method carries on to the active cell colour, layout
            ' loading and translation, because the outer Catch is not reached.
            With KAANZ.Rows.GetEnumerator
                While .MoveNext
                    Dim zeile As Infragistics.Win.UltraWinGrid.UltraGridRow = .Current

                    Try

                        ' A row with this marker value is marked as a totals row: all ten visible
                        ' cells get a light coral background, and the eight numeric cells from STD
                        ' to UPR are set bold.
                        If zeile.Cells("KBZ").Value = "***Gesamtsummen" Then

                            zeile.Cells("NUMMER").Appearance.BackColor = Color.LightCoral
                            zeile.Cells("KBEZ").Appearance.BackColor = Color.LightCoral
                            zeile.Cells("STD").Appearance.BackColor = Color.LightCoral
                            zeile.Cells("NET").Appearance.BackColor = Color.LightCoral
                            zeile.Cells("GEM").Appearance.BackColor = Color.LightCoral
                            zeile.Cells("BGA").Appearance.BackColor = Color.LightCoral
                            zeile.Cells("AGA").Appearance.BackColor = Color.LightCoral
                            zeile.Cells("WUA").Appearance.BackColor = Color.LightCoral
                            zeile.Cells("SUM").Appearance.BackColor = Color.LightCoral
                            zeile.Cells("UPR").Appearance.BackColor = Color.LightCoral
                            zeile.Cells("STD").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            zeile.Cells("NET").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            zeile.Cells("GEM").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            zeile.Cells("BGA").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            zeile.Cells("AGA").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            zeile.Cells("WUA").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            zeile.Cells("SUM").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            zeile.Cells("UPR").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        End If

                        ' The ART cell of a row is taken out of the tab order unless its value is
                        ' "S".
                        If zeile.Cells("ART").Value <> "S" Then
                            zeile.Cells("ART").TabStop = Infragistics.Win.DefaultableBoolean.False
                        End If

                        ' And evaluates both sides. A row with an empty HKA gets light blue cells
                        ' only while UkaVorhanden is True. This runs after the coral step, so a
                        ' totals row that also has an empty HKA ends up light blue, but its bold
                        ' font stays.
                        If (zeile.Cells("HKA").Value = "") And UkaVorhanden Then
                            zeile.Cells("NUMMER").Appearance.BackColor = Color.LightBlue
                            zeile.Cells("KBEZ").Appearance.BackColor = Color.LightBlue
                            zeile.Cells("STD").Appearance.BackColor = Color.LightBlue
                            zeile.Cells("NET").Appearance.BackColor = Color.LightBlue
                            zeile.Cells("GEM").Appearance.BackColor = Color.LightBlue
                            zeile.Cells("BGA").Appearance.BackColor = Color.LightBlue
                            zeile.Cells("AGA").Appearance.BackColor = Color.LightBlue
                            zeile.Cells("WUA").Appearance.BackColor = Color.LightBlue
                            zeile.Cells("SUM").Appearance.BackColor = Color.LightBlue
                            zeile.Cells("UPR").Appearance.BackColor = Color.LightBlue
                        End If
                    Catch ex As Exception
                        Exit While

                    End Try
                End While
            End With
        Catch ex As Exception

            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' Applied after all row colours, to whichever cell is active.
        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Azure

        'Grids - optional speicherbare - Layouts
        If KAANZ.iBSLayoutVerwalten Then KAANZ.iBSLayoutLaden()

        ' Translation runs last, after any stored layout has been loaded.
        iBSTranslate.iBSTranslateGrid(KAANZ)

    End Sub

    ''' <summary>
    ''' Loads or creates the KAVOR settings row for this form and the fixed user value, then sets
    ''' the text of tst_Variable from it.
    ''' </summary>
    Private Sub L_HOLE_MT()
        Dim cmdKAVOR As New OdbcCommand

        cmdKAVOR.Parameters.Clear()

        Try

            cmdKAVOR.Connection = cnnPGMKAIBS

            ' ODBC uses positional ? markers, so the two Parameters.Add calls must stay in this
            ' order: PROGRAMM first, then BENUTZER. The parameter names themselves are not used
            ' for matching.
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "WELROVIA"

            cmdKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR
            ' Clearing first stops rows from an earlier call from piling up, so Rows(0) below
            ' always comes from this query.
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            ' The command builder builds the insert, update and delete commands from the SELECT
            ' above. daKAVOR.Update needs them to write back the new row.
            Dim cb As New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim strdrvor As String = ""

            ' If this form and user have no stored row yet, a default DRVOR string is built with
            ' PutItemID and saved at once. The next call will then find the row instead of
            ' creating it again.
            If dtKAVOR.Rows.Count = 0 Then

                Dim rowKAVOR As DataRow

                rowKAVOR = dtKAVOR.NewRow

                PutItemID(strdrvor, "Variable", "Variable")

                rowKAVOR("DRVOR") = strdrvor
                rowKAVOR("PROGRAMM") = Me.Name
                rowKAVOR("BENUTZER") = "WELROVIA"

                dtKAVOR.Rows.Add(rowKAVOR)

                ' Update writes the added row to the database through the insert command from the
                ' builder.
                daKAVOR.Update(dtKAVOR)
            Else
                ' If several rows match, only the first one is used.
                strdrvor = dtKAVOR.Rows(0)("DRVOR")
            End If

            ' The LB_Variable item is read from the DRVOR string and trimmed.
            tst_Variable.Text = iBSStr(GetItemID(strdrvor, "LB_Variable")).Trim

            ' An empty or all-space result is replaced by "Variable", so the field is never left
            ' blank.
            If tst_Variable.Text = "" Then
                tst_Variable.Text = "Variable"
            End If

        Catch ex As Exception

            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")

            Exit Sub
        Finally
            ' Finally runs even after the Exit Sub in the Catch, so the command is disposed
            ' whether or not loading succeeded.
            If Not cmdKAVOR Is Nothing Then cmdKAVOR.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' This handler is wired to tst_Variable.LostFocus despite its name. Each time focus leaves
    ''' that field, L_SETZE_MT is called.
    ''' </summary>
    Private Sub tst_Kennung_LostFocus(sender As Object, e As EventArgs) Handles tst_Variable.LostFocus
        L_SETZE_MT()
    End Sub

End Class
