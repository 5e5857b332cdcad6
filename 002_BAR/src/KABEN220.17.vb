' Part of the KABEN220 form that handles the project-variable grid PVANZ, fills the SUANZ grid
' with project variables read from KABEKT, and reacts to a few toolbar buttons. Pressing Enter in
' PVANZ evaluates the row's formula, writes the rounded result into the value column, stores value
' and formula in KABPOV and then puts the cursor back into the formula column. The KABPOV row to
' update is identified by the variable number together with the form-wide PR_FIRMA, PROJEKT_NR and
' OZAktuell. All database work goes through the shared ODBC connection cnnPGMKAIBS, and any error
' is handed to Fehlermeldung instead of being rethrown.
Imports GL
Imports GL.iBSTranslate
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Handles only Enter in the project-variable grid; every other key listed further down falls
    ''' through with no action.
    ''' </summary>
    Private Sub PVANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles PVANZ.KeyDown
        Try
            ' Without an active cell, reading ActiveCell.Column throws, so the catch below also
            ' ends the handler when nothing is active.
            If PVANZ.ActiveCell.Column.Key = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        Select Case e.KeyValue
            Case Keys.Enter
                Try
                    'hier erfolgt die Berechnung der Formel
                    If PVANZ.ActiveRow.Cells("VNR").Value = "" Then
                        'nichts machen
                    Else
                        ' Rows with no variable number are skipped completely, and an empty
                        ' formula leaves the value cell as it is, although the value is still
                        ' saved below.
                        If iBsStr(PVANZ.ActiveRow.Cells("FOR").Text).Trim <> "" Then
                            Dim ergebnis As Decimal = 0
                            iBS_SetStatusText("")
                            ' The formula is brought to the decimal-comma form, e.g. ".5+.25"
                            ' becomes ",5+,25" here, then "0,5+,25" from the leading-comma check,
                            ' and "0,5+0,25" after the replacements below.
                            Dim formel As String = iBsStr(PVANZ.ActiveRow.Cells("FOR").Text).Trim.Replace(".", ",")
                            If formel <> "" Then
                                ' The Substring call is safe here because the check above
                                ' guarantees at least one character.
                                If formel.Substring(0, 1) = "," Then
                                    formel = "0" & formel
                                End If
                                ' Each operator or bracket that directly precedes a comma gets a 0
                                ' inserted, so every decimal fraction has a leading digit before
                                ' it reaches Eval.
                                Dim MATHBUILDER As New System.Text.StringBuilder
                                MATHBUILDER.Append(formel)
                                MATHBUILDER.Replace("+,", "+0,")
                                MATHBUILDER.Replace("-,", "-0,")
                                MATHBUILDER.Replace("*,", "*0,")
                                MATHBUILDER.Replace("/,", "/0,")
                                MATHBUILDER.Replace(":,", ":0,")
                                MATHBUILDER.Replace("(,", "(0,")
                                MATHBUILDER.Replace("),", ")0,")
                                formel = MATHBUILDER.ToString
                            End If

                            ' A new rechnen instance is created for each evaluation and kept in
                            ' the form field rechner1.
                            rechner1 = New rechnen
                            ' The result is rounded half away from zero to four places and stored
                            ' as text with four decimals, e.g. 2.34565 becomes "2.3457" and 7
                            ' becomes "7.0000" (the decimal separator follows the current
                            ' culture).
                            PVANZ.ActiveRow.Cells("VWE").Value = iBSDec(Math.Round(rechner1.Eval(formel, GRADEINGABEN), 4, MidpointRounding.AwayFromZero)).ToString("#####0.0000")
                        End If

                        'jetzt absenden
                        Try
                            ' The update sits inside two Try blocks, so a failure is reported and
                            ' the cursor handling below still runs.
                            Dim CommandSQL As New Odbc.OdbcCommand
                            Try
                                CommandSQL.Connection = cnnPGMKAIBS
                                CommandSQL.Parameters.Clear()
                                ' ODBC binds "?" placeholders by position, not by name, so the
                                ' Parameters.Add calls below must stay in the same order as the
                                ' placeholders.
                                CommandSQL.CommandText = "UPDATE KABPOV SET WERT = ?, FORMEL = ? WHERE NUMMER = ? AND FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                ' WERT is read back from the cell text just written above, so the
                                ' saved value always equals what the grid shows.
                                CommandSQL.Parameters.Add("WERT", Odbc.OdbcType.Decimal).Value = iBSDec(PVANZ.ActiveRow.Cells("VWE").Text)
                                CommandSQL.Parameters.Add("FORMEL", Odbc.OdbcType.Char).Value = iBsStr(PVANZ.ActiveRow.Cells("FOR").Text).Trim
                                CommandSQL.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBsStr(PVANZ.ActiveRow.Cells("VNR").Value).Trim
                                CommandSQL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                CommandSQL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                CommandSQL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                                CommandSQL.CommandType = CommandType.Text
                                CommandSQL.ExecuteNonQuery()
                            Catch ex As Exception
                                Dim errT As New Fehlermeldung(New StackTrace, ex, False)
                            Finally
                                ' The command is disposed in Finally so this happens on success
                                ' and on failure; the shared connection itself stays open.
                                CommandSQL.Dispose()
                            End Try
                        Catch ex As Exception
                            Dim errT As New Fehlermeldung(New StackTrace, ex, False)
                        End Try
                    End If
                    'jetzt noch einmal abfragen, ob Neuanlage eingegeben oder nicht
                    If TLEIN.Rows(0).Cells("RAF").Value <> "" Then
                        TLEIN.PerformAction(UltraGridAction.BelowCell, False, False)
                        TLEIN.PerformAction(UltraGridAction.NextCell, False, False)
                    End If
                    If TLEIN.Rows(0).Cells("RAL").Value <> "" Then
                        TLEIN.PerformAction(UltraGridAction.NextCell, False, False)
                        TLEIN.PerformAction(UltraGridAction.BelowCell, False, False)
                    End If

                    ' Edit mode is left first so that the typed formula is committed before
                    ' another cell is activated.
                    PVANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                    ' An empty variable number means the active row is one of the empty rows the
                    ' grid shows, so the cursor goes up one row and back into its formula cell.
                    If PVANZ.ActiveRow.Cells("VNR").Value = "" Then
                        PVANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                        PVANZ.ActiveRow.Cells("FOR").Activated = True
                        PVANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)

                    Else
                        ' For a normal row the cursor stays in the same row and the formula cell
                        ' is reopened for editing, so Enter never moves on to the next variable.
                        PVANZ.ActiveRow.Cells("FOR").Activated = True
                        PVANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)

                    End If


                Catch ex As Exception
                    ' Any error while calculating or moving the cursor is reported here, and the
                    ' key event ends normally.
                    Dim errT As New Fehlermeldung(New StackTrace, ex, False)
                Finally

                End Try
            ' The remaining keys are named but have no code, so they keep the grid's default
            ' behaviour.
            Case Keys.Escape
            Case Keys.End
            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageUp
            Case Keys.PageDown
            Case Keys.Delete
            Case Keys.Home
            Case Keys.Space
            Case Keys.IMEConvert
            Case Keys.IMENonconvert
            Case Keys.IMEAccept
            Case Keys.IMEModeChange
        End Select
    End Sub
    ''' <summary>
    ''' Sets up the look and columns of PVANZ whenever the grid creates its layout; the saved user
    ''' layout and the translation are applied only at the end, after all defaults are set.
    ''' </summary>
    Private Sub PVANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles PVANZ.InitializeLayout
        'Feste Farbvorgaben richten; Wenn man zuvor die comments des Grid-Layouts leert, geht die Zeilenschaltung.
        'bei ausgeschaltetem Zebra direkt im Grid die Farben einstellen

        '21.09.2020:
        '▪	Im Grid „Projektvariablen“ funktionieren die ausgelieferten Zebra-Farbeinstellungen im Standard-layout nicht.
        '(Zebra-Farben = weiß/hellgelb) Die Zeilen sind alle weiß, die aktive Zelle wird kaum sichtbar dargestellt und eine Zeile (diejenige in welcher etwas eingegeben wird)
        'ist mit einem blauen Rand drum gelegt. Stammdaten kopieren, wo das gleiche Problem besteht. Wahrscheinlich hat hier dasselbe Grid.Layout als Vorlage gedient.
        With PVANZ  'TOP-TOP-Anzeige
            ' With zebra colours on, the row colours come from the POANZ colour settings;
            ' otherwise only solid cell and row borders and vertically centred text are set.
            If ZEBRA_EIN Then
                iBSuGrid_InitFarben(PVANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
            Else
                .DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                .DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                .DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle

            End If
        End With

        Try
            ' All settings here apply to band 0 only, the single level the grid shows.
            With e.Layout.Bands(0)
                'Cursortasten etc.
                .LevelCount = 1
                .GroupHeadersVisible = False
                ' Every visible column is put into group T1 further down; the group header itself
                ' is hidden.
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                ' When the grid is fixed from the menu, column widths are not adjusted
                ' automatically, so the widths set below stay as they are.
                If tsm_GRID_FIX.Checked Then
                    '12.12.2018
                    '# GRID_Layout fixieren --> 09.02.2017
                    e.Layout.AutoFitStyle = AutoFitStyle.None
                Else
                    e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                End If

                ' Empty rows are shown below the data; the Enter handler relies on their empty VNR
                ' value to tell them apart from real rows.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.CellClickAction = CellClickAction.CellSelect
                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' Up to 100 rows can be selected at once.
                e.Layout.Override.MaxSelectedRows = 100
                e.Layout.Override.ShowInkButton = ShowInkButton.Always

                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness 'active Cell hervorheben mit Border
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                PVANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                PVANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness 'SelectionOverlayBorderActive
                PVANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                PVANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                PVANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                PVANZ.DisplayLayout.Override.DefaultRowHeight = 25

                ' Each column is editable by default; the switch below limits variable number and
                ' description to activation only and hides every column not named there.
                For Each c As UltraGridColumn In .Columns
                    c.CellActivation = Activation.AllowEdit
                    c.Group = .Groups("T1")
                    Select Case c.Key.ToLower
                        Case "vnr"
                            c.Header.Caption = "Variable"
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.Width = 80
                            c.CellActivation = Activation.ActivateOnly
                            c.CellAppearance.TextHAlign = HAlign.Left
                            ' Variable numbers can have at most 10 characters, formulas and
                            ' descriptions at most 80.
                            c.MaxLength = 10
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            c.TabStop = True
                        Case "vwe"
                            c.Header.Caption = "Wert"
                            c.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausblenden oder nach horizontale Änderungen speichern"
                            c.Header.Appearance.TextHAlign = HAlign.Center
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.Width = 80
                            c.CellActivation = Activation.AllowEdit
                            c.CellAppearance.TextHAlign = HAlign.Right
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            c.TabStop = True

                        Case "for"
                            c.Header.Caption = "Formel"
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.Width = 400
                            c.CellActivation = Activation.AllowEdit
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.MaxLength = 80
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            c.TabStop = True

                        Case "bez"
                            c.Header.Caption = "Bezeichnung"
                            c.Header.Appearance.TextHAlign = HAlign.Left
                            c.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            c.Header.Appearance.BackColor = HeaderFarbe
                            c.Width = 400
                            c.CellActivation = Activation.ActivateOnly
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.MaxLength = 80
                            If ZEBRA_EIN = False Then
                                c.CellAppearance.ForeColor = TLANZ_FARBE_V
                                c.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            c.AllowRowFiltering = DefaultableBoolean.False
                            c.Level = 0
                            c.TabStop = True

                        ' Any other column from the data source is hidden and also kept out of the
                        ' column chooser, so users cannot show it again.
                        Case Else
                            c.Hidden = True
                            c.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                    End Select
                Next
            End With

            ' Sets the left-to-right order Variable, Value, Formula, Description through a counter
            ' that goes up by one each time.
            Dim I4 As Integer

            I4 = 0
            ' If one of these four columns does not exist, the lookup throws, and the catch below
            ' ends the whole method before colours, layout loading and translation.
            e.Layout.Bands(0).Columns("VNR").Header.VisiblePosition = I4
            I4 += 1
            e.Layout.Bands(0).Columns("VWE").Header.VisiblePosition = I4
            I4 += 1
            e.Layout.Bands(0).Columns("FOR").Header.VisiblePosition = I4
            I4 += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = I4
            I4 += 1

        Catch ex As Exception
            Dim errT As New Fehlermeldung(New StackTrace, ex, False)
            Return
        End Try

        'Individuelle Farbanpassungen nach Definiton
        If ZEBRA_EIN Then
            ' With zebra colours on, the active row of every band gets the colours for the current
            ' line.
            Try
                'GRID rechts
                For Each b As UltraGridBand In PVANZ.DisplayLayout.Bands
                    With b.Override
                        '2.0 (09.08.2010) Farbdefinitionen aus Datei laden:
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                        'Aktuelle Zeile bzw. Zelle farblich anpassen 
                    End With
                Next
            Catch ex As Exception
                Dim errT As New Fehlermeldung(New StackTrace, ex, False)
                Return
            End Try
        End If
        ' The active cell is always shown in azure, in both colour modes, because this comes after
        ' both branches.
        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Azure 'active Cell in Azure hinterlegen


        ' A stored layout is loaded only when layout handling is turned on for this grid.
        If PVANZ.iBSLayoutVerwalten = True Then
            'Layout laden
            PVANZ.iBSLayoutLaden()
        Else

        End If

        ' Grid texts are translated last, after all captions and any stored layout have been
        ' applied.
        iBSTranslateGrid(PVANZ)

    End Sub
    ''' <summary>
    ''' Lists the distinct project variables of the current company and project in SUANZ, with their
    ''' amount in hours or euros, and shows SUANZ alone in the display area.
    ''' </summary>
    Private Sub L_ZEIGE_PV()
        'aus der daKABEKT alle stats, die einen Stamm + anzeigen und deren Stamm leer sind und der
        'Art = Leistung entspricht (VON - BIS)Datum]
        '1. muss man die alte Anzeige entfernen
        SUANZ.DataSource = Nothing
        ' The old data source and value lists are removed first so that no earlier rows or lists
        ' remain when the new table is bound.
        SUANZ.DisplayLayout.ValueLists.Clear()
        Dim SUABREC As New DataTable
        SUABREC.Columns.Add("POV", GetType(String))
        SUABREC.Columns.Add("BEZ", GetType(String))
        SUABREC.Columns.Add("ANS", GetType(String))
        SUABREC.Columns.Add("ART", GetType(String))
        SUANZ.DataSource = SUABREC


        Dim CommandSQL As New Odbc.OdbcCommand
        Try
            CommandSQL.Parameters.Clear()
            CommandSQL.Connection = cnnPGMKAIBS
            ' The pattern "%#%" returns only rows whose STAMM contains a "#" character; ordering
            ' by STAMM puts equal values next to each other, which the loop below relies on.
            CommandSQL.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND STAMM LIKE ? ORDER BY STAMM ASC"
            CommandSQL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            CommandSQL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            CommandSQL.Parameters.Add("STAMM", Odbc.OdbcType.Char).Value = "%#%"
            CommandSQL.CommandType = CommandType.Text
            daKABEKT.SelectCommand = CommandSQL
            ' The table is cleared and then replaced by a new one, so Fill always starts with an
            ' empty table and the columns of the query.
            dtKABEKT.Clear()
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
            If dtKABEKT.Rows.Count = 0 Then
                ' When no rows are found, a message is shown only if StartMerker is False; either
                ' way the method returns with SUANZ bound to the empty table.
                If StartMerker = False Then
                    ASKText = ""
                    ' The message text goes into slot T0 and a single OK button into B0; all other
                    ' text and button slots are set empty, then ASK shows the message.
                    PutItemID(ASKText, "T0", "Es sind keine Projektvariablen vorhanden!")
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
                    Return
                Else
                    'keine meldung
                End If
            Else
                'alles gut 
                'Ziele: erst die Befüllung FIXKOSTEN KABEN - das ganze obere Gitter einmal richten
                SUANZ.DataSource = Nothing
                SUANZ.DisplayLayout.ValueLists.Clear()
                Dim Stamm As String = ""
                For lauf As Integer = 0 To dtKABEKT.Rows.Count - 1
                    ' Because the rows are sorted, comparing with the previous STAMM is enough to
                    ' keep only the first row of each variable; the first row is never skipped,
                    ' since a STAMM containing "#" cannot be empty.
                    If Stamm = iBsStr(dtKABEKT.Rows(lauf)("STAMM")).Trim Then Continue For 'Es ist nur ein Vorkommen (IBS_DISTINCT) erlaubt
                    Dim rowSU As DataRow
                    rowSU = SUABREC.NewRow
                    Dim anzeige As String = ""

                    ' Hours take priority: only when STD is zero is the KOS amount shown in euros,
                    ' e.g. STD 0 and KOS 1234.5 give "1,234.5000 €" with a comma group separator,
                    ' while STD 2 gives "2.0000 h".
                    If iBSDec(dtKABEKT.Rows(lauf)("STD")) = 0 Then
                        anzeige = iBSDec(dtKABEKT.Rows(lauf)("KOS")).ToString("###,###,###,##0.0000")
                        anzeige &= " €"
                    Else
                        anzeige = iBSDec(dtKABEKT.Rows(lauf)("STD")).ToString("###,###,###,##0.0000")
                        anzeige &= " h"
                    End If
                    rowSU("POV") = iBsStr(dtKABEKT.Rows(lauf)("STAMM")).Trim
                    rowSU("BEZ") = iBsStr(dtKABEKT.Rows(lauf)("BEZ")).Trim
                    rowSU("ANS") = anzeige
                    ' Each row built here is marked with the type "PV".
                    rowSU("ART") = "PV"
                    SUABREC.Rows.Add(rowSU)
                    Stamm = iBsStr(dtKABEKT.Rows(lauf)("STAMM")).Trim
                Next
                '2. jetzt prüfen, von welchem Reiter aus aufgerufen wurde und die entsprechenden Positionen auflisten
                'REITER_FIXK ->SUANZ kabpos - wenn kabpos.CKOSTART = "", dann benötigt man SUANZ nicht

                LOANZ.Hide()
                MAANZ.Hide()
                GEANZ.Hide()
                TLANZ.Hide()
                SUANZ.Height = 497
                SUANZ.Show()
                SUANZ.DataSource = SUABREC
            End If
        Catch ex As Exception
            ' On a query error the problem is reported and the method ends; SUANZ then stays bound
            ' to the empty table created at the start.
            Dim errT As New Fehlermeldung(New StackTrace, ex, False)
            Return
        Finally
            ' Runs on every exit, including the early Return after the message, so the command is
            ' always disposed.
            If CommandSQL IsNot Nothing Then CommandSQL.Dispose()
        End Try

    End Sub
    Private Sub tsbUM_Click(sender As Object, e As EventArgs) Handles tsb_Umschalten.Click
        'Den Text in Umsatz-Feldern toggeln:
        L_ANZ_UM()
    End Sub
#Region "Icons oben links"

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub
    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub
    ''' <summary>
    ''' Switches between the two splitter positions 1800 and 1100, keeping mima_stamm, the check
    ''' state and the button icon in line with the current position.
    ''' </summary>
    Private Sub tsb_MIMA_Click(sender As Object, e As EventArgs) Handles tsb_MIMA.Click
        If mima_stamm = False Then
            mima_stamm = True
            tsb_MIMA.CheckState = CheckState.Checked
            tsb_MIMA.Image = My.Resources.back_16
            SPLITTER_VRE.SplitterDistance = 1800
        Else
            mima_stamm = False
            tsb_MIMA.CheckState = CheckState.Unchecked
            tsb_MIMA.Image = My.Resources.forwd_16
            SPLITTER_VRE.SplitterDistance = 1100
        End If
    End Sub
#End Region


End Class
