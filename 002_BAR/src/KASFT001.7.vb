' Loads company records from GLFIRMA into the two-column grid FAANZ: all of them when the search
' text in SUEIN is empty, otherwise only those whose BEZ1 contains it, ignoring case. L_HOLE_FA
' fills dtGLFIRMA through daGLFIRMA, copies FIRMA and BEZ1 into dtFA as FNR and BEZ, and binds
' dtFA to FAANZ. FAANZ_InitializeLayout then shapes and colours those columns. Activating a row
' copies its FNR into H_NUMMER and calls L_ANZ, and navigation keys are turned into grid actions.
' Both of these event handlers do nothing while StartMerker is True.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports CYLARIA.ENTW
Imports GL

Partial Class KASFT001
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Every early exit and every error leaves the status text set to "Einlesen Firmen aktiv...",
    ''' because only the normal path reaches the lines that clear it. Errors are reported through
    ''' GL.Fehlermeldung and are not rethrown.
    ''' </summary>
    Private Sub L_HOLE_FA()

        iBS_SetStatusText("Einlesen Firmen aktiv...")
        ' Refreshing here lets the status text paint before the query blocks the UI thread.
        Me.Refresh()

        Dim dacmd As New OdbcCommand

        dacmd.Parameters.Clear()

        Try

            ' An empty search field lists every company; any other value switches to the filtered
            ' query below.
            If SUEIN.Value = "" Then
                dacmd.Connection = cnnPGMDBIBS
                dacmd.CommandText = "SELECT * FROM GLFIRMA " & _
                            "ORDER BY FIRMA"
                dacmd.CommandType = CommandType.Text

                daGLFIRMA.SelectCommand = dacmd

                ' A fresh table on each call keeps rows from an earlier load from being merged
                ' into the new result.
                dtGLFIRMA = New DataTable

                dtGLFIRMA.Clear()

                daGLFIRMA.Fill(dtGLFIRMA)

                If (dtGLFIRMA.Rows.Count = 0) Then

                    ' ASKText is rebuilt from empty so that items from an earlier dialog cannot
                    ' carry over; here only T0 and B0 get content.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Firmen vorhanden!")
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

                    ' The grid is hidden so that no stale list stays visible when the table has no
                    ' companies at all.
                    FAANZ.Hide()

                    Exit Sub

                End If

            Else
                dacmd.Connection = cnnPGMDBIBS
                dacmd.CommandText = "SELECT * FROM GLFIRMA " & _
                            "WHERE LOWER(BEZ1) LIKE ? " & _
                            "ORDER BY FIRMA"

                ' For example, the search text "Müller" becomes "%müller%" and is compared with
                ' LOWER(BEZ1), so it matches anywhere in the name regardless of case. ODBC binds
                ' the "?" by position, not by the name "BEZ1". A % or _ typed by the user also
                ' acts as a wildcard.
                dacmd.Parameters.Add("BEZ1", OdbcType.Char).Value = "%" & LCase(CStr(SUEIN.Value)) & "%"

                dacmd.CommandType = CommandType.Text

                daGLFIRMA.SelectCommand = dacmd

                dtGLFIRMA = New DataTable

                dtGLFIRMA.Clear()

                daGLFIRMA.Fill(dtGLFIRMA)

                If (dtGLFIRMA.Rows.Count = 0) Then

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Firma mit dem Suchbegriff '" & SUEIN.Value & "' gefunden!")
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

                    ASK()

                    ' Unlike the no-companies case, the grid is not hidden here and keeps its
                    ' previous data source.
                    Exit Sub

                End If

            End If

            ' L_PB_ANZ is called with "EIN" and the row count before the loop, which steps UPB
            ' once per row, and with "AUS" and 0 after the loop.
            L_PB_ANZ("EIN", dtGLFIRMA.Rows.Count)

            ' dtFA holds only the two columns the grid shows, both as strings. The integer that
            ' iBSInt returns for FIRMA is therefore stored as text.
            dtFA = New DataTable

            dtFA.Columns.Add("FNR", GetType(String))
            dtFA.Columns.Add("BEZ", GetType(String))

            Dim anzahl As Integer = 0

            Dim FNR, BEZ As String

            For INT1 = 0 To dtGLFIRMA.Rows.Count - 1

                ' Start aktiver Dokumentenname 

                If INT1 = 0 Then
                    ' ma_1 receives the trimmed FIRMA of the first row in FIRMA order. It is set
                    ' only when the table has at least one row.
                    ma_1 = iBSStr(dtGLFIRMA.Rows(INT1).Item("FIRMA")).Trim
                End If

                ' Ende Aktiver Dokumentenname 

                UPB.PerformStep()

                With dtGLFIRMA.Rows(INT1)
                    anzahl = dtGLFIRMA.Rows.Count

                    FNR = iBSInt(dtGLFIRMA.Rows(INT1).Item("FIRMA"))
                    BEZ = iBSStr(dtGLFIRMA.Rows(INT1).Item("BEZ1")).Trim

                    dtFA.Rows.Add(New Object() {FNR, BEZ})

                End With

            Next

            L_PB_ANZ("AUS", 0)

            ' Binding dtFA raises FAANZ.InitializeLayout, which configures the FNR and BEZ columns
            ' before the grid is shown.
            FAANZ.DataSource = dtFA
            FAANZ.Show()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim F As New GL.Fehlermeldung(st, ex, False, "")
            Return
        Finally
            ' The Finally block disposes the command on every path, including the early Exit Sub
            ' calls and the Catch return.
            Call dacmd.Dispose()
        End Try

        iBS_SetStatusText("")
        Me.Refresh()

    End Sub


    ''' <summary>
    ''' Each navigation key is mapped to an UltraGrid action and marked handled, so the grid's
    ''' default key handling does not move the selection a second time. Left and Right move by cell
    ''' in tab order. Enter is matched but does nothing, so it falls through to default handling.
    ''' </summary>
    Private Sub FAANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FAANZ.KeyDown

        If StartMerker = True Then Exit Sub

        Select Case (e.KeyValue)
            Case Keys.Up
                FAANZ.PerformAction(UltraGridAction.AboveRow, False, False)
                e.Handled = True
                Exit Select
            Case Keys.Down
                FAANZ.PerformAction(UltraGridAction.BelowRow, False, False)
                e.Handled = True
                Exit Select
            Case Keys.Right
                FAANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
                Exit Select
            Case Keys.Left
                FAANZ.PerformAction(UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True
                Exit Select
            Case Keys.PageDown
                FAANZ.PerformAction(UltraGridAction.PageDownRow, False, False)
                e.Handled = True
                Exit Select
            Case Keys.PageUp
                FAANZ.PerformAction(UltraGridAction.PageUpRow, False, False)
                e.Handled = True
                Exit Select
            Case Keys.Home
                FAANZ.PerformAction(UltraGridAction.FirstRowInGrid, False, False)
                e.Handled = True
                Exit Select
            Case Keys.End
                FAANZ.PerformAction(UltraGridAction.LastRowInGrid, False, False)
                e.Handled = True
                Exit Select
            Case Keys.Enter

        End Select

    End Sub

    ''' <summary>
    ''' The Catch block repeats the same two steps. If they throw again, the exception leaves this
    ''' handler.
    ''' </summary>
    Private Sub FAANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles FAANZ.AfterRowActivate
        If StartMerker = True Then Exit Sub


        ' There is no active row when the grid is empty or its selection has been cleared, so
        ' nothing is copied or displayed.
        If FAANZ.ActiveRow Is Nothing Then Exit Sub

        Try
            H_NUMMER.Value = iBSStr(FAANZ.ActiveRow.Cells("FNR").Value).Trim

            L_ANZ()

        Catch ex As Exception

            H_NUMMER.Value = iBSStr(FAANZ.ActiveRow.Cells("FNR").Value).Trim

            L_ANZ()

        End Try


    End Sub


    Private Sub FAANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FAANZ.InitializeLayout


        ' With ZEBRA_EIN set, colouring is left to iBSuGrid_InitFarben. Otherwise cells and rows
        ' are drawn without borders and text sits at the bottom of each cell.
        If ZEBRA_EIN = True Then
            Call iBSuGrid_InitFarben(FAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            With FAANZ
                .DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.None
                .DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.None
                .DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Bottom
            End With
        End If


        Try

            ' Band 0 is given a single level and one group "T1" with a hidden header, so every
            ' record shows as one flat row.
            With e.Layout.Bands(0)

                .LevelCount = 1

                .Groups.Clear()

                .ClearGroupByColumns()

                .GroupHeadersVisible = False

                '' Gruppenspalte erzeugen 

                .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True

                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = ShowInkButton.MouseEnter

                FAANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                FAANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                FAANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                'Neu 21.01.2010
                FAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                FAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


                Dim col As UltraGridColumn
                ' Every column is read-only and belongs to group T1. Keys are compared in lower
                ' case, so FNR and BEZ match, and any other column is hidden.
                For Each col In .Columns
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    col.Group = .Groups("T1")

                    Select Case col.Key.ToLower
                        Case "fnr"
                            col.Header.Caption = "Nummer"
                            col.Width = 60
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            ' When zebra colouring is off, the TLANZ colours replace the OZANZ
                            ' colours set just above.
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                        Case "bez"
                            col.Header.Caption = "Firmenbezeichnung"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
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

                        Case Else
                            col.Hidden = True
                    End Select


                Next

                ' aktPos fixes the display order: FNR at position 0, then BEZ at 1. Looking up a
                ' missing column key throws, which the Catch below reports.
                Dim aktPos As Integer = 0


                e.Layout.Bands(0).Columns("FNR").Header.VisiblePosition = aktPos
                aktPos += 1

                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = aktPos
                aktPos += 1

            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim F As New GL.Fehlermeldung(st, ex, False, "")
            Return
        End Try

        ' Every band gets the same active-row colours. An error in either Try block returns before
        ' iBSTranslateGrid runs, so the grid is then left untranslated.
        Try
            Dim ban As UltraGridBand
            For Each ban In FAANZ.DisplayLayout.Bands

                Dim ovr As UltraGridOverride
                ovr = ban.Override
                ovr.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                ovr.ActiveRowAppearance.BackColor = AKT_ZEILE_H


            Next

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim F As New GL.Fehlermeldung(st, ex, False, "")
            Return
        End Try

        'Übersetzungen funktionieren bei aktivem Zebra-Grun nicht!!!
        iBSTranslate.iBSTranslateGrid(FAANZ)

    End Sub


End Class
