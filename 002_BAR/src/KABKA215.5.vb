' Sets up the position grid QPANZ and reads project, per-user preference and position-type records
' through ODBC for a form that shows a source project ("Quellprojekt") and a target project
' ("Zielprojekt"). The grid handler styles and orders a fixed set of columns, tints rows whose
' PART value is set, then translates the grid and loads a stored layout if one is managed.
' L_LESE_PR reads a project row into the caption fields and seven integer settings, L_HOLE_REF
' loads or creates the user's KAVOR row and unpacks ten entries into PROREF, and L_LESE_PA
' classifies a position type. All of them share the form-level connection cnnPGMKAIBS and the
' adapter and table fields, and report exceptions through Fehlermeldung with a stack trace.
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports GL

Partial Class KABKA215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Connection, DataAdapter, DataTable "

    '*** Windows Forms Connection
    '*** Windows Forms DataAdapter
    '*** Windows Forms DataTable
    '*** Windows Forms DataAdapter
    '*** Windows Forms DataTable
    '*** Windows Forms DataAdapter

#End Region

    Private Sub QPANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles QPANZ.InitializeLayout

        ' Refresh right after setting the status text paints it before the layout work below runs.
        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        Refresh()

        Dim i As Integer
        ' With ZEBRA_EIN set, colouring comes from iBSuGrid_InitFarben and the per-column colours
        ' below are skipped. Without it, the grid gets solid borders and each known column sets
        ' its own fore and back colours.
        If ZEBRA_EIN Then
            Call iBSuGrid_InitFarben(QPANZ,
                                                                                       POANZ_FARBE_V1,
                                                                                       POANZ_FARBE_H1,
                                                                                       POANZ_FARBE_V3,
                                                                                       POANZ_FARBE_H3) ' BAR_Subs
        Else
            With QPANZ.DisplayLayout.Override
                .BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                .BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
                .CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle 'CENTER --> MIDDLE
            End With
        End If


        ' Any exception in this block is reported and ends the handler early, so row tinting,
        ' translation and layout loading are then skipped.
        Try
            'Selektion
            With e.Layout.Bands(0)
                ' One level and one hidden-header group "T1" hold every column in a single row
                ' layout. Each column is put into T1 at level 0 in the loop below.
                .LevelCount = 1

                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

            End With
            e.Layout.GroupByBox.Hidden = True


            With e.Layout
                ' ResizeAllColumns stretches the columns to the grid width, so the widths set
                ' below act as relative sizes, not exact pixels.
                .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                .EmptyRowSettings.ShowEmptyRows = True

                .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                .Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.ListIndex
                .Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                .Override.RowSelectorHeaderAppearance.Image = My.Resources.forwd_16
            End With


            With e.Layout.Bands(0)
                Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
                ' Every column of band 0 is visited: known keys are styled, all others are hidden.
                Dim enumerator As Infragistics.Win.UltraWinGrid.ColumnEnumerator = .Columns.GetEnumerator()


                Do While enumerator.MoveNext()
                    col = enumerator.Current()

                    ' All columns start disabled. Only MARK switches back to AllowEdit below, so
                    ' it is the only cell the user can change.
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    col.Group = .Groups("T1")

                    ' Keys are compared in lower case, so "MARK" and "mark" hit the same branch.
                    Select Case col.Key.ToLower

                        Case "mark"
                            col.Header.Caption = ""
                            col.Header.Appearance.Image = My.Resources.opts_16
                            col.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                            col.Header.ToolTipText = "Aktiviert: Positions ist markiert."
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe

                            col.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

                            col.Width = 20
                            ' MARK is the only editable column and the only one with TabStop set.
                            ' Its colours use the TLANZ pair, while every other column uses OZANZ.
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0
                            col.TabStop = True

                        Case "droz"
                            col.Header.Caption = "OZ"
                            col.Width = 70
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0

                        Case "lvm_"
                            col.Header.Caption = "LV Menge"
                            col.Width = 70
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0

                        Case "dim_"
                            col.Header.Caption = "ME"
                            col.Width = 40
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            ' Row filtering is switched on only for DIM_, KURZ and PART. All other
                            ' columns switch it off.
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0

                        Case "kurz"
                            col.Header.Caption = "Kurztext"
                            col.Width = 170
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0

                        Case "part"
                            col.Header.Caption = "Art"
                            col.Width = 40
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            col.Level = 0

                        Case "ep__"
                            col.Header.Caption = "EP €"
                            col.Width = 70
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0


                        Case "gp__"
                            col.Header.Caption = "GP €"
                            col.Width = 70
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0


                        ' Any column not in the list above stays in the data source but is hidden
                        ' from view.
                        Case Else
                            col.Hidden = True
                    End Select


                Loop

                ' VisiblePosition follows the call order, so MARK gets 0, DROZ 1 and so on up to
                ' GP__ at 7. Adding a column here means adding a Case branch above, or it stays
                ' hidden.
                i = 0

                e.Layout.Bands(0).Columns.Item("MARK").Header.VisiblePosition = i : i = i + 1
                e.Layout.Bands(0).Columns.Item("DROZ").Header.VisiblePosition = i : i = i + 1
                e.Layout.Bands(0).Columns.Item("LVM_").Header.VisiblePosition = i : i = i + 1
                e.Layout.Bands(0).Columns.Item("DIM_").Header.VisiblePosition = i : i = i + 1
                e.Layout.Bands(0).Columns.Item("KURZ").Header.VisiblePosition = i : i = i + 1
                e.Layout.Bands(0).Columns.Item("PART").Header.VisiblePosition = i : i = i + 1
                e.Layout.Bands(0).Columns.Item("EP__").Header.VisiblePosition = i : i = i + 1
                e.Layout.Bands(0).Columns.Item("GP__").Header.VisiblePosition = i : i = i + 1

            End With

        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' With zebra colouring on, every band gets the AKT_ZEILE colours for the active row. A
        ' failure here is reported and also ends the handler.
        If ZEBRA_EIN Then
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
            Dim ovr As Infragistics.Win.UltraWinGrid.UltraGridOverride
            Try

                For Each band In QPANZ.DisplayLayout.Bands
                    ovr = band.Override

                    With ovr
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                    ovr = Nothing
                Next band

            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If

        ' A row whose PART value is non-empty has all its visible data cells except MARK tinted
        ' LightCoral. Rows with an empty PART keep the normal colours.
        For Each row_QPANZ In QPANZ.Rows
            If iBSStr(row_QPANZ.Cells.Item("PART").Value) = "" Then
            Else
                With row_QPANZ
                    .Cells.Item("DROZ").Appearance.BackColor = Color.LightCoral
                    .Cells.Item("LVM_").Appearance.BackColor = Color.LightCoral
                    .Cells.Item("DIM_").Appearance.BackColor = Color.LightCoral
                    .Cells.Item("KURZ").Appearance.BackColor = Color.LightCoral
                    .Cells.Item("PART").Appearance.BackColor = Color.LightCoral
                    .Cells.Item("EP__").Appearance.BackColor = Color.LightCoral
                    .Cells.Item("GP__").Appearance.BackColor = Color.LightCoral
                End With
            End If
        Next
        'Datenfelder übersetzen
        Call iBSTranslateGrid(QPANZ)

        ' The stored layout is loaded after all settings above, so anything it holds wins over
        ' those defaults.
        If QPANZ.iBSLayoutVerwalten Then
            QPANZ.iBSLayoutLaden()
        End If

        QPANZ.Show()

    End Sub

    ''' <summary>
    ''' _art "Q" reads the project QProjekt and fills the source caption. Any other value, including
    ''' lower-case "q", reads ZProjekt and fills the target caption.
    ''' </summary>
    Private Sub L_LESE_PR(ByVal _art As String)

        Dim _proNr As String
        If _art = "Q" Then _proNr = QProjekt Else _proNr = ZProjekt
        Dim cmdSel As New OdbcCommand
        cmdSel.Parameters.Clear()
        Try
            cmdSel.Connection = cnnPGMKAIBS

            ' Parameters are bound by position to the two "?" markers, so FIRMA must be added
            ' before NUMMER.
            cmdSel.CommandText = "SELECT * FROM KABPRO WHERE " & _
                        "FIRMA = ? AND NUMMER = ?"
            cmdSel.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdSel.Parameters.Add("NUMMER", OdbcType.Char).Value = _proNr

            cmdSel.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmdSel

            ' A fresh DataTable per call means the result holds only the current project, with no
            ' rows left from an earlier Q or Z read.
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

            ' When no project row is found, ASKText is filled with the message in T0, only button
            ' B0 labelled "OK", and BI "F". The other text and button slots are cleared, then ASK
            ' is called.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt '" & _proNr & "' nicht gefunden !")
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

                ' DollarStatus is reset before ASK is called. After the message the form closes
                ' and the method returns, so the captions and G_OZ* fields keep their earlier
                ' values.
                DollarStatus = 0
                Call ASK()
                Me.Close()
                Exit Sub
            End If


            ' Only the first returned row is used. Example: NUMMER "P100 " and KUBEZ1 "Hall A "
            ' give "Quellprojekt: P100 · Hall A", and QProjektKubez1 becomes "Hall A".
            If _art = "Q" Then
                Q_PROJEKT.Value = "Quellprojekt: " & iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim & " · " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
                QProjektKubez1 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Else
                Z_PROJEKT.Value = "Zielprojekt: " & iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim & " · " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
                ZProjektKubez1 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            End If

            ' Seven integer columns of the project row are copied into G_OZST5 down to G_OZST1,
            ' G_OZPOS and G_OZIND, each passed through iBSInt. A Q and a Z read both write these
            ' same fields, so the later call wins.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        Catch ex As Exception
            ' On any database or conversion error the error is reported and the form is closed.
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Me.Close()
        Finally
            ' The command is disposed on every path, including the early exit after the not-found
            ' message.
            If Not cmdSel Is Nothing Then cmdSel.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Program key "KABEK218" and the current user select one preference row in KAVOR. Its DRVOR
    ''' text holds entries Projekt_0 to Projekt_9, which end up trimmed in PROREF(0) to PROREF(9).
    ''' </summary>
    Private Sub L_HOLE_REF()

        Dim cmdSel As New OdbcCommand
        cmdSel.Parameters.Clear()
        Try
            cmdSel.Connection = cnnPGMKAIBS

            cmdSel.CommandText = "SELECT * FROM KAVOR WHERE " & _
                        "PROGRAMM = ? and BENUTZER = ?"
            cmdSel.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABEK218"
            cmdSel.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            cmdSel.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdSel

            ' Clearing first keeps rows from an earlier call from piling up, since Fill adds to an
            ' existing table.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives insert, update and delete commands from the select
            ' command just set, so it must come after SelectCommand is assigned. Passing True
            ' makes it name parameters after the columns.
            Dim dtv_KAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = dtv_KAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = dtv_KAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = dtv_KAVOR.GetDeleteCommand(True)

            Dim _KAVOR As String = ""
            ' The first use by a user creates the row with ten empty Projekt entries and writes it
            ' to the database at once. PROREF then gets ten empty strings.
            If dtKAVOR.Rows.Count = 0 Then
                Dim NewRow As DataRow

                NewRow = dtKAVOR.NewRow
                PutItemID(_KAVOR, "Projekt_0", "") : PutItemID(_KAVOR, "Projekt_1", "") : PutItemID(_KAVOR, "Projekt_2", "") : PutItemID(_KAVOR, "Projekt_3", "") : PutItemID(_KAVOR, "Projekt_4", "")
                PutItemID(_KAVOR, "Projekt_5", "") : PutItemID(_KAVOR, "Projekt_6", "") : PutItemID(_KAVOR, "Projekt_7", "") : PutItemID(_KAVOR, "Projekt_8", "") : PutItemID(_KAVOR, "Projekt_9", "")
                NewRow.Item("DRVOR") = _KAVOR
                NewRow.Item("PROGRAMM") = "KABEK218"
                NewRow.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(NewRow)
                daKAVOR.Update(dtKAVOR)
            Else
                ' With an existing row, only the first one's DRVOR is read. Any further rows for
                ' the same program and user are ignored.
                _KAVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            ' A failure while unpacking the entries is reported on its own and leaves PROREF
            ' partly filled up to the failing index.
            Try
                PROREF(0) = iBSStr(GetItemID(_KAVOR, "Projekt_0")).Trim() : PROREF(1) = iBSStr(GetItemID(_KAVOR, "Projekt_1")).Trim() : PROREF(2) = iBSStr(GetItemID(_KAVOR, "Projekt_2")).Trim() : PROREF(3) = iBSStr(GetItemID(_KAVOR, "Projekt_3")).Trim() : PROREF(4) = iBSStr(GetItemID(_KAVOR, "Projekt_4")).Trim()
                PROREF(5) = iBSStr(GetItemID(_KAVOR, "Projekt_5")).Trim() : PROREF(6) = iBSStr(GetItemID(_KAVOR, "Projekt_6")).Trim() : PROREF(7) = iBSStr(GetItemID(_KAVOR, "Projekt_7")).Trim() : PROREF(8) = iBSStr(GetItemID(_KAVOR, "Projekt_8")).Trim() : PROREF(9) = iBSStr(GetItemID(_KAVOR, "Projekt_9")).Trim()
            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
            End Try

        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdSel Is Nothing Then cmdSel.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Sets _nep from the first KABPOA row that matches the given position type. The result is
    ''' "Text" when NURTEXT is true, otherwise "NEP" when NEP is true, otherwise it stays empty. The
    ''' caller's variable is cleared first, so a miss or an error also leaves it empty.
    ''' </summary>
    Private Sub L_LESE_PA(ByVal _part As String, ByRef _nep As String)

        '_nep = "" -> Position
        '_nep = "NEP" ->  wird als NEP-Position angezeigt
        '_nep = "Text" ->  wird als Text angezeigt

        _nep = ""

        Dim cmdSel As New OdbcCommand
        Try
            cmdSel.Connection = cnnPGMKAIBS

            ' The firm comes from PR_FIRMA and the project from PROJEKT_NR, not from the Q or Z
            ' project numbers used in L_LESE_PR.
            cmdSel.CommandText = "SELECT * FROM KABPOA WHERE " &
                        "FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"
            cmdSel.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdSel.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            ' The same input is bound twice: as an integer through iBSInt to match NUMMER, and as
            ' raw text to match KURZ. So "12" matches a row numbered 12 or one whose KURZ is "12".
            cmdSel.Parameters.Add("NUMMER", OdbcType.Int).Value = iBSInt(_part)
            cmdSel.Parameters.Add("KURZ", OdbcType.Char).Value = _part

            cmdSel.CommandType = CommandType.Text
            daKABPOA1.SelectCommand = cmdSel

            ' The fresh DataTable replaces dtKABPOA1 on each call. Its first row is read after the
            ' Try block, so that read must stay behind the empty-result exit.
            dtKABPOA1 = New DataTable
            daKABPOA1.Fill(dtKABPOA1)

            ' No match returns with _nep still empty. The command is still disposed by the Finally
            ' block.
            If dtKABPOA1.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdSel Is Nothing Then cmdSel.Dispose()
        End Try

        ' NURTEXT takes precedence: a row with both NURTEXT and NEP true yields "Text".
        If iBSBool(dtKABPOA1.Rows(0).Item("NURTEXT")) Then
            _nep = "Text"
        Else
            If iBSBool(dtKABPOA1.Rows(0).Item("NEP")) Then _nep = "NEP"
        End If

    End Sub

End Class
