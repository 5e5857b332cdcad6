' Drives the two position grids of this form: QPANZ lists the positions of a source project and
' ZPANZ the target positions. LANG_Q and LANG_Z show the long text of whichever row is active in
' each grid. L_HOLE_QP reads the source positions from KABPOS over ODBC, adds display columns and
' binds them to QPANZ, while ZPANZ_InitializeLayout fixes which ZPANZ columns are shown and how.
' Pressing Space or clicking the MARK cell in QPANZ marks the active source row and writes its OZ
' into QDOZ and QUOZ of the active ZPANZ row. The StartMerker flag stays True during that write,
' and QPANZ_ClickCell ignores clicks while it is set.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports GL
Imports CYLARIA.ENTW.iBS
Partial Class KABKA215
    Inherits iBSForm

    ''' <summary>
    ''' Mirrors the active target row: LANG goes trimmed into LANG_Z and TEXT onto the status bar.
    ''' With no active row nothing changes, so LANG_Z keeps its previous text.
    ''' </summary>
    Private Sub ZPANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles ZPANZ.AfterRowActivate
        'LANG_Z - Wird entweder aufgerufen wenn hier ein Hchlaufpfeil
        'gedrückt wurde oder wenn auf die Zeile hier geklickt wurde
        If ZPANZ.ActiveRow Is Nothing Then Exit Sub
        LANG_Z.Text = GLModule.iBSStr(ZPANZ.ActiveRow.Cells("LANG").Value).Trim
        iBS_SetStatusText(GLModule.iBSStr(ZPANZ.ActiveRow.Cells("TEXT").Value))
    End Sub

    ''' <summary>
    ''' Runs when ZPANZ gets its layout. The grid is shown only at the end, after styling,
    ''' translation and any saved layout have been applied. An exception in either Try block returns
    ''' early, so none of those later steps run.
    ''' </summary>
    Private Sub ZPANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ZPANZ.InitializeLayout

        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        ' Refresh lets the status text paint before the layout work below keeps the UI thread
        ' busy.
        Me.Refresh()

        ' With zebra colouring the helper sets the row colours. Otherwise dotted borders and
        ' top-aligned text are used, and each shown column gets the OZANZ colours in the loop
        ' below instead.
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(ZPANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ZPANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
            ZPANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
            ZPANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Top
        End If

        Try
            With e.Layout.Bands(0)
                ' All columns go into the single group T1 on level 0, with group headers hidden,
                ' so the band keeps one plain header row.
                .LevelCount = 1

                'Gruppen Header
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True

                ' ExtendLastColumn stretches the last visible column, which is QDOZ under the
                ' order set below, to fill the grid width. Empty rows fill the space below the
                ' data.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                'Zeilen Selcektor -> damit ich erkennen kann, daß der OLE Link einen Wert zurückgeschrieben hat
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.forwd_16

                ZPANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                ZPANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                Dim tmpColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn

                'Kopfdaten
                Dim Spalte As Infragistics.Win.UltraWinGrid.ColumnEnumerator
                ' Every column is made read-only and put into T1. The key, compared in lower case,
                ' then picks one of five shown columns, and every other column falls to Case Else
                ' and is hidden.
                Spalte = .Columns.GetEnumerator
                While Spalte.MoveNext
                    tmpColumn = Spalte.Current
                    tmpColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    tmpColumn.Group = .Groups("T1")
                    Select Case tmpColumn.Key.ToLower
                        'Kopfdaten
                        Case "droz"
                            tmpColumn.Header.Caption = "OZ"
                            tmpColumn.Width = 70
                            tmpColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            tmpColumn.Header.Appearance.BackColor = HeaderFarbe
                            ' Only the DROZ header is bold, so the OZ column stands out as the row
                            ' key.
                            tmpColumn.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            tmpColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                tmpColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                tmpColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            tmpColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            tmpColumn.Level = 0
                        Case "lvm_"
                            tmpColumn.Header.Caption = "LV Menge"
                            tmpColumn.Width = 70
                            tmpColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            tmpColumn.Header.Appearance.BackColor = HeaderFarbe
                            tmpColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If ZEBRA_EIN = False Then
                                tmpColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                tmpColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            tmpColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            tmpColumn.Level = 0
                        Case "dim_"
                            tmpColumn.Header.Caption = "ME"
                            tmpColumn.Width = 40
                            tmpColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            tmpColumn.Header.Appearance.BackColor = HeaderFarbe
                            tmpColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                tmpColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                tmpColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            ' DIM_ and KURZ are the only columns with row filtering switched on.
                            tmpColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            tmpColumn.Level = 0
                        Case "kurz"
                            tmpColumn.Header.Caption = "Kurztext"
                            tmpColumn.Width = 170
                            tmpColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            tmpColumn.Header.Appearance.BackColor = HeaderFarbe
                            tmpColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                tmpColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                tmpColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            tmpColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                            tmpColumn.Level = 0
                        Case "qdoz"
                            tmpColumn.Header.Caption = "Quellposition"
                            tmpColumn.Header.ToolTipText = "Doppelklick: Entfernt eine vorhandene Quellpositionsnummer!"
                            tmpColumn.Width = 170
                            tmpColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            tmpColumn.Header.Appearance.BackColor = HeaderFarbe
                            ' QDOZ is the only column with bold cells, which sets the assigned
                            ' source OZ apart from the target data.
                            tmpColumn.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            tmpColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If ZEBRA_EIN = False Then
                                tmpColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                tmpColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            tmpColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            tmpColumn.Level = 0
                        Case Else
                            tmpColumn.Hidden = True
                    End Select
                End While

                ' Fixes the left-to-right order DROZ 0, LVM_ 1, DIM_ 2, KURZ 3, QDOZ 4, whatever
                ' order the columns have in the data source.
                Dim SpaltenPos As Integer = 0
                e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = SpaltenPos
                SpaltenPos += 1
                e.Layout.Bands(0).Columns("LVM_").Header.VisiblePosition = SpaltenPos
                SpaltenPos += 1
                e.Layout.Bands(0).Columns("DIM_").Header.VisiblePosition = SpaltenPos
                SpaltenPos += 1
                e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = SpaltenPos
                SpaltenPos += 1
                e.Layout.Bands(0).Columns("QDOZ").Header.VisiblePosition = SpaltenPos
                SpaltenPos += 1
            End With

        Catch ex As Exception
            ' The error is reported through Fehlermeldung and the method returns, so translation,
            ' layout loading and Show are skipped.
            Dim ST As New System.Diagnostics.StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        End Try

        If ZEBRA_EIN = True Then
            Try
                ' Active-row colours apply only in zebra mode, and every band of ZPANZ gets them,
                ' not just band 0.
                For Each ZEILENBAND As Infragistics.Win.UltraWinGrid.UltraGridBand In ZPANZ.DisplayLayout.Bands
                    With ZEILENBAND.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim ST As New System.Diagnostics.StackTrace
                Dim FM As New Fehlermeldung(ST, ex, False, "")
                Exit Sub
            End Try
        End If

        'Anzeige laden nachdem alles fertig zugewiesen wurde
        iBSTranslate.iBSTranslateGrid(ZPANZ)
        ' The saved layout is loaded after all defaults above, so its settings are applied on top
        ' of them.
        If ZPANZ.iBSLayoutVerwalten = True Then ZPANZ.iBSLayoutLaden()

        'Anzeige aktivieren wenn alles geladen ist
        ZPANZ.Show()

    End Sub

    ''' <summary>
    ''' Loads into dtKABPOS every position of the source project QProjekt whose KZ_STUFE is false
    ''' and whose EP_KAL is not zero, ordered by OZ. It prepares display strings for each row and
    ''' binds the table to QPANZ. When nothing qualifies, it warns, hides QPANZ and leaves
    ''' DollarStatus at -1.
    ''' </summary>
    Private Sub L_HOLE_QP()

        Dim i As Integer

        Dim tmpPartText As String

        Cursor.Current = Cursors.WaitCursor
        DollarStatus = 0
        L_LESE_PR("Q")
        Dim CmdGrund As New OdbcCommand
        CmdGrund.Parameters.Clear()
        CmdGrund.Connection = cnnPGMKAIBS
        ' ODBC binds the ? placeholders by position, so the parameters must be supplied in the
        ' order FIRMA, PROJEKT, KZ_STUFE, EP_KAL. The helper call for KZ_STUFE therefore stays
        ' between PROJEKT and EP_KAL.
        CmdGrund.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? AND EP_KAL <> ? ORDER BY OZ"
        CmdGrund.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        CmdGrund.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = QProjekt
        DBZugriff.MacheCmdParameterBool(CmdGrund, "KZ_STUFE", False)
        CmdGrund.Parameters.Add("EP_KAL", Odbc.OdbcType.Decimal).Value = 0
        CmdGrund.CommandType = CommandType.Text
        daKABPOS.SelectCommand = CmdGrund
        'Grunddaten laden
        dtKABPOS = New DataTable
        ' A new DataTable is created on every call, so rows from an earlier source project never
        ' mix with the new ones.
        daKABPOS.Fill(dtKABPOS)

        ' With no qualifying positions, a warning with a single OK button is shown through ASK,
        ' using only T0 and B0 with BI set to W. QPANZ is then hidden and DollarStatus is set to
        ' -1.
        If dtKABPOS.Rows.Count = 0 Then
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Das Quellprojekt enthält keine Positionen mit Kostenansätzen!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            QPANZ.Hide()
            DollarStatus = -1
            Exit Sub
        End If

        ' The progress bar is started with the row count before the loop steps it.
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

        ' The display columns are strings so that zeros can be shown as blank cells. MARK is the
        ' Boolean that Space and MARK clicks set.
        dtKABPOS.Columns.Add("MARK", GetType(Boolean))
        dtKABPOS.Columns.Add("DROZ", GetType(String))
        dtKABPOS.Columns.Add("LVM_", GetType(String))
        dtKABPOS.Columns.Add("DIM_", GetType(String))
        dtKABPOS.Columns.Add("KURZ", GetType(String))
        dtKABPOS.Columns.Add("PART", GetType(String))
        dtKABPOS.Columns.Add("EP__", GetType(String))
        dtKABPOS.Columns.Add("GP__", GetType(String))
        dtKABPOS.Columns.Add("OROZ", GetType(String))

        Dim tmpRest As Integer = 0

        tmpPartText = ""

        ' The progress step interval grows with the table size. Under 50 rows tmpRest is always 0,
        ' so every row after the first steps. From 50 to 99 rows it steps every 10th row, and with
        ' 300 rows it steps at i = 50, 100, 150, 200 and 250. Row 0 never steps because of the i >
        ' 0 test.
        For i = 0 To dtKABPOS.Rows.Count - 1
            If dtKABPOS.Rows.Count < 50 Then
                tmpRest = 0
            ElseIf dtKABPOS.Rows.Count < 100 Then
                tmpRest = i Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then
                tmpRest = i Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                tmpRest = i Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                tmpRest = i Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                tmpRest = i Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                tmpRest = i Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                tmpRest = i Mod 500
            Else
                tmpRest = i Mod 1000
            End If

            If tmpRest = 0 And i > 0 Then
                UPB.PerformStep()

                ' i is zero-based, so with 300 rows the status reads 50, 100 and so on, of 300.
                iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Me.Refresh()
            End If

            Dim vergleich As Integer
            vergleich = dtKABPOS.Rows.Count

            'Neue Ozstruktur erzeugen
            KAS113.KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            ' G_DROZ, as left by the KAS113_LSHIFT call above, becomes the displayed OZ. OROZ
            ' keeps the raw OZ, and it is OROZ that later goes into QUOZ of the target row.
            Dim tmpZeiOZ As DataRow
            tmpZeiOZ = dtKABPOS.Rows(i)

            'Neue OZ Struktur als Header zuweisen
            tmpZeiOZ("MARK") = False                              'Markierungsspalte zuordnen
            tmpZeiOZ("DROZ") = G_DROZ                             'OZ Neu zuordnen
            tmpZeiOZ("OROZ") = dtKABPOS.Rows(i).Item("OZ")        'Alte Orginaloz merken
            ' Line breaks in TEXT become spaces, so the short text stays on one grid line.
            tmpZeiOZ("KURZ") = GLModule.iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim.Replace(vbCrLf, " ")

            ' Reset for each row, so a position of type "N" or numeric 1 gets an empty PART
            ' instead of the previous row's text. The empty Then branch skips L_LESE_PA for those
            ' types.
            tmpPartText = ""
            If GLModule.iBSStr(dtKABPOS.Rows(i).Item("POSART")).Trim = "N" Or
                    GLModule.iBSInt(dtKABPOS.Rows(i).Item("POSART")) = 1 Then
            Else
                L_LESE_PA(GLModule.iBSStr(dtKABPOS.Rows(i).Item("POSART")).Trim, tmpPartText)
            End If
            tmpZeiOZ("PART") = tmpPartText

            'Lvmenge und de-Dimension zuordnen
            tmpZeiOZ("LVM_") = GLModule.iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000")
            tmpZeiOZ("DIM_") = GLModule.iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim

            'Strings umwandeln, da sonst 0,00 - Einträüge dargestellt werden

            If GLModule.iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL")) = 0 Then
                ' EP__ shows EP_ZIEL when it is set and falls back to EP_KAL. The query already
                ' excludes EP_KAL = 0, but a value such as 0.004 still rounds to "0,00" and is
                ' blanked.
                tmpZeiOZ("EP__") = GLModule.iBSDec(dtKABPOS.Rows(i).Item("EP_KAL")).ToString("###,###,##0.00")
                ' The "0,00" comparison matches only when the current culture uses a comma as
                ' decimal separator, as German formatting does. Under that culture a zero price
                ' shows as an empty cell.
                If tmpZeiOZ("EP__") = "0,00" Then tmpZeiOZ("EP__") = ""
            Else
                tmpZeiOZ("EP__") = GLModule.iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL")).ToString("###,###,##0.00")
                If tmpZeiOZ("EP__") = "0,00" Then tmpZeiOZ("EP__") = ""
            End If
            ' GP__ always comes from GP_KAL, with no target-price fallback, and is blanked the
            ' same way.
            tmpZeiOZ("GP__") = GLModule.iBSDec(dtKABPOS.Rows(i).Item("GP_KAL")).ToString("###,###,##0.00")
            If tmpZeiOZ("GP__") = "0,00" Then tmpZeiOZ("GP__") = ""

        Next

        ' The grid is bound only after all rows are filled, so it first sees the finished display
        ' columns.
        QPANZ.DataSource = dtKABPOS.DefaultView

        iBS_SetStatusText("Fertig")
        Me.Refresh()
        QPANZ.Focus()
        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)
    End Sub

    ''' <summary>
    ''' Only Space (32) acts. Up, Down, Right, Left, PageDown (34) and End (35) have empty branches,
    ''' and every other key falls through as well. Space needs an active row in both grids and does
    ''' nothing on a source row whose MARK is already True.
    ''' </summary>
    Private Sub QPANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles QPANZ.KeyDown

        Select Case e.KeyValue
            Case 38
            Case 40
            Case 39
            Case 37
            Case 34
            Case 32
                If QPANZ.ActiveRow Is Nothing OrElse ZPANZ.ActiveRow Is Nothing Then Exit Sub
                If QPANZ.ActiveRow.Cells("MARK").Value = False Then
                    'Quellposition aktuallisieren
                    QPANZ.ActiveRow.Cells("MARK").Value = True
                    QPANZ.ActiveRow.Selected = False
                    'Aktualisieren der Zielposition
                    StartMerker = True
                    ' The target shows the displayed source OZ with a "<--" prefix, so a DROZ of
                    ' 01.02.0010 gives <--01.02.0010. QUOZ gets the raw OROZ, and StartMerker is
                    ' True only around these two writes.
                    ZPANZ.ActiveRow.Cells("QDOZ").Value = "<--" & QPANZ.ActiveRow.Cells("DROZ").Value
                    ZPANZ.ActiveRow.Cells("QUOZ").Value = QPANZ.ActiveRow.Cells("OROZ").Value
                    StartMerker = False
                    'Änderungen checken und falls nötig Lock of Cell Focus hinzufügen
                    QPANZ.PerformAction(UltraGridAction.ExitEditMode)
                    ZPANZ.PerformAction(UltraGridAction.ExitEditMode)
                End If

            Case 35
        End Select

    End Sub

    ''' <summary>
    ''' Mouse counterpart of Space: clicking a MARK cell does the same assignment under the same
    ''' conditions. It returns at once while StartMerker is True, and cells in other columns do
    ''' nothing.
    ''' </summary>
    Private Sub QPANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles QPANZ.ClickCell

        If StartMerker = True Then Exit Sub

        If QPANZ.ActiveRow Is Nothing Then Exit Sub

        Select Case QPANZ.ActiveCell.Column.Key

            Case "MARK"
                If ZPANZ.ActiveRow Is Nothing Then Exit Sub
                If QPANZ.ActiveRow.Cells("MARK").Value = False Then
                    'Quellposition aktuallisieren
                    QPANZ.ActiveRow.Cells("MARK").Value = True
                    QPANZ.ActiveRow.Selected = False
                    'Aktualisieren der Zielposition
                    StartMerker = True
                    ZPANZ.ActiveRow.Cells("QDOZ").Value = "<--" & QPANZ.ActiveRow.Cells("DROZ").Value
                    ZPANZ.ActiveRow.Cells("QUOZ").Value = QPANZ.ActiveRow.Cells("OROZ").Value
                    StartMerker = False
                    'Änderungen checken und falls nötig Lock of Cell Focus hinzufügen
                    QPANZ.PerformAction(UltraGridAction.ExitEditMode)
                    ZPANZ.PerformAction(UltraGridAction.ExitEditMode)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Same as ZPANZ_AfterRowActivate but for the source grid, feeding LANG_Q and the status bar
    ''' from the active QPANZ row.
    ''' </summary>
    Private Sub QPANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles QPANZ.AfterRowActivate

        'LANG_Q - Wird entweder aufgerufen wenn hier ein Hchlaufpfeil
        'gedrückt wurde oder wenn auf die Zeile hier geklickt wurde
        If QPANZ.ActiveRow Is Nothing Then Exit Sub

        LANG_Q.Text = GLModule.iBSStr(QPANZ.ActiveRow.Cells("LANG").Value).Trim
        iBS_SetStatusText(GLModule.iBSStr(QPANZ.ActiveRow.Cells("TEXT").Value))

    End Sub

End Class
