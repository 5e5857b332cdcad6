' Handles part of the KABRK300 form's input: the ANLAGE path field with its file picker, keyboard
' moves for CB_BAULEITER and ANLAGE, and the GWANZ grid listing rows of table FIGEW. L_HOLE_GW
' fills dtFIGEW and binds it through dvFIGEW to GWANZ, whose InitializeLayout handler then shapes
' the columns. Clicking a grid cell writes that row's NR into GEWERK_NR. ANLAGE_Enter and
' B_ANLAGE_Click share the ebene level with other form code: from level 1 they lift it to 2 and
' call L_SCHALTEN, and above level 2 they do nothing. B_MB_Click fills empty order and contact
' fields with defaults.
Option Strict Off
Option Explicit On

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Entering the field at level 1 first switches the form to level 2 through L_SCHALTEN. At
    ''' levels above 2 the field gets no highlight and no status text. AKT_FELD records this field
    ''' as the current one.
    ''' </summary>
    Private Sub ANLAGE_Enter(sender As Object, e As EventArgs) Handles ANLAGE.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "ANLAGE"
        iBS_SetStatusText("Pfadname der Anlage (Dienstleistungsbeleg...).")
        Me.Refresh()
        Me.ANLAGE.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.ANLAGE.Appearance.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up moves focus to PROJEKT, and Down and Enter move it to KATALOG. Key value 127 clicks F7.
    ''' The empty cases do not set Handled, so the combo still processes those keys itself.
    ''' </summary>
    Private Sub CB_BAULEITER_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_BAULEITER.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                PROJEKT.Focus()
            Case Keys.Down
                KATALOG.Focus()
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Left
            Case Keys.Right
            Case Keys.Enter
                KATALOG.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    Private Sub CB_BAULEITER_Leave(sender As Object, e As EventArgs) Handles CB_BAULEITER.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        ' Restores an opaque light grey background (alpha 255, RGB 240,240,240). The nested CType
        ' calls only turn each literal into an Integer.
        CB_BAULEITER.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Loads FIGEW rows for AppVar.FIRMA with KST 0 and NR from 0 up to, but not including, 100
    ''' into dtFIGEW. It then binds them to GWANZ through dvFIGEW. GWANZ is unbound and hidden
    ''' before the query. GEWERK_NR is enabled only when at least one row arrives and the binding
    ''' succeeds.
    ''' </summary>
    Private Sub L_HOLE_GW()
        iBS_SetStatusText("Einlesen Gewerke...")
        Me.Refresh()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        GWANZ.DataSource = Nothing
        GWANZ.Hide()
        Dim cmdDB As New Odbc.OdbcCommand
        cmdDB.Parameters.Clear()
        cmdDB.Connection = cnnPGMDBIBS

        Try
            cmdDB.Connection = cnnPGMDBIBS

            ' ODBC binds the ? markers by position, not by name, so the four Add calls must stay
            ' in this order. The two parameters both named NR are the lower bound and the
            ' exclusive upper bound.
            cmdDB.CommandText = "SELECT * FROM FIGEW  WHERE FIRMA = ? AND KST = ? AND NR >= ?  AND NR < ? ORDER BY KST,NR"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
            cmdDB.Parameters.Add("KST", Odbc.OdbcType.Int).Value = 0
            Dim i1 As Integer = 0
            Dim i2 As Integer = 100
            cmdDB.Parameters.Add("NR", Odbc.OdbcType.Int).Value = i1
            cmdDB.Parameters.Add("NR", Odbc.OdbcType.Int).Value = i2

            cmdDB.CommandType = CommandType.Text


            Me.daFIGEW.SelectCommand = cmdDB
            ' A fresh table is created on each call, so rows from an earlier load do not remain in
            ' the grid's source.
            Me.dtFIGEW = New DataTable

            Me.dtFIGEW.Clear()
            Me.daFIGEW.Fill(dtFIGEW)
            ' With no rows, GEWERK_NR is disabled and the method returns before binding, so GWANZ
            ' keeps the Nothing data source set above.
            If dtFIGEW.Rows.Count = 0 Then

                Me.GEWERK_NR.Enabled = False
                Exit Sub
            End If


        Catch ex As Exception
            Dim st As New StackTrace(True)
            ' The exception and a stack trace with file information go to GL.Fehlermeldung. A
            ' failed query leaves GEWERK_NR disabled and skips the binding.
            Dim Fehler = New GL.Fehlermeldung(st, ex)
            Me.GEWERK_NR.Enabled = False
            Exit Sub
        Finally
            ' Finally also runs on both Exit Sub paths above, so the command is disposed on every
            ' route out of this Try.
            If Not cmdDB Is Nothing Then cmdDB.Dispose()

        End Try

        ' L_PB_ANZ is called with "EIN" and the row count before binding. It is called with "AUS"
        ' and 0 in the Finally, so that second call happens even when binding throws.
        L_PB_ANZ("EIN", dtFIGEW.Rows.Count)
        Try
            dvFIGEW = New System.Data.DataView(Me.dtFIGEW)

            ' An empty RowFilter lets the view show every loaded row.
            dvFIGEW.RowFilter = ""

            GWANZ.DataSource = dvFIGEW
            Me.GEWERK_NR.Enabled = True

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler = New GL.Fehlermeldung(st, ex)
        Finally
            L_PB_ANZ("AUS", 0)
        End Try

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' While StartMerker is set, keys pass to the grid's own handling. Otherwise each navigation
    ''' key is mapped to a grid action and marked Handled, so the grid's default reaction to that
    ''' key does not run as well.
    ''' </summary>
    Private Sub GWANZ_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GWANZ.KeyDown
        If StartMerker Then Exit Sub
        Select Case e.KeyValue
            Case Keys.Up
                GWANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case Keys.Down
                GWANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case Keys.Right
                GWANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
            Case Keys.Left
                GWANZ.PerformAction(UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True
            Case Keys.PageDown
                GWANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case Keys.PageUp
                GWANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
                e.Handled = True
            Case Keys.Home
                GWANZ.PerformAction(UltraGridAction.FirstColInGrid, False, False)
                e.Handled = True
            Case Keys.End
                GWANZ.PerformAction(UltraGridAction.LastColInGrid, False, False)
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Copies the active row's NR into GEWERK_NR. The check on ActiveRow skips the copy when no row
    ''' is active.
    ''' </summary>
    Private Sub GWANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles GWANZ.ClickCell
        If StartMerker Then Exit Sub
        If GWANZ.ActiveRow Is Nothing Then Exit Sub
        GEWERK_NR.Value = GWANZ.ActiveRow.Cells("NR").Value
    End Sub


    ''' <summary>
    ''' Runs when GWANZ receives its layout. It places every column of band 0 into one group, T1,
    ''' with its header hidden. NR, KST and BEZ are shown in that order and every other FIGEW column
    ''' is hidden. In zebra mode the base colours come from iBSuGrid_InitFarben; otherwise solid
    ''' borders and top alignment are used, and each visible column gets the OZANZ colours.
    ''' </summary>
    Private Sub GWANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles GWANZ.InitializeLayout
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(GWANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            GWANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            GWANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            GWANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Top
        End If


        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)

            ' LevelCount 1, with every visible column at Level 0, keeps each record on a single
            ' line inside group T1.
            band.LevelCount = 1

            band.Groups.Clear()
            band.GroupHeadersVisible = False

            Dim grp = band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True


            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns


            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            'Selectoren Spaltenköpfe anzeigen 
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            'Selektoren Numerieren
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
            ' Only one row can be selected, which matches the single NR value that GWANZ_ClickCell
            ' copies.
            e.Layout.Override.MaxSelectedRows = 1
            'Zeige Kontextsymbol
            e.Layout.Override.ShowInkButton = ShowInkButton.ExcludeRowSelectors
            'GDoc-Style

            SelectionOverlayBoderColorGrid(GWANZ)

            GWANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue


            GWANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
            GWANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
            GWANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            GWANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue
            GWANZ.DisplayLayout.Override.DefaultRowHeight = gwanz_zh

            ' A global setting chooses between a filter row that defaults to "contains" matching
            ' and the standard filter UI that defaults to "equals".
            If GL.iBSVariable.GLDLLVar.SuchzeileInGrid Then
                GWANZ.DisplayLayout.Override.FilterUIType = FilterUIType.FilterRow
                GWANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Contains
            Else
                GWANZ.DisplayLayout.Override.FilterUIType = FilterUIType.Default
                GWANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Equals
            End If


            For Each col As UltraGridColumn In band.Columns
                ' Zeilen müssen editierbar gemacht werden, damit man den Text markieren kann!!!
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                col.Group = band.Groups("T1")
                ' Keys are compared in lower case here, but the VisiblePosition lines below look
                ' up NR, KST and BEZ by their exact keys. If one of them is absent, the lookup
                ' throws and the catch exits before the active-row colours, the saved layout and
                ' the translation are applied.
                Select Case col.Key.ToLower()
                    Case "nr"
                        col.Header.Caption = "Gewerk"
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                        col.CellAppearance.TextHAlign = HAlign.Center
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        col.Level = 0
                    Case "kst"
                        col.Header.Caption = "Kostenstelle"
                        col.Width = 50
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                        col.CellAppearance.TextHAlign = HAlign.Center
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        col.Level = 0
                    Case "bez"
                        col.Header.Caption = "Bezeichnung"
                        col.Width = 200
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                        col.CellAppearance.TextHAlign = HAlign.Center
                        If ZEBRA_EIN = False Then
                            col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                        col.Level = 0
                    Case Else
                        col.Hidden = True
                        col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select

            Next

            ' pos counts up so that NR, KST and BEZ get visible positions 0, 1 and 2 from left to
            ' right.
            Dim pos As Integer = 0

            e.Layout.Bands(0).Columns("NR").Header.VisiblePosition = pos
            pos = pos + 1
            e.Layout.Bands(0).Columns("KST").Header.VisiblePosition = pos
            pos = pos + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = pos
            pos = pos + 1

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler = New GL.Fehlermeldung(st, ex)
            Exit Sub
        End Try

        ' In zebra mode, the active row in every band of GWANZ gets the BAR_Global AKT_ZEILE
        ' colours.
        If ZEBRA_EIN Then
            Try
                Dim band As UltraGridBand
                For Each band In GWANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                    End With

                Next band
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim Fehler = New GL.Fehlermeldung(st, ex)
                Exit Sub
            End Try

        End If


        ' A saved layout is loaded only when layout management is enabled for this grid. Because
        ' it is loaded after the settings above, its values are applied on top of them.
        If GWANZ.iBSLayoutVerwalten Then
            GWANZ.iBSLayoutLaden()
        End If


        ' Translation runs last, after captions have been set by code and by any saved layout.
        iBSTranslateGrid(GWANZ)

    End Sub

    ''' <summary>
    ''' Fills only fields that are still empty, so entered values stay. Bestellnummer and
    ''' Vertragsnummer default to H_RNR, and the remaining fields get fixed sample texts.
    ''' </summary>
    Private Sub B_MB_Click(sender As System.Object, e As System.EventArgs) Handles B_MB.Click
        If Me.Leitlinien_ID.Value = "" Then Me.Leitlinien_ID.Value = "12345678"
        If Me.Bestellnummer.Value = "" Then Me.Bestellnummer.Value = Me.H_RNR.Value
        If Me.Vertragsnummer.Value = "" Then Me.Vertragsnummer.Value = Me.H_RNR.Value
        If Me.Ansprechpartner.Value = "" Then Me.Ansprechpartner.Value = "M.Muster"
        If Me.Telefon.Value = "" Then Me.Telefon.Value = "0000 000000"
        If Me.eMail.Value = "" Then Me.eMail.Value = "kontakt@auftragnehmer.example"

        If Me.Ansprechpartner_AG.Value = "" Then Me.Ansprechpartner_AG.Value = "A.Beispiel"
        If Me.Telefon_AG.Value = "" Then Me.Telefon_AG.Value = "00000 00 000"
        If Me.eMail_AG.Value = "" Then Me.eMail_AG.Value = "a_beispiel@auftraggeber.example"

    End Sub

    ''' <summary>
    ''' Uses the same level gate as ANLAGE_Enter. The dialog opens on the current ANLAGE path and
    ''' accepts only an existing file. Cancelling leaves ANLAGE unchanged.
    ''' </summary>
    Private Sub B_ANLAGE_Click(sender As System.Object, e As System.EventArgs) Handles B_ANLAGE.Click
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        OFD.Filter = "Alle(*.*)|*.*"
        OFD.FileName = ANLAGE.Value
        OFD.RestoreDirectory = True
        OFD.CheckFileExists = True
        If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then

            Me.ANLAGE.Value = OFD.FileName
        End If
    End Sub

    ''' <summary>
    ''' Switches the field from the active colours set in ANLAGE_Enter back to the display colours,
    ''' and clears the status text.
    ''' </summary>
    Private Sub ANLAGE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ANLAGE.Leave
        Me.ANLAGE.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.ANLAGE.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up moves focus back to UD_RD_TEXT, and Down and Enter move it on to F8. Key value 127 clicks
    ''' F7, as in CB_BAULEITER_KeyDown.
    ''' </summary>
    Private Sub ANLAGE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ANLAGE.KeyDown


        Select Case e.KeyValue
            Case Keys.Up
                Me.UD_RD_TEXT.Focus()
            Case Keys.Down
                Me.F8.Focus()
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Left
            Case Keys.Right
            Case Keys.Enter
                Me.F8.Focus()
            Case 127
                Me.F7.PerformClick()

        End Select
    End Sub

    ''' <summary>
    ''' Reports the remaining characters against a budget of 255. For example, with 55 characters
    ''' typed it shows 200 left and 55 so far.
    ''' </summary>
    Private Sub ANLAGE_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ANLAGE.TextChanged
        iBS_SetStatusText("Es können noch " + CStr(255 - Me.ANLAGE.TextLength) + " Zeichen eingegeben werden [" + CStr(Me.ANLAGE.TextLength) + " Zeichen bisher].")
    End Sub

    ''' <summary>
    ''' Setting Cancel suppresses the grid's own error message for RDANZ, so no dialog from the grid
    ''' appears.
    ''' </summary>
    Private Sub RDANZ_Error(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ErrorEventArgs) Handles RDANZ.Error
        e.Cancel = True
    End Sub
End Class
