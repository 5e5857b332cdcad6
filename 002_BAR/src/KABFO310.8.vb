' Loads and lays out the two formula pick lists of this form and reacts when the user picks an
' entry. L_HOLE_FO reads the own formulas from table KASFOR over the shared ODBC connection
' cnnPGMKAIBS. It copies them into dtFOR and binds that to grid FOANZ, whose InitializeLayout
' handler then captions, sizes, colours and orders the columns. L_HOLE_RB binds a fixed table of
' REB formula numbers to grid RBANZ. Choosing a row in either grid clears the selection in the
' other grid, sets CB_REB to show which list the choice came from and hands the number to
' L_FO_ANZ; for certain numbers it first clicks F4 and calls L_KABFO310_50 on the owning KABME310
' form.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABFO310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Resets the entry area: the counter goes to zero, FOR_AUF stays visible, and all eight V/E
    ''' pairs and R01 to R08 are hidden. The hidden V and E controls still get the display colours
    ''' here, so they are already coloured when made visible again.
    ''' </summary>
    Private Sub L_EIN_INI()

        AnzahlVariable = 0
        FOR_AUF.Visible = True
        FOR_AUF.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        FOR_AUF.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        V01.Visible = False
        V01.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        V01.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        E01.Visible = False
        E01.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        E01.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        V02.Visible = False
        V02.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        V02.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        E02.Visible = False
        E02.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        E02.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        V03.Visible = False
        V03.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        V03.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        E03.Visible = False
        E03.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        E03.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        V04.Visible = False
        V04.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        V04.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        E04.Visible = False
        E04.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        E04.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        V05.Visible = False
        V05.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        V05.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        E05.Visible = False
        E05.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        E05.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        V06.Visible = False
        V06.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        V06.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        E06.Visible = False
        E06.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        E06.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        V07.Visible = False
        V07.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        V07.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        E07.Visible = False
        E07.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        E07.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        V08.Visible = False
        V08.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        V08.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        E08.Visible = False
        E08.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        E08.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        ' R01 to R08 only change visibility; their colours are left as they are.
        R01.Visible = False
        R02.Visible = False
        R03.Visible = False
        R04.Visible = False
        R05.Visible = False
        R06.Visible = False
        R07.Visible = False
        R08.Visible = False
    End Sub

    ''' <summary>
    ''' Reads the KASFOR rows in NUMMER order and shows them in FOANZ. When no row comes back the
    ''' grid is hidden instead, and a database error is reported through Fehlermeldung without
    ''' changing the grid's data source.
    ''' </summary>
    Private Sub L_HOLE_FO()

        Me.iBS_SetStatusText("Einlesen Formelbausteine aktiv...")
        ' Refresh paints the status text before the query blocks the form.
        Me.Refresh()
        Dim selectCMD As New OdbcCommand
        selectCMD.Parameters.Clear()
        Try ' Lesen Metadaten
            selectCMD.Connection = cnnPGMKAIBS
            selectCMD.CommandText = "SELECT * FROM KASFOR WHERE NUMMER > ? " & _
                                    "ORDER BY NUMMER"
            ' The value is passed as a Char parameter holding "0"; only rows whose NUMMER compares
            ' greater than that are read.
            selectCMD.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            selectCMD.CommandType = CommandType.Text
            daKASFOR.SelectCommand = selectCMD
            ' A new table on each call, so rows from an earlier load are never mixed in.
            dtKASFOR = New DataTable
            dtKASFOR.Clear()
            ' Fill returns the number of rows read; with zero the grid is hidden and the Finally
            ' block still disposes the command.
            If daKASFOR.Fill(dtKASFOR) = 0 Then
                Me.FOANZ.Hide()
                Exit Sub
            Else
                ' The column names FNR, BEZ and FOR are looked up by name in
                ' FOANZ_InitializeLayout and FOANZ_ClickCell, so renaming them here breaks both.
                dtFOR = New DataTable
                dtFOR.Columns.Add("FNR", GetType(String))
                dtFOR.Columns.Add("BEZ", GetType(String))
                dtFOR.Columns.Add("FOR", GetType(String))
                For i As Integer = 0 To dtKASFOR.Rows.Count() - 1
                    Dim selectedName As DataRow = dtKASFOR.Rows(i)
                    Dim anz As Integer = dtKASFOR.Rows.Count
                    ' Each value is trimmed so the exact text tests in FOANZ_ClickCell can match,
                    ' e.g. a NUMMER of "50  " becomes "50".
                    Dim sfnr As String = iBSStr(dtKASFOR.Rows(i)("NUMMER")).Trim
                    Dim sbez As String = iBSStr(dtKASFOR.Rows(i)("BEZ")).Trim
                    Dim sfor As String = iBSStr(dtKASFOR.Rows(i)("HFOR")).Trim
                    dtFOR.Rows.Add(sfnr, sbez, sfor)
                Next

                ' Setting the data source raises FOANZ.InitializeLayout, which configures the
                ' columns.
                FOANZ.DataSource = dtFOR
                FOANZ.Show()
            End If
        Catch ex As Exception
            ' Creating Fehlermeldung is the error report; the object is not used afterwards.
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
        Finally
            If Not selectCMD Is Nothing Then
                selectCMD.Dispose()
                selectCMD = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Hover and leave only set and clear the status bar hint.
    ''' </summary>
    Private Sub FOANZ_MouseHover(sender As Object, e As EventArgs) Handles FOANZ.MouseHover
        Me.iBS_SetStatusText("Formel mit einem Doppelklick wählen.")
    End Sub
    Private Sub FOANZ_MouseLeave(sender As Object, e As EventArgs) Handles FOANZ.MouseLeave
        Me.iBS_SetStatusText("")
    End Sub
    Private Sub FOANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles FOANZ.KeyDown
        If StartMerker = True Then Exit Sub
    End Sub

    ''' <summary>
    ''' A single click on a row selects an own formula. Numbers 50, 52, 54, 56, 58 and 60 first
    ''' click F4 and then pass a code to the owning KABME310 form; for 50 the code passed is "22",
    ''' the others pass their own number.
    ''' </summary>
    Private Sub FOANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles FOANZ.ClickCell
        ' While StartMerker is True, clicks are ignored.
        If StartMerker = True Then Exit Sub
        If FOANZ.ActiveRow Is Nothing Then Exit Sub
        ' DollarStatus is reset on every pick, whether or not the number is one of the special
        ' ones.
        DollarStatus = 0
        If iBSStr(FOANZ.ActiveRow.Cells("FNR").Value).Trim = "50" Then
            ' F4 is clicked before the owner is called, so the owner sees whatever state the F4
            ' handler leaves behind.
            F4.PerformClick()
            Try
                ' Any failure here, e.g. an exception from CType when Owner is not a KABME310, is
                ' swallowed and the click goes on to show the formula.
                CType(Me.Owner, KABME310).L_KABFO310_50("22")
            Catch ex As Exception
            End Try
        ElseIf iBSStr(FOANZ.ActiveRow.Cells("FNR").Value).Trim = "52" Then
            F4.PerformClick()
            Try
                CType(Me.Owner, KABME310).L_KABFO310_50("52")
            Catch ex As Exception
            End Try
        ElseIf iBSStr(FOANZ.ActiveRow.Cells("FNR").Value).Trim = "54" Then
            F4.PerformClick()
            Try
                CType(Me.Owner, KABME310).L_KABFO310_50("54")
            Catch ex As Exception
            End Try
        ElseIf iBSStr(FOANZ.ActiveRow.Cells("FNR").Value).Trim = "56" Then
            F4.PerformClick()
            Try
                CType(Me.Owner, KABME310).L_KABFO310_50("56")
            Catch ex As Exception
            End Try
        ElseIf iBSStr(FOANZ.ActiveRow.Cells("FNR").Value).Trim = "58" Then
            F4.PerformClick()
            Try
                CType(Me.Owner, KABME310).L_KABFO310_50("58")
            Catch ex As Exception
            End Try
        ElseIf iBSStr(FOANZ.ActiveRow.Cells("FNR").Value).Trim = "60" Then
            F4.PerformClick()
            Try
                CType(Me.Owner, KABME310).L_KABFO310_50("60")
            Catch ex As Exception
            End Try
        End If
        ' Clearing the REB grid's selection leaves only one list showing a choice.
        For Each row_a As Infragistics.Win.UltraWinGrid.UltraGridRow In RBANZ.Rows
            row_a.Activated = False
            row_a.Selected = False
        Next
        ' False marks the choice as coming from the own formula list; RBANZ_DoubleClickCell sets
        ' it to True.
        CB_REB.Checked = False
        ' L_FO_ANZ gets the number as trimmed text here, while the REB path passes an integer.
        L_FO_ANZ(iBSStr(FOANZ.ActiveRow.Cells("FNR").Value).Trim)
    End Sub

    ''' <summary>
    ''' Runs when FOANZ gets its data and shapes band 0. It uses one level and a single group T1
    ''' with a hidden header that holds all columns. A click selects the whole row, at most one row
    ''' can be selected, and only FNR, BEZ and FOR stay visible, in that order.
    ''' </summary>
    Private Sub FOANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FOANZ.InitializeLayout

        ' ZEBRA_EIN chooses between alternating row colours set by BAR_Subs and a plain look
        ' without cell or row borders.
        If ZEBRA_EIN = True Then
            BAR_Subs.iBSuGrid_InitFarben(FOANZ, POANZ_FARBE_V1, POANZ_FARBE_H1,
                                         POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            FOANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
            FOANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
            FOANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Bottom
        End If
        Try
            With e.Layout.Bands(0)

                .LevelCount = 1
                .Groups.Clear()
                .ClearGroupByColumns()
                .GroupHeadersVisible = False

                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False

                e.Layout.Override.RowSelectorNumberStyle =
                        Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex

                e.Layout.Override.RowSelectorHeaderStyle =
                        Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement

                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                e.Layout.Override.MaxSelectedRows = 1

                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnCellActivate
                FOANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                FOANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                FOANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                FOANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                FOANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                ' Column keys are compared in lower case, so the key "FNR" from dtFOR matches
                ' "fnr".
                For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    col.Group = .Groups("T1")
                    Select Case col.Key.ToLower
                        Case "fnr"
                            col.Header.Caption = "Nummer"
                            col.Width = 60

                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            ' Without zebra colours, the TLANZ colours replace the OZANZ colours
                            ' just set; with zebra colours the OZANZ colours stay.
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                        Case "bez"
                            col.Header.Caption = "Eigene Formeln"
                            col.Width = 200

                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0

                            col.Level = 0
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                        Case "for"
                            col.Header.Caption = "Formel"
                            col.Width = 200

                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0

                            col.Level = 0
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                        ' Any other column is hidden.
                        Case Else
                            col.Hidden = True
                    End Select
                Next

                ' Visible positions are set after the loop in the order FNR, BEZ, FOR; if one of
                ' these columns is missing, the lookup throws and lands in the Catch.
                Dim visiblePosition As Integer = 0
                e.Layout.Bands(0).Columns("FNR").Header.VisiblePosition = visiblePosition
                visiblePosition += 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = visiblePosition
                visiblePosition += 1
                e.Layout.Bands(0).Columns("FOR").Header.VisiblePosition = visiblePosition
                visiblePosition += 1

            End With

        Catch ex As Exception
            ' On an error the handler reports it and stops, so the active row colours and the
            ' translation are skipped.
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Exit Sub
        End Try

        Try
            ' Active row colours are set on every band, not only band 0.
            For Each band As Infragistics.Win.UltraWinGrid.UltraGridBand In FOANZ.DisplayLayout.Bands
                With band.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next
        Catch ex As Exception
            Dim fehlerBand As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Exit Sub
        End Try

        ' Translation runs last, after the captions have been set.
        iBSTranslate.iBSTranslateGrid(FOANZ)
    End Sub

    ''' <summary>
    ''' Fills RBANZ from a fixed table of REB formula numbers and descriptions. The numbers are
    ''' two-digit text and not continuous, e.g. 09 is followed by 15.
    ''' </summary>
    Private Sub L_HOLE_RB()
        Me.iBS_SetStatusText("REB Formelbausteine aktiv...")
        Me.Refresh()
        dtREB = New DataTable

        dtREB.Columns.Add("RNR", GetType(String))
        dtREB.Columns.Add("BEZ", GetType(String))
        dtREB.Rows.Add("00", "Schreibweise mit Rechenzeichen [+-*/]")
        dtREB.Rows.Add("01", "Dreieck/Prisma [a,h]")
        dtREB.Rows.Add("02", "Dreieck/Prisma [a,b,sin(α)]")
        dtREB.Rows.Add("03", "Dreieck/Prisma [a,b,c]")
        dtREB.Rows.Add("04", "Rechteck/Quader")
        dtREB.Rows.Add("05", "Trapez/Trapezprisma/Menge zwischen zwei Flächen")
        dtREB.Rows.Add("06", "Kreisbogen/Zylindermantel")
        dtREB.Rows.Add("07", "Kreissektor/Zylindersektor")
        dtREB.Rows.Add("08", "Kreisringsektor/Hohlzylindersektor")
        dtREB.Rows.Add("09", "Parabelsegment/Parabelsegmentkörper")
        dtREB.Rows.Add("15", "Rechteckpyramidenstumpf")
        dtREB.Rows.Add("21", "Geraden aus Koordinaten")
        dtREB.Rows.Add("22", "Unregelm. Vieleck aus Koordinaten")
        dtREB.Rows.Add("23", "Mengenermittlung aus Querprofilen")
        dtREB.Rows.Add("25", "Stationierte Trapezprofile")

        RBANZ.DataSource = dtREB
        RBANZ.Show()
    End Sub

    Private Sub RBANZ_MouseHover(sender As Object, e As EventArgs) Handles RBANZ.MouseHover
        Me.iBS_SetStatusText("Formel mit einem Doppelklick wählen.")
    End Sub
    Private Sub RBANZ_MouseLeave(sender As Object, e As EventArgs) Handles RBANZ.MouseLeave
        Me.iBS_SetStatusText("")
    End Sub
    Private Sub RBANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles RBANZ.KeyDown
        If StartMerker = True Then Exit Sub
    End Sub
    ''' <summary>
    ''' A double click on a REB row selects that formula, whereas FOANZ reacts to a single click.
    ''' While StartMerker is True, or when no row is active, nothing happens.
    ''' </summary>
    Private Sub RBANZ_DoubleClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickCellEventArgs) Handles RBANZ.DoubleClickCell
        If StartMerker = True Then Exit Sub
        If RBANZ.ActiveRow Is Nothing Then Exit Sub
        ' Deaktivieren der FO_Anzeigebausteine
        For Each row_a As Infragistics.Win.UltraWinGrid.UltraGridRow In FOANZ.Rows
            row_a.Activated = False
            row_a.Selected = False
        Next
        ' The number is compared as an Integer, so the text code from dtREB is matched by its
        ' value here.
        Dim rnr As Integer = iBSInt(RBANZ.ActiveRow.Cells("RNR").Value)

        ' For the listed numbers, F4 is clicked first and then the owner is asked to handle the
        ' formula; other numbers go straight to L_FO_ANZ.
        If rnr = 0 Or rnr = 21 Or rnr = 22 Or rnr = 23 Or rnr = 25 Or rnr = 52 Or rnr = 56 Then
            F4.PerformClick()
            Try
                ' The owner receives the number as an integer, and any exception from the cast or
                ' the call is ignored.
                CType(Me.Owner, KABME310).L_KABFO310_50(iBSInt(RBANZ.ActiveRow.Cells("RNR").Value))
            Catch ex As Exception
            End Try
        End If
        ' True marks the choice as a REB formula, the counterpart of the False set in
        ' FOANZ_ClickCell.
        CB_REB.Checked = True

        L_FO_ANZ(iBSInt(RBANZ.ActiveRow.Cells("RNR").Value))

        ' FNR shows the chosen number and focus moves to the first entry field E01.
        FNR.Value = iBSInt(RBANZ.ActiveRow.Cells("RNR").Value)
        E01.Focus()
    End Sub


End Class
