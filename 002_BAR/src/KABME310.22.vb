' Loads the KABMED entries of the current firm and project into the address grid ADANZ, and ties a
' click in that grid to the position grid OZANZ. L_HOLE_AD reads the rows and asks the user about
' entries without an OZ, deleting them on request. It converts every other OZ through
' KAS113_LSHIFT and collects the results in dtAUS, which becomes the grid's data source.
' ADANZ_InitializeLayout shapes the grid and keeps the raw OZ in a hidden OZ_ column.
' ADANZ_ClickCell reads that column into LEPO, walks OZANZ through L_HOLE_OZ and then calls
' L_ANZ_OZ.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Resources

Partial Friend Class KABME310

    Inherits CYLARIA.ENTW.iBS.iBSForm





    ''' <summary>
    ''' Rebuilds both dtADR and dtAUS from scratch on every call, so earlier contents and bindings
    ''' of ADANZ are replaced rather than merged.
    ''' </summary>
    Private Sub L_HOLE_AD()

        dtADR = New DataTable
        dtADR.Columns.Add("ADR", GetType(String))
        dtADR.Columns.Add("DOZ", GetType(String))
        dtADR.Columns.Add("BNR", GetType(String))
        dtADR.Columns.Add("TEX", GetType(String))
        dtADR.Columns.Add("OZ_", GetType(String))

        Dim cmd As New OdbcCommand
        Try

            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds the ? markers by position, so the two Parameters.Add calls must stay in
            ' the order FIRMA, PROJEKT.
            cmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? ORDER BY ADRESSE ASC"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR.PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR.PROJEKT_NR

            daADR.SelectCommand = cmd

            dtADR = New DataTable
            daADR.Fill(dtADR)

            If dtADR.Rows.Count = 0 Then
                Me.ADANZ.Show()
                Me.ADANZ.DataSource = dtADR
            End If

        Catch ex As Exception
            ' The error is reported and not rethrown, so the loop below runs over whatever rows
            ' dtADR holds, which is none if the query failed.
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try

        dtAUS = New DataTable
        dtAUS.Columns.Add("ADR", GetType(String))
        dtAUS.Columns.Add("BNR", GetType(String))
        dtAUS.Columns.Add("DOZ", GetType(String))
        dtAUS.Columns.Add("TEX", GetType(String))
        dtAUS.Columns.Add("OZ_", GetType(String))

        Dim Anzeige As String = ""

        For zaehler As Integer = 0 To dtADR.Rows.Count - 1

            ' Display text priority: a KZ of "*" shows the KOM comment; otherwise FORMEL 91 shows
            ' the TERM text; otherwise the ERG value is shown.
            If iBSStr(dtADR.Rows(zaehler).Item("KZ")).Trim = "*" Then
                Anzeige = iBSStr(dtADR.Rows(zaehler).Item("KOM")).Trim
            Else
                If iBSInt(dtADR.Rows(zaehler).Item("FORMEL")) = 91 Then
                    Anzeige = iBSStr(dtADR.Rows(zaehler).Item("TERM")).Trim
                Else
                    ' The format always keeps three decimals and groups thousands using the
                    ' current culture; for example ERG 1234.5 gives "1,234.500" with a comma group
                    ' separator, and 0 gives "0.000".
                    Anzeige = iBSDec(dtADR.Rows(zaehler).Item("ERG")).ToString("###,##0.000")
                End If
            End If

            ' Entries without an OZ never reach dtAUS: the user is asked, and the row is skipped
            ' by Continue For whatever the answer.
            If iBSStr(dtADR.Rows(zaehler).Item("OZ")).Trim = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Für die Adresse: '" & dtADR.Rows(zaehler).Item("ADRESSE") & "' existiert keine Ordnungszahl")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK und weiter")
                PutItemID(ASKText, "B1", "OK und Löschen")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")

                ' Reset first, so that only the value ASK sets for this dialog is tested below.
                DollarStatus = 0

                ASK()

                ' A status of 2 removes every KABMED row with this firm, project and address; an
                ' exception from this DELETE is not caught inside the loop and leaves the method.
                If DollarStatus = 2 Then
                    Using cmdDELAD As New OdbcCommand
                    cmdDELAD.Parameters.Clear()
                    cmdDELAD.Connection = cnnPGMKAIBS
                    cmdDELAD.CommandText = "DELETE KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                    cmdDELAD.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR.PR_FIRMA
                    cmdDELAD.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR.PROJEKT_NR
                    cmdDELAD.Parameters.Add("ADRESSE", OdbcType.Char).Value = iBSStr(dtADR.Rows(zaehler).Item("ADRESSE")).Trim
                    cmdDELAD.CommandType = CommandType.Text
                    cmdDELAD.ExecuteNonQuery()
                    End Using
                End If

                Continue For

            End If

            Try

                ' KAS113_LSHIFT takes the raw OZ and writes its results into the shared G_ fields;
                ' only G_DROZ is used afterwards, as the displayed OZ.
                KAS113.KAS113_LSHIFT(dtADR.Rows(zaehler).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' The raw OZ goes into OZ_ unchanged, because ADANZ_ClickCell needs it rather than
                ' the converted G_DROZ.
                dtAUS.Rows.Add(iBSStr(dtADR.Rows(zaehler).Item("ADRESSE")).Trim, iBSStr(dtADR.Rows(zaehler).Item("BLATT")).Trim, G_DROZ, Anzeige, dtADR.Rows(zaehler).Item("OZ"))
            Catch ex As Exception

                ' If the conversion or the Add fails, the user sees the address and OZ of that
                ' entry, and the entry is left out of the grid while the loop continues.
                ASKText = ""
                PutItemID(ASKText, "T0", "Anzeigeproblem an Adresse/Position: " & dtADR.Rows(zaehler).Item("ADRESSE") & "/" & dtADR.Rows(zaehler).Item("OZ"))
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

            End Try


        Next

        ' The grid is shown and bound to dtAUS in every case, which also triggers
        ' ADANZ_InitializeLayout for the new columns.
        Me.ADANZ.Show()
        Me.ADANZ.DataSource = dtAUS

    End Sub

#Disable Warning BC42105 ' Funktion beendet das Ereignis nicht über einen Wert
#Disable Warning BC42105 ' Funktion beendet das Ereignis nicht über einen Wert
#Disable Warning BC42105 ' Funktion beendet das Ereignis nicht über einen Wert
    ''' <summary>
    ''' Ignores clicks while StartMerker is set or when no cell is active. Otherwise it takes the
    ''' raw OZ of the clicked row, stores it in LEPO, lets L_HOLE_OZ test each OZANZ row and then
    ''' calls L_ANZ_OZ.
    ''' </summary>
    Private Sub ADANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles ADANZ.ClickCell
#Enable Warning BC42105 ' Funktion beendet das Ereignis nicht über einen Wert
#Enable Warning BC42105 ' Funktion beendet das Ereignis nicht über einen Wert
#Enable Warning BC42105 ' Funktion beendet das Ereignis nicht über einen Wert

        If StartMerker Then
            Exit Sub
        End If

        If Me.ADANZ.ActiveCell Is Nothing Then
            Exit Sub
        End If

        Try

            ' OZ_ is hidden by ADANZ_InitializeLayout but still part of the row, so its value is
            ' available here; if reading it throws, the click is ignored.
            OZAktuell = iBSStr(Me.ADANZ.ActiveRow.Cells.Item("OZ_").Value)
        Catch ex As Exception
            Exit Sub
        End Try
        ' The wait cursor is not reset in this method.
        Cursor.Current = Cursors.WaitCursor


        LEPO = OZAktuell
        Dim oRow As UltraGridRow

        ' Stops at the first row for which L_HOLE_OZ returns True; if none does, all rows are
        ' visited and L_ANZ_OZ still runs.
        For Each oRow In Me.OZANZ.Rows
            If L_HOLE_OZ(oRow) = True Then Exit For
        Next

        L_ANZ_OZ()


    End Sub


#Disable Warning BC42105 ' Funktion beendet das Ereignis nicht über einen Wert
    ''' <summary>
    ''' Styles ADANZ according to ZEBRA_EIN, shows only ADR, BNR, DOZ and TEX in one group, and
    ''' hides every other column. It then loads a saved layout and translates the grid.
    ''' </summary>
    Private Sub ADANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ADANZ.InitializeLayout
#Enable Warning BC42105 ' Funktion beendet das Ereignis nicht über einen Wert
        Call Me.iBS_SetStatusText("")
        Me.Refresh()

        If ZEBRA_EIN Then

            Call iBSuGrid_InitFarben(Me.ADANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)

        Else
            Me.ADANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            Me.ADANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            Me.ADANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            Dim oBand As UltraGridBand = e.Layout.Bands(0)

            ' One level and a single hidden-header group T1 keep all columns in one plain row.
            oBand.LevelCount = 1
            oBand.Groups.Clear()
            oBand.GroupHeadersVisible = False
            oBand.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True

            ' A checked tsm_GRID_FIX keeps the widths set below; otherwise the columns are
            ' stretched to fill the grid.
            If Me.tsm_GRID_FIX.Checked Then
                e.Layout.AutoFitStyle = AutoFitStyle.None
            Else
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            End If
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.Never

            Me.ADANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            Me.ADANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            Me.ADANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            Me.ADANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.ADANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Me.ADANZ.DisplayLayout.Override.DefaultRowHeight = 25

            Dim oColumn As UltraGridColumn
            For Each oColumn In oBand.Columns
                ' ActivateOnly keeps the cells read-only but still lets them become active, which
                ' ADANZ_ClickCell requires.
                oColumn.CellActivation = Activation.ActivateOnly
                oColumn.Group = oBand.Groups.Item("T1")
                Select Case oColumn.Key.ToLower
                    Case "adr"
                        oColumn.Header.Caption = LB_Adresse
                        oColumn.Width = 60
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.BackColor = HeaderFarbe
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        oColumn.Level = 0
                    Case "bnr"
                        oColumn.Header.Caption = "Blatt"
                        oColumn.Width = 60
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.BackColor = HeaderFarbe
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        oColumn.Level = 0
                    Case "doz"
                        oColumn.Header.Caption = "OZ"
                        oColumn.Width = 100
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.BackColor = HeaderFarbe
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        oColumn.Level = 0
                    Case "tex"
                        oColumn.Header.Caption = "Text"
                        oColumn.Width = 200
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.BackColor = HeaderFarbe
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        oColumn.Level = 0
                    ' Every other column, including OZ_, is hidden and kept out of the column
                    ' chooser, but its data stays in the rows.
                    Case Else
                        oColumn.Hidden = True
                        oColumn.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select

            Next

            ' Fixes the visible order as address, sheet, OZ, text, counting vPOS up from 0 to 3.
            Dim vPOS As Integer = 0
            e.Layout.Bands(0).Columns.Item("ADR").Header.VisiblePosition = vPOS : vPOS = vPOS + 1
            e.Layout.Bands(0).Columns.Item("BNR").Header.VisiblePosition = vPOS : vPOS = vPOS + 1
            e.Layout.Bands(0).Columns.Item("DOZ").Header.VisiblePosition = vPOS : vPOS = vPOS + 1
            e.Layout.Bands(0).Columns.Item("TEX").Header.VisiblePosition = vPOS : vPOS = vPOS + 1

        Catch ex As Exception
            ' Leaving here also skips the active-row colours, loading the saved layout and the
            ' translation below.
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try

        If ZEBRA_EIN Then
            Try
                Dim rBand As UltraGridBand
                Dim oOver As UltraGridOverride
                For Each rBand In Me.ADANZ.DisplayLayout.Bands
                    oOver = rBand.Override
                    oOver.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    oOver.ActiveRowAppearance.BackColor = AKT_ZEILE_H

                    oOver = Nothing ''speicher frei machen
                Next
            Catch ex As Exception
                Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        ' A saved layout is applied last, so it can override the widths, positions and settings
        ' made above.
        If Me.ADANZ.iBSLayoutVerwalten Then Me.ADANZ.iBSLayoutLaden()

        Call iBSTranslateGrid(Me.ADANZ)
    End Sub


End Class
