' Manages the sheet grid BLANZ and the position-range inputs of form KAL370. Clicking a check cell
' flips a sheet's active flag, stores it through L_UP_BLA and confirms with a dialog. Clicking any
' other cell offers to copy the sheet number into H_BLVON and/or H_BLBIS. Dialogs are built as
' keyed items in ASKText through PutItemID, and ASK shows them; the user's choice comes back in
' DollarStatus, so each dialog resets DollarStatus before ASK and reads it after. L_HOLE_OZ builds
' the tree and limits the level inputs to the levels present, and L_OZ_LESEN reloads dtKABPOS from
' KABPOS.
Imports GL

Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The branch is chosen by the text of the clicked cell's value, not by its column key: a value
    ''' reading "True" or "False" toggles the AKT flag, and any other value starts the
    ''' range-transfer dialog. During start-up (StartMerker set), or with no active cell, the
    ''' handler only clears ASKText.
    ''' </summary>
    Private Sub BLANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles BLANZ.ClickCell
        ASKText = ""
        If StartMerker Then Exit Sub
        If BLANZ.ActiveCell Is Nothing Then Exit Sub
        ' CStr of a Boolean cell value yields "True" or "False", which is what the test below
        ' matches.
        Dim SpaltenKey As String = CStr(BLANZ.ActiveCell.Value)
        Dim BNR As String = iBSStr(BLANZ.ActiveRow.Cells("BNR").Value).Trim
        If SpaltenKey = "True" Or SpaltenKey = "False" Then
            ' The grid cell is changed first, then L_UP_BLA gets the new state, so grid and stored
            ' flag move together; e.g. a checked sheet becomes unchecked and L_UP_BLA(BNR, "F") is
            ' called.
            If BLANZ.ActiveRow.Cells("AKT").Value = True Then
                BLANZ.ActiveRow.Cells("AKT").Value = False
                L_UP_BLA(BNR, "F")

                ' ASKText is cleared and rebuilt item by item: T0–T5 are text lines and B0–B5
                ' button captions. Only T0 and B0 are filled, so the dialog shows one message with
                ' a single OK. DollarStatus is zeroed so that no earlier choice remains.
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Aufmaßblatt wurde deaktiviert und wird bei der Mengenermittlung nicht mehr berücksichtigt!")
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
            Else
                BLANZ.ActiveRow.Cells("AKT").Value = True
                L_UP_BLA(BNR, "T")

                ASKText = ""
                PutItemID(ASKText, "T0", "Das Aufmaßblatt wurde aktiviert und wird bei der Mengenermittlung berücksichtigt!!")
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
            End If
            ' Leaving here keeps a checkbox click from also reaching the range dialog below.
            Exit Sub
        End If

        Dim Block As String = ""
        ' If reading BNR fails, the empty catch leaves Block as "", and the dialog and the range
        ' fields then receive an empty sheet number.
        Try
            Block = iBSStr(BLANZ.ActiveRow.Cells("BNR").Value).Trim
        Catch ex As Exception

        End Try

        ' Four buttons, B0–B3, are offered: both ends of the range, only the start, only the end,
        ' or cancel.
        ASKText = ""
        PutItemID(ASKText, "T0", "Übernahme des Aufmaßblattes: '" & Block & "'")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "In Blatt Von und Bis")
        PutItemID(ASKText, "B1", "In Blatt Von")
        PutItemID(ASKText, "B2", "In Blatt Bis")
        PutItemID(ASKText, "B3", "Abbruch")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' DollarStatus 1 writes Block to both H_BLVON and H_BLBIS, 2 only to H_BLVON and 3 only to
        ' H_BLBIS. Values above 3 return here, and 0 falls through all branches, so neither field
        ' changes.
        If DollarStatus > 3 Then Exit Sub
        If DollarStatus = 1 Then
            H_BLVON.Value = Block
            H_BLBIS.Value = Block
        ElseIf DollarStatus = 2 Then
            H_BLVON.Value = Block
        ElseIf DollarStatus = 3 Then
            H_BLBIS.Value = Block
        End If
    End Sub

    ''' <summary>
    ''' Sets up the sheet grid each time its layout is initialised: colours, a single group T1,
    ''' which columns are visible and in what order, and which cells can be edited. It then applies
    ''' any saved user layout and the translation.
    ''' </summary>
    Private Sub BLANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles BLANZ.InitializeLayout
        iBS_SetStatusText("Aufbereiten ...")
        Me.Refresh()
        ' With zebra colouring on, iBSuGrid_InitFarben sets the colours. Otherwise solid borders
        ' are used, and the visible columns get the TLANZ colours in the loop below.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(BLANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            BLANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            BLANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            BLANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If
        Try
            ' All columns go into the one group T1 on a single level, with group headers hidden,
            ' so the grid shows a plain one-line header.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.ActiveRowOnly

                ' AKT is styled as a checkbox before the loop. The loop first sets every column to
                ' ActivateOnly and then gives AKT AllowEdit, so the check cell is the only
                ' editable cell.
                .Columns("AKT").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                .Columns("AKT").Group = .Groups("T1")
                .Columns("AKT").Level = 0

                BLANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                BLANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                BLANZ.DisplayLayout.Override.DefaultRowHeight = 25

                Dim C As Infragistics.Win.UltraWinGrid.UltraGridColumn
                For Each C In .Columns
                    C.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                    C.Group = .Groups("T1")
                    Select Case C.Key.ToLower
                        Case "bnr"
                            ' The count comes from dtKABMEK, not from the grid's rows, and is
                            ' fixed when the layout is initialised; e.g. 12 rows in dtKABMEK give
                            ' the caption "Blatt [12]".
                            C.Header.Caption = "Blatt [" & CStr(dtKABMEK.Rows.Count) & "]"
                            C.Width = 50
                            C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            C.Header.Appearance.BackColor = HeaderFarbe
                            C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                C.CellAppearance.ForeColor = TLANZ_FARBE_V
                                C.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            C.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            C.Level = 0
                        Case "tex"
                            C.Header.Caption = "Bezeichnung"
                            C.Width = 200
                            C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            C.Header.Appearance.BackColor = HeaderFarbe
                            C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                C.CellAppearance.ForeColor = TLANZ_FARBE_V
                                C.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            C.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            C.Level = 0
                        Case "akt"
                            C.Header.Caption = ""
                            C.Header.Appearance.Image = My.Resources.go_24
                            C.Header.Appearance.BackColor = HeaderFarbe
                            C.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                            C.Header.ToolTipText = "Aktiviert: Dieses Aufmaßblatt wird in der Mengenermittlung berücksichtigt."
                            C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            C.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            C.Width = 20
                            C.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                C.CellAppearance.ForeColor = TLANZ_FARBE_V
                                C.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            C.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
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
                            C.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            C.Level = 0
                        Case "anr"
                            C.Header.Caption = "Nr"
                            C.Width = 20
                            C.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            C.Header.Appearance.BackColor = HeaderFarbe
                            C.Header.ToolTipText = "Nummer des Abschlags."
                            C.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            If Not ZEBRA_EIN Then
                                C.CellAppearance.ForeColor = TLANZ_FARBE_V
                                C.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            C.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            C.Level = 0

                        ' Any column other than the five named ones is hidden and removed from the
                        ' column chooser, so users cannot show it.
                        Case Else
                            C.Hidden = True
                            C.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next

                ' i runs from 0 to 4, so the visible order is BNR, TEX, AKT, BKZ, ANR. A missing
                ' column key throws here, and the catch below ends the handler.
                Dim i As Integer = 0
                e.Layout.Bands(0).Columns("BNR").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("AKT").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("BKZ").Header.VisiblePosition = i : i += 1
                e.Layout.Bands(0).Columns("ANR").Header.VisiblePosition = i : i += 1
            End With
        Catch ex As Exception
            ' After an error is reported, the handler stops before the active-row colours, the
            ' saved layout and the translation are applied.
            Dim FM As New Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        End Try

        If ZEBRA_EIN Then
            Try
                For Each b As Infragistics.Win.UltraWinGrid.UltraGridBand In BLANZ.DisplayLayout.Bands
                    With b.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace(), ex, False, "")
                Exit Sub
            End Try
        End If
        ' The saved layout is loaded after the defaults so that it can override them. Translation
        ' runs last so that it works on the final captions.
        If BLANZ.iBSLayoutVerwalten Then BLANZ.iBSLayoutLaden()
        iBSTranslate.iBSTranslateGrid(BLANZ)
    End Sub

    ''' <summary>
    ''' Builds the tree with L_OZ_TREE and colours all fourteen range inputs. It then enables only
    ''' the levels up to the highest one that G_OZST5..G_OZST1 report, and focuses that level's VON
    ''' field.
    ''' </summary>
    Private Sub L_HOLE_OZ()
        L_OZ_TREE()

        ST5_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST5_VON.Appearance.BackColor = FARBE_ANZ_H
        ST4_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST4_VON.Appearance.BackColor = FARBE_ANZ_H
        ST3_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST3_VON.Appearance.BackColor = FARBE_ANZ_H
        ST2_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST2_VON.Appearance.BackColor = FARBE_ANZ_H
        ST1_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST1_VON.Appearance.BackColor = FARBE_ANZ_H
        POS_VON.Appearance.ForeColor = FARBE_ANZ_V
        POS_VON.Appearance.BackColor = FARBE_ANZ_H
        IND_VON.Appearance.ForeColor = FARBE_ANZ_V
        IND_VON.Appearance.BackColor = FARBE_ANZ_H

        ST5_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST5_BIS.Appearance.BackColor = FARBE_ANZ_H
        ST4_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST4_BIS.Appearance.BackColor = FARBE_ANZ_H
        ST3_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST3_BIS.Appearance.BackColor = FARBE_ANZ_H
        ST2_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST2_BIS.Appearance.BackColor = FARBE_ANZ_H
        ST1_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST1_BIS.Appearance.BackColor = FARBE_ANZ_H
        POS_BIS.Appearance.ForeColor = FARBE_ANZ_V
        POS_BIS.Appearance.BackColor = FARBE_ANZ_H
        IND_BIS.Appearance.ForeColor = FARBE_ANZ_V
        IND_BIS.Appearance.BackColor = FARBE_ANZ_H


        ' The first level above zero, checked from 5 down, decides the result. For example,
        ' G_OZST5 = 0, G_OZST4 = 0 and G_OZST3 = 2 disable ST5 and ST4 and focus ST3_VON. This
        ' method only ever sets Enabled to False.
        If G_OZST5 > 0 Then
            ST5_VON.Focus()
        ElseIf G_OZST4 > 0 Then
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Focus()
        ElseIf G_OZST3 > 0 Then
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Enabled = False
            ST4_BIS.Enabled = False
            ST3_VON.Focus()
        ElseIf G_OZST2 > 0 Then
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Enabled = False
            ST4_BIS.Enabled = False
            ST3_VON.Enabled = False
            ST3_BIS.Enabled = False
            ST2_VON.Focus()
        ElseIf G_OZST1 > 0 Then
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Enabled = False
            ST4_BIS.Enabled = False
            ST3_VON.Enabled = False
            ST3_BIS.Enabled = False
            ST2_VON.Enabled = False
            ST2_BIS.Enabled = False
            ST1_VON.Focus()
        Else
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Enabled = False
            ST4_BIS.Enabled = False
            ST3_VON.Enabled = False
            ST3_BIS.Enabled = False
            ST2_VON.Enabled = False
            ST2_BIS.Enabled = False
            ST1_VON.Enabled = False
            ST1_BIS.Enabled = False
            POS_VON.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Hides OZANZ and shows the wait cursor while it reloads dtKABPOS from KABPOS for the current
    ''' firm and project. It passes the row count to L_PB_ANZ.
    ''' </summary>
    Private Sub L_OZ_LESEN()
        OZANZ.Hide()
        Cursor.Current = Cursors.WaitCursor
        Dim CMD As New Odbc.OdbcCommand
        CMD.Parameters.Clear()
        Try
            CMD.Connection = cnnPGMKAIBS
            ' ODBC "?" placeholders are bound by position, so the three Parameters.Add calls must
            ' stay in the same order as FIRMA, PROJEKT and OZ in the SQL.
            CMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
            CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' OZ is compared as a Char string against this fixed value, so only rows whose OZ
            ' sorts above it are read, in ascending OZ order.
            CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
            CMD.CommandType = CommandType.Text
            daKABPOS.SelectCommand = CMD
            ' A new DataTable is made on each call, so rows never build up across reloads. If an
            ' error happens before this line, the previous table is kept.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' L_PB_ANZ receives "EIN" together with the number of rows just loaded.
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        Catch ex As Exception
            ' If Fill fails, the error is reported and dtKABPOS may be left as the new, empty or
            ' partly filled table.
            Dim FM As New Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        Finally
            ' Finally disposes the command on every path, including the Exit Sub in the catch.
            If CMD IsNot Nothing Then CMD.Dispose()
        End Try
    End Sub
End Class
