' Maintains the company master records (GLFIRMA) in a form that switches between a browse level
' (1), an edit level (2) and a search level (99) through iBSEbene and Ebene(). Field change
' handlers move the form from browse to edit as soon as a company number is present, and otherwise
' undo the input. The save button validates and writes the record inside a transaction on
' cnnPGMDBIBS. It then mirrors the saved row from dtGLFIRMA into dtHIFIRMA, reloads the record and
' returns to browse. The grid and the country combo get their column layout here, and the print
' button opens a print dialog whose designer flag depends on the mouse button used.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Documents.Excel
Imports VB = Microsoft.VisualBasic
Imports CYLARIA.ENTW
Imports iBSWindowsControls2
Imports CL = combit.ListLabel27

Partial Public Class GLFIRMA
    Inherits iBS.iBSForm

#Region "Iris-Controls"
#End Region

#Region "Ereignisse"
    ''' <summary>
    ''' Saves at edit level 2 only in the update or new-entry variant. At search level 99 it reloads
    ''' dtHIFIRMA and ends the search instead. Any exception is reported through Fehlermeldung
    ''' rather than shown raw.
    ''' </summary>
    Private Sub btnSpeichern_Click(sender As Object, e As EventArgs) Handles btnSpeichern.Click
        Dim dr As DataRow = Nothing
        Dim ret As Boolean = True
        Dim cd As Integer = 0
        Dim i As Integer
        Dim z As Integer

        Try

            ' The Finally block resets the cursor, and it also runs on the early Exit Sub paths
            ' below, so the wait cursor never stays on.
            Cursor = Cursors.WaitCursor

            ' --- Soll ein Stammdatensatz eingetragen oder geändert werden. Falls ja, Prüfungen
            If iBSEbene = 2 Then
                If (iBSVariante = iBS.iBSForm.iBSEnumVariante.AktualisierenVariante) OrElse (iBSVariante = iBS.iBSForm.iBSEnumVariante.NeueingabeVariante) Then
                    ' If Pruefungen returns False, the method leaves without opening a
                    ' transaction, and the form stays at edit level so the user can correct the
                    ' input.
                    If Pruefungen() = False Then
                        Exit Sub
                    Else
                        transPGM = cnnPGMDBIBS.BeginTransaction
                        ' The inner Try exists only to roll back when SchreibeGLFIRMA throws;
                        ' Throw passes the exception on to the outer handler for reporting.
                        Try
                            ret = SchreibeGLFIRMA(uneFIRMA.Value)
                        Catch
                            transPGM.Rollback()
                            Throw
                        End Try

                        ' A False result from SchreibeGLFIRMA is treated like a failure: the
                        ' transaction is rolled back and focus goes back to the short-name field,
                        ' again without leaving edit level.
                        If ret = True Then
                            transPGM.Commit()
                        Else
                            transPGM.Rollback()
                            uteKBEZ.Focus()
                            Exit Sub
                        End If
                    End If
                    If ret = True Then
                        ' A new company gets a fresh row in dtHIFIRMA keyed by the FIRMA value
                        ' that now sits in dtGLFIRMA.Rows(0). An update instead searches dtHIFIRMA
                        ' for the row whose FIRMA matches the number in the editor, so that row is
                        ' expected to be present already.
                        If iBSVariante = iBS.iBSForm.iBSEnumVariante.NeueingabeVariante Then
                            dr = dtHIFIRMA.NewRow
                            dr("FIRMA") = CInt(dtGLFIRMA.Rows(0)("FIRMA"))
                            dtHIFIRMA.Rows.Add(dr)
                        ElseIf iBSVariante = iBS.iBSForm.iBSEnumVariante.AktualisierenVariante Then
                            For z = 0 To dtHIFIRMA.Rows.Count - 1
                                If CInt(dtHIFIRMA.Rows(z)("FIRMA")) = CInt(uneFIRMA.Value) Then
                                    dr = dtHIFIRMA.Rows(z)
                                    Exit For
                                End If
                            Next z
                        Else
                        End If
                        ' Copies only the columns that both tables share, so columns that exist in
                        ' only one of the two tables are left untouched.
                        For Each dc As DataColumn In dtHIFIRMA.Columns
                            If dtGLFIRMA.Columns.Contains(dc.ColumnName) = True Then
                                dr.Item(dc.ColumnName) = dtGLFIRMA.Rows(0).Item(dc.ColumnName)
                            End If
                        Next

                        ' For a new record, cd stops at the grid row whose FIRMA equals the saved
                        ' number. If none matches, it ends at Rows.Count. For an update, cd is the
                        ' active row's index.
                        If iBSVariante = iBS.iBSForm.iBSEnumVariante.NeueingabeVariante Then
                            For cd = 0 To ugAnzeige.Rows.Count - 1
                                If CInt(ugAnzeige.Rows(cd).Cells("FIRMA").Value) = CInt(uneFIRMA.Value) Then
                                    Exit For
                                End If
                            Next
                        Else
                            If iBSVariante = iBS.iBSForm.iBSEnumVariante.AktualisierenVariante Then
                                cd = ugAnzeige.ActiveRow.Index
                            Else

                            End If
                        End If

                    Else
                        MessageBox.Show("Der Satz wurde nicht gespeichert. Bitte wiederholen Sie den Vorgang", Me.Text,
                                             MessageBoxButtons.OK)

                    End If
                Else
                    MessageBox.Show("Ungültige Funktion", Me.Text, MessageBoxButtons.OK)
                End If

                ' Deselects from the last selected row down to the first, so that rows leaving the
                ' selected collection do not shift the indices still to be visited.
                For z = ugAnzeige.Selected.Rows.Count - 1 To 0 Step -1
                    ugAnzeige.Selected.Rows(z).Selected = False
                Next
                ' Rereads the saved company so the controls show the stored state. The steps that
                ' follow (level 1, Ebene, statistics, focus on KBEZ) run on every path through
                ' level 2 that reaches here, including the invalid-function branch.
                If (iBSVariante = iBS.iBSForm.iBSEnumVariante.AktualisierenVariante) OrElse
                   (iBSVariante = iBS.iBSForm.iBSEnumVariante.NeueingabeVariante) Then
                    LeseGLFIRMA(uneFIRMA.Value)
                End If
                iBSEbene = 1
                Ebene()
                MacheStatistik()
                Me.uteKBEZ.Select()

            ElseIf iBSEbene = 99 Then
                LadeHIFIRMA()

                EndeSuchen(False)
            Else
            End If
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim fehler As New Fehlermeldung(stack, ex, False, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Looks up the town for a postal code. It runs only when PLZ has text and ORT is empty, and
    ''' never at search level 99.
    ''' </summary>
    Private Sub utePLZ_STR_Validated(sender As Object, e As EventArgs) Handles utePLZ.Validated
        Dim suchenFrm As GLPLZSuchen = Nothing
        Try
            If iBSEbene = 99 Then
            Else
                If utePLZ.Text.Trim <> "" AndAlso uteORT.Text.Trim = "" Then
                    suchenFrm = New GLPLZSuchen
                    ' The search dialog is given the mode "SUCHEN", the selected country code and
                    ' the postal code without trailing blanks.
                    suchenFrm.EinSuchArt = "SUCHEN"
                    suchenFrm.EinLKZ = ucboLKZ.Value

                    suchenFrm.EinPLZ = utePLZ.Text.TrimEnd()
                    Dim retDr As DataRow
                    If suchenFrm.ShowDialog = Windows.Forms.DialogResult.OK AndAlso
                    suchenFrm.RueckdrGLPLZ IsNot Nothing Then
                        retDr = suchenFrm.RueckdrGLPLZ
                        ' PLZ is written before ORT on purpose. Changing utePLZ raises
                        ' utePLZ_ValueChanged, which clears uteORT, so setting ORT first would
                        ' lose the chosen town.
                        utePLZ.Text = retDr("PLZ").ToString.TrimEnd
                        uteORT.Text = retDr("NAME").ToString.TrimEnd
                    End If
                End If
            End If
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim fehler As New Fehlermeldung(stack, ex, False, "")
        Finally
            ' The dialog is closed and disposed whether or not the user confirmed and whether or
            ' not an exception occurred.
            If suchenFrm IsNot Nothing Then
                suchenFrm.Close()
                suchenFrm.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Any real change to the postal code clears the town, so the town can never stay paired with a
    ''' postal code it was not chosen for. Nothing happens while KeineEvents is set or when no
    ''' company row is loaded.
    ''' </summary>
    Private Sub utePLZ_ValueChanged(sender As Object, e As EventArgs) Handles utePLZ.ValueChanged
        Try
            If KeineEvents OrElse dtGLFIRMA.Rows.Count = 0 Then
            Else
                If iBSEbene < 2 Then
                    ' CLng treats an empty editor value (Nothing) as 0. Example: with FIRMA 5 the
                    ' form switches to edit level; with an empty company number the typed postal
                    ' code is wiped instead.
                    If CLng(uneFIRMA.Value) > 0 Then
                        iBSEbene = 2
                        Ebene()
                    Else
                        utePLZ.Text = ""
                    End If
                End If

                uteORT.Text = ""
            End If
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim fehler As New Fehlermeldung(stack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shared change handler for the remaining text, numeric and option fields, including uneFIRMA
    ''' itself. It follows the same rule as the postal code: with a positive company number it
    ''' enters edit level, otherwise the change is reverted.
    ''' </summary>
    Private Sub RestlicheFelder_ValueChanged(sender As Object, e As EventArgs) Handles uteKUERZEL.ValueChanged,
        uteDMS_BEZEICHNUNG.ValueChanged, uteGLAEUBIGER_ID.ValueChanged, uteARCHIV_NAME.ValueChanged, uteBEZ1.ValueChanged, uneFIRMA.ValueChanged, uteBEZ2.ValueChanged, uteSTRASSE.ValueChanged, uteORT.ValueChanged, uteKBEZ.ValueChanged, uosRECHTSFORM.ValueChanged, uosKZ_FIBU.ValueChanged, uteUST_IDENT.ValueChanged, uneFA_BEBU.ValueChanged, uosKZ_BEBU.ValueChanged

        Try
            If KeineEvents OrElse dtGLFIRMA.Rows.Count = 0 Then
            Else
                If iBSEbene < 2 Then
                    If CLng(Me.uneFIRMA.Value) > 0 Then
                        iBSEbene = 2
                        Ebene()
                    Else
                        ' The revert depends on the control type of the sender. Text editors get
                        ' an empty string, and numeric, date, combo and option controls get
                        ' Nothing. A control of any other type keeps its input.
                        If TypeOf sender Is iBS.iBSuNumericEditor Then
                            Dim uneTemp As iBS.iBSuNumericEditor = DirectCast(sender, iBS.iBSuNumericEditor)
                            uneTemp.Value = Nothing
                        ElseIf TypeOf sender Is iBS.iBSuTextEditor Then
                            Dim uteTemp As iBS.iBSuTextEditor = DirectCast(sender, iBS.iBSuTextEditor)
                            uteTemp.Text = ""
                        ElseIf TypeOf sender Is iBS.iBSuDateTimeEditor Then
                            Dim udteTemp As iBS.iBSuDateTimeEditor = DirectCast(sender, iBS.iBSuDateTimeEditor)
                            udteTemp.Value = Nothing
                        ElseIf TypeOf sender Is iBS.iBSuCombo Then
                            Dim uCbo As iBS.iBSuCombo = DirectCast(sender, iBS.iBSuCombo)
                            uCbo.Value = Nothing
                        ElseIf TypeOf sender Is iBS.iBSuOptionSet Then
                            Dim uosTemp As iBS.iBSuOptionSet = DirectCast(sender, iBS.iBSuOptionSet)
                            uosTemp.Value = Nothing
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim fehler As New Fehlermeldung(stack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Check boxes follow the same rule; without a positive company number the box is set back to
    ''' unchecked.
    ''' </summary>
    Private Sub uchkFelder_CheckedChanged(sender As Object, e As EventArgs) Handles uchkARGE.CheckedChanged, uchkAUSSCHLUSS_ARCHIV.CheckedChanged
        Try
            If KeineEvents OrElse dtGLFIRMA.Rows.Count = 0 Then
            Else
                If iBSEbene < 2 Then
                    If CLng(Me.uneFIRMA.Value) > 0 Then
                        iBSEbene = 2
                        Ebene()
                    Else
                        ' The sender is converted implicitly, so this handler assumes it is only
                        ' wired to iBSuCheckEditor controls.
                        Dim ucTemp As iBS.iBSuCheckEditor = sender
                        ucTemp.Checked = False
                    End If
                End If
            End If
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim fehler As New Fehlermeldung(stack, ex, False, "")
        End Try
    End Sub

    Private Sub ucboLKZ_ValueChanged(sender As Object, e As EventArgs) Handles ucboLKZ.ValueChanged
        Try
            ' Unlike the other handlers, this one still works with no loaded company row when the
            ' form is in the new-entry variant. In that case a new record can pick its country
            ' before any row exists in dtGLFIRMA.
            If KeineEvents OrElse
                (dtGLFIRMA.Rows.Count = 0 AndAlso iBSVariante <> iBSEnumVariante.NeueingabeVariante) Then
            Else
                If iBSEbene < 2 Then
                    ' Here any non-empty company number is enough to enter edit level; no positive
                    ' number is required.
                    If uneFIRMA.Value IsNot Nothing AndAlso uneFIRMA.Value.ToString <> "" Then
                        iBSEbene = 2
                        Ebene()
                    Else
                        ucboLKZ.Value = Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim fehler As New Fehlermeldung(stack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Turns on the F2 key for the postal code and town fields when they get focus, except at
    ''' search level 99. Leaving either field always turns it off again.
    ''' </summary>
    Private Sub uteF2Felder_Enter(sender As Object, e As EventArgs) Handles utePLZ.Enter, uteORT.Enter
        If iBSEbene = 99 Then
        Else
            iBS_F2TasteEin("F2")
        End If
    End Sub

    Private Sub uteF2Felder_Leave(sender As Object, e As EventArgs) Handles utePLZ.Leave, uteORT.Leave
        iBS_F2TasteAus()
    End Sub

    Private Sub tsbLoeschen_Click(sender As Object, e As EventArgs) Handles tsbLoeschen.Click

    End Sub

    ''' <summary>
    ''' Help is opened by sending F1 to the form, as if the user had pressed the key.
    ''' </summary>
    Private Sub tsmiFZHilfe_Click(sender As Object, e As EventArgs) Handles tsmiFZHilfe.Click
        SendKeys.Send("{F1}")
    End Sub

    ''' <summary>
    ''' The menu entries trigger the matching toolbar buttons with PerformClick, so menu and toolbar
    ''' share one code path.
    ''' </summary>
    Private Sub tsmiDateiNeuerSatz_Click(sender As Object, e As EventArgs) Handles tsmiMaskeNeuerSatz.Click
        btnNeu.PerformClick()
    End Sub

    Private Sub tsmiMaskeSuchen_Click(sender As Object, e As EventArgs) Handles tsmiMaskeSuchen.Click
        tsbSuchen.PerformClick()
    End Sub

    Private Sub tsmiMaskeSpeichern_Click(sender As Object, e As EventArgs) Handles tsmiMaskeSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub

    Private Sub tsmiMaskeLoeschen_Click(sender As Object, e As EventArgs) Handles tsmiMaskeLoeschen.Click
        tsbLoeschen.PerformClick()
    End Sub

    ''' <summary>
    ''' Browsing the grid loads the activated company, but only at browse level or below and never
    ''' for the filter row. This keeps a record being edited at level 2 from being replaced.
    ''' </summary>
    Private Sub ugAnzeige_AfterRowActivate(sender As Object, e As EventArgs) Handles ugAnzeige.AfterRowActivate
        If iBSEbene > 1 OrElse
           ugAnzeige.ActiveRow.IsFilterRow Then Exit Sub
        Try
            ' ActiveRow is read before this Try block in the guard above, so the handler assumes
            ' that an active row exists whenever the event fires.
            LeseGLFIRMA(ugAnzeige.ActiveRow.Cells("FIRMA").Value)
            iBSEbene = 1
            Ebene()

        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim fehler As New Fehlermeldung(stack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' The row selector header button shows a filter-off icon. Pressing it creates a
    ''' Loesche_alle_Filter for the grid and cancels the column chooser, so the chooser itself never
    ''' opens.
    ''' </summary>
    Private Sub ugAnzeige_BeforeColumnChooserDisplayed(sender As Object, e As BeforeColumnChooserDisplayedEventArgs) Handles ugAnzeige.BeforeColumnChooserDisplayed
        Try
            Dim loeschen As New Loesche_alle_Filter(ugAnzeige)
            e.Cancel = True
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ugAnzeige_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout
        Dim i As Integer
        ' The grid is read-only: no adding, no deleting, whole-row click selection and cells set
        ' to NoEdit further down.
        With e.Layout
            .EmptyRowSettings.ShowEmptyRows = True
            .ScrollBounds = UltraWinGrid.ScrollBounds.ScrollToLastItem
            .UseFixedHeaders = True
            .AutoFitStyle = AutoFitStyle.None

            .Override.AllowRowFiltering = DefaultableBoolean.True
            .Override.RowFilterMode = RowFilterMode.AllRowsInBand
            .Override.HeaderClickAction = HeaderClickAction.SortSingle
            .Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.RowAppearance.BorderColor = Color.Silver
            .Override.AllowAddNew = AllowAddNew.No
            .Override.AllowDelete = DefaultableBoolean.False
            .Override.CellAppearance.TextVAlign = VAlign.Middle
            .Override.CellClickAction = CellClickAction.RowSelect
            .Override.RowSelectors = DefaultableBoolean.True
            .Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonAndExtender
            .Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

            .Override.HeaderStyle = HeaderStyle.Default
            .Override.SelectTypeCell = SelectType.Single
            .Override.SelectTypeCol = UltraWinGrid.SelectType.None
            .Override.SelectTypeRow = UltraWinGrid.SelectType.Single

            ' This second HeaderStyle assignment overrides the Default set above, so the headers
            ' end up Standard.
            .Override.HeaderStyle = HeaderStyle.Standard

            ' TextBoxen unter die Überschriftenzeile
            iBSuGrid_InitializeFilterRow(ugAnzeige)
            ' The second argument False means ascending, so companies are listed by number from
            ' lowest to highest.
            .Bands(0).SortedColumns.Add("FIRMA", False)

            .Bands(0).ScrollTipField = "KBEZ"

            For Each col As UltraGridColumn In .Bands(0).Columns
                col.CellActivation = Activation.NoEdit
                Select Case col.Key.ToLower
                    Case "firma"
                        col.Header.Caption = "Firma"
                        col.Width = 50
                        ' The format "000" pads the company number to three digits; for example,
                        ' company 7 appears as 007.
                        col.Format = "000"
                        col.CellAppearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.ToolTipText = "Firma"
                    Case "kbez"
                        col.Header.Caption = "Kurzbezeichnung"
                        col.Width = 150
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.ToolTipText = "Kurzbezeichnung"
                    Case "bez1"
                        col.Header.Caption = "Bezeichnung 1"
                        col.Width = 150
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.ToolTipText = "Bezeichnung 1"
                    Case "strasse"
                        col.Header.Caption = "Straße"
                        col.Width = 150
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.ToolTipText = "Straße"
                    Case "plz"
                        col.Header.Caption = "PLZ"
                        col.Width = 60
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.ToolTipText = "Postleitzahl"
                    Case "ort"
                        col.Header.Caption = "Ort"
                        col.Width = 150
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.ToolTipText = "Ort"
                    Case "kuerzel"
                        col.Header.Caption = "Firmenkürzel"
                        col.Width = 100
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.ToolTipText = "Firmenkürzel"
                    Case "glaeubiger_id"
                        col.Header.Caption = "Gläubiger-ID"
                        col.Width = 100
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.ToolTipText = "Gläubiger-Identifikationsnummer"
                    ' Any column not listed above is hidden and kept out of the column chooser.
                    ' BEZ2 has no case of its own, so it is hidden even though it gets a visible
                    ' position below.
                    Case Else
                        col.Hidden = True
                        col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Next col

            ' Fixes the left-to-right column order by counting i up from 0. Every one of these
            ' eight keys must exist in the grid's data source, or the lookup fails.
            i = 0
            e.Layout.Bands(0).Columns("FIRMA").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("KBEZ").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("BEZ1").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("BEZ2").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("STRASSE").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("PLZ").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("ORT").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("KUERZEL").Header.VisiblePosition = i : i += 1

            ' Layout laden / speichern
            If ugAnzeige.iBSLayoutVerwalten Then
                ugAnzeige.iBSLayoutLaden()
            End If

        End With

        ' Grid übersetzen
        iBSTranslateGrid(ugAnzeige)
    End Sub

    ''' <summary>
    ''' The country combo shows only the T_LKZ column, without headers, sorted ascending.
    ''' </summary>
    Private Sub ucboLKZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ucboLKZ.InitializeLayout
        Dim i As Integer = 0
        With e.Layout
            .ScrollBounds = ScrollBounds.ScrollToLastItem
            .AutoFitStyle = AutoFitStyle.ExtendLastColumn

            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.RowAppearance.BorderColor = Color.Silver

            .Bands(0).ColHeadersVisible = False
            .Bands(0).HeaderVisible = False

            .Override.HeaderStyle = HeaderStyle.Standard

            .Bands(0).SortedColumns.Add("T_LKZ", False)

            For Each col As UltraGridColumn In .Bands(0).Columns
                Select Case col.Key.ToUpper()
                    Case "T_LKZ"
                        ' The width is first set to 1 and then auto-resized to the visible rows,
                        ' so the column ends up exactly as wide as its content.
                        col.Width = 1
                        col.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left
                    Case Else
                        col.Hidden = True
                End Select
            Next
            e.Layout.Bands(0).Columns("T_LKZ").Header.VisiblePosition = i : i += 1
        End With
    End Sub

    ''' <summary>
    ''' Opens the print dialog modally and always closes and disposes it afterwards, even when it
    ''' throws.
    ''' </summary>
    Private Sub tsbDrucken_Click(sender As Object, e As EventArgs) Handles tsbDrucken.Click
        Dim LL As GLFIRMADRUCKEN = Nothing
        Try
            LL = New GLFIRMADRUCKEN
            LL.ShowDialog()
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim fehler As New Fehlermeldung(stack, ex, False, "")
        Finally
            If LL IsNot Nothing Then
                LL.Close()
                LL.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A right mouse button press sets LLDesignerAufrufen to True and a left press sets it to
    ''' False. In both cases the flag is set before the print click handler opens the dialog.
    ''' </summary>
    Private Sub tsbDrucken_MouseDown(sender As Object, e As MouseEventArgs) Handles tsbDrucken.MouseDown
        Select Case e.Button
            Case System.Windows.Forms.MouseButtons.Right
                LLDesignerAufrufen = True
                tsbDrucken.PerformClick()
            Case System.Windows.Forms.MouseButtons.Left
                LLDesignerAufrufen = False
                tsbDrucken.PerformClick()
        End Select

    End Sub
#End Region
End Class
