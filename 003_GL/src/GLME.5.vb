' Manages the deletion of a unit of measure (ME) and drives the overview grid udgAnzeige and the
' synonym grid. The delete button checks that the assignment and synonym grids are empty and asks
' three confirmation questions. It then loads the matching GLMEZO rows through
' lese_GLMEZO_Loeschen and deletes them together with the GLME row in one transaction on
' cnnPGMDBIBS. After the commit it removes the entry from dvHIME and reactivates a neighbouring
' grid row. The level field iBSEbene gates reloading on row activation. udgAnzSortColum_Str
' carries the user's sort column from AfterSortChange into InitializeLayout, and the menu items
' only forward to toolbar buttons.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.Misc
Imports CYLARIA.ENTW.iBS

Partial Public Class GLME
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region " Windows Form Designer Beispiel generierter Code "


    ' Dataview 

#End Region

    ''' <summary>
    ''' Deletion runs in this order: blocking checks, two safety questions, the final question, then
    ''' the GLMEZO and GLME deletes in one transaction, then cleanup of dvHIME and reselection of a
    ''' grid row.
    ''' </summary>
    Private Sub tsbLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLoeschen.Click

        ' Any exception not caught by the inner blocks is passed to Fehlermeldung with the current
        ' stack trace and is not rethrown.
        Try
            ' The blocking checks only count the rows currently loaded in udgMEZO and udgSynonym;
            ' either count being above zero stops the deletion before any question is asked.
            If udgMEZO.Rows.Count > 0 Then
                MessageBox.Show("Für die Mengeneinheit sind Zuordnungen vorhanden ! Mengeneinheit kann nicht gelöscht werden !", "Achtung !", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If udgSynonym.Rows.Count > 0 Then
                MessageBox.Show("Für die Mengeneinheit sind Synonyme vorhanden ! Mengeneinheit kann nicht gelöscht werden !", "Achtung !", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Dim dlgmld As DialogResult
            ' Both safety questions use No (Button2) as the default button, so pressing Enter
            ' cancels; any answer other than Yes leaves the method.
            dlgmld = MessageBox.Show("Sind Sie ganz sicher, dass auf die Mengeneinheit < " + GLModule.iBSStr(uteME.Value) + " > nicht in einer Anwendung (FIBU, BEBU ,Bauauftragssrechnung, Nebenbetriebe, .... ) verwiesen wird ? ", "Achtung !", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If dlgmld = DialogResult.Yes Then
                dlgmld = MessageBox.Show("Sie sind wirklich ganz sicher, dass die Mengeneinheit < " + GLModule.iBSStr(uteME.Value) + " > nicht verwendet wird ? ", "Achtung !", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If dlgmld = DialogResult.Yes Then
                    ' weiter
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If


            ' Gibt es aktiven Zeile
            If udgAnzeige.ActiveRow Is Nothing Then Exit Sub

            ' Zeile ermitteln 
            Dim row As UltraGridRow = udgAnzeige.ActiveRow
            ' aktiver Zeilenindex in der Listanzeige ermitteln
            Dim icounter As Integer = udgAnzeige.ActiveRow.Index

            ' This is the last question; on Yes, icounter is reread from the row captured above so
            ' reselection starts from the deleted row's position.
            dlgmld = MessageBox.Show("Soll die Mengeneinheit < " + GLModule.iBSStr(uteME.Value) + " > wirklich gelöscht werden ?", "Achtung !", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If dlgmld = DialogResult.Yes Then
                icounter = row.Index

                ' The new table is only a placeholder, because lese_GLMEZO_Loeschen replaces it
                ' ByRef with its own filled table.
                Dim dtGLMEZO As New DataTable
                lese_GLMEZO_Loeschen(dtGLMEZO, GLModule.iBSStr(uteME.Value))
                ' Alle Datenzeilen in DataTable als gelöscht markieren
                For Each zeile As DataRow In dtGLMEZO.Rows
                    ' Marking the rows as Deleted makes the adapter's Update issue one DELETE per
                    ' row; an empty table leads to no command at all.
                    zeile.Delete()
                Next


                ' Transaktionsobjekt generieren und Transaktion starten
                Try
                    ' The transaction is started here and is shared by both adapters, so the
                    ' GLMEZO deletions and the GLME deletion commit or roll back together. The
                    ' form-level daGLMEZO is used, not the local adapter from
                    ' lese_GLMEZO_Loeschen, which only reads.
                    transPGM = cnnPGMDBIBS.BeginTransaction
                    daGLMEZO.DeleteCommand.Transaction = transPGM
                    daGLMEZO.Update(dtGLMEZO)
                Catch ex As Exception
                    ' If the assignments cannot be removed, nothing has been committed; the
                    ' rollback also leaves dtGLME untouched because its row is not yet marked.
                    MessageBox.Show("Die anhängigen Zuordnungen können nicht gelöscht werden [" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
                    transPGM.Rollback()
                    Exit Sub
                End Try

                ' Kommando DeleteCommand zuweisen und Satz löschen !
                daGLME.DeleteCommand.Transaction = transPGM
                ' Datenzeile als gelöscht markieren
                dtGLME.Rows(0).Delete()

                Try
                    ' The commit happens only after both updates succeed; a failure in the GLME
                    ' update rolls back the already executed GLMEZO deletes as well.
                    daGLME.Update(dtGLME)
                    transPGM.Commit()


                    ' HIME löschen
                    For i As Integer = 0 To dvHIME.Count - 1
                        ' Vergleichen
                        If GLModule.iBSStr(dvHIME.Item(i).Item("ME")) = GLModule.iBSStr(row.Cells("ME").Value) Then
                            ' Wenn gleich dann löschen
                            dvHIME.Item(i).Delete()
                            Exit For
                        End If
                    Next

                Catch ex As Exception
                    ' Errors from the GLME update or from the commit land here and end the method
                    ' without reselecting a row.
                    MessageBox.Show("Satz kann nicht gelöscht werden [" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
                    transPGM.Rollback()
                    Exit Sub
                End Try

            Else
                ' Gleicher Zeilen-Index
                icounter = udgAnzeige.ActiveRow.Index
            End If
            ' Ebene 1
            iBSEbene = 1

            ' Resetting to level 1 before reselection means the row activations below reload the
            ' mask through ugAnzeige_AfterRowActivate.
            Ebene()

            ' Reselection example: with 4 rows, deleting the row at index 3 leaves 3 rows;
            ' icounter = 3 equals the count, so row 2 is activated. Deleting index 1 of 5
            ' activates index 1, the row that moved up. Index 0 with dvHIME still filled activates
            ' the new first row.
            If icounter > 0 And udgAnzeige.Rows.Count = icounter Then
                udgAnzeige.Rows(icounter - 1).Activated = True
            ElseIf icounter > 0 Then
                udgAnzeige.Rows(icounter).Activated = True
            ElseIf icounter = 0 And dvHIME.Count > 0 Then
                udgAnzeige.Rows(icounter).Activated = True
            Else
                ' Reached when the first row was deleted and no entries remain; the mask is then
                ' loaded with an empty key.
                LeseGLME("")
            End If
            ' Focus setzen 
            uteME.Focus()

        Catch ex As Exception
            Dim st As New StackTrace
            Dim msg As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Fills a new table with every GLMEZO row of FIRMA 0 in which the unit is either source or
    ''' target, so conversions in both directions are found. Errors are reported and not rethrown,
    ''' so the caller continues with whatever table ue_dtGLMEZO then references.
    ''' </summary>
    Private Sub lese_GLMEZO_Loeschen(ByRef ue_dtGLMEZO As System.Data.DataTable, ByVal ue_ME As String)
        Dim DBCOM As New Odbc.OdbcCommand
        Try
            DBCOM.Connection = cnnPGMDBIBS
            ' The two ODBC placeholders are bound by position, so the order of the Parameters.Add
            ' calls matters; the parameter names are not used for matching.
            DBCOM.CommandText = "SELECT *  FROM GLMEZO WHERE FIRMA = 0 AND (QUELL_ME = ? OR ZIEL_ME = ?) "
            ' Parameter hinzufügen 
            DBCOM.Parameters.Add("QUELL_ME", OdbcType.Char).Value = ue_ME
            ' The same unit value is bound twice, once for each side of the OR condition.
            DBCOM.Parameters.Add("ZIEL_ME", OdbcType.Char).Value = ue_ME

            DBCOM.CommandType = CommandType.Text

            ' This local adapter is only for reading and shadows the form's daGLMEZO; the delete
            ' in tsbLoeschen_Click goes through the form's adapter.
            Dim daGLMEZO As New Odbc.OdbcDataAdapter
            daGLMEZO.SelectCommand = DBCOM

            ue_dtGLMEZO = New DataTable
            daGLMEZO.Fill(ue_dtGLMEZO)

        Catch ex As Exception
            Dim st As New StackTrace
            Dim msg As New Fehlermeldung(st, ex, False, "")
        Finally
            ' The command is disposed in every case, also after a failed Fill.
            If DBCOM IsNot Nothing Then DBCOM.Dispose()
        End Try
    End Sub
#Region "Menüsteuerung"
    Private Sub tsmiFZHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFZHilfe.Click
        ' Help is opened by sending the F1 key to the form rather than by calling a help method
        ' directly.
        SendKeys.Send("{F1}")
    End Sub

    Private Sub tsmiDateiNeuerSatz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeNeuerSatz.Click
        ' The menu items from here on only call PerformClick on the matching toolbar button, so
        ' each action's logic stays in that button's handler.
        btnNeu.PerformClick()
    End Sub

    Private Sub tsmiMaskeSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeSuchen.Click
        tsbSuchen.PerformClick()
    End Sub

    Private Sub tsmiMaskeSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub

    Private Sub tsmiMaskeLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeLoeschen.Click
        tsbLoeschen.PerformClick()
    End Sub
#End Region

#Region "Verwaltung der Listanzeige udgAnzeige (Übersicht)"

    ''' <summary>
    ''' Loads the clicked unit into the mask only at level 1 or below, so navigating the grid does
    ''' not reload at a higher level. Activating the filter row is ignored.
    ''' </summary>
    Private Sub ugAnzeige_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles udgAnzeige.AfterRowActivate
        Try
            If iBSEbene > 1 Then Exit Sub
            If udgAnzeige.ActiveRow.IsFilterRow Then Exit Sub

            ' The ME value is trimmed at the end before the lookup, because the cell may carry
            ' trailing blanks.
            LeseGLME(GLModule.iBSStr(udgAnzeige.ActiveRow.Cells("ME").Value).TrimEnd)

            iBSEbene = 1
            Ebene()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim msg As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' The column chooser button in the row selector header (set in InitializeLayout with the
    ''' filter_aus image) is repurposed: it clears all row filters, and the chooser itself is
    ''' cancelled.
    ''' </summary>
    Private Sub ugAnzeige_BeforeColumnChooserDisplayed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeColumnChooserDisplayedEventArgs) Handles udgAnzeige.BeforeColumnChooserDisplayed
        Try
            ' Alle Filterzeilen löschen
            Dim Loesche_Filter As New Loesche_alle_Filter(udgAnzeige)
            ' Spaltenanzeige abbrechen
            e.Cancel = True
        Catch ex As Exception
            Dim st As New StackTrace
            Dim msg As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub udgAnzeige_AfterSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles udgAnzeige.AfterSortChange
        ' Only the first sorted column's key is stored; InitializeLayout adds it back as an
        ' ascending sort when the grid layout is built again.
        udgAnzSortColum_Str = GLModule.iBSStr(e.Band.SortedColumns(0).Key)
    End Sub

#Region "Initialisierung des Grids"
    ''' <summary>
    ''' Shared by udgAnzeige and udgSynonym. The grid name, compared without case, decides the
    ''' branch: the synonym grid shows only ME and TEXT, has no row selectors and skips the value
    ''' lists, layout loading and translation.
    ''' </summary>
    Private Sub ugAnzeige_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles udgAnzeige.InitializeLayout, udgSynonym.InitializeLayout
        Try
            ' Both grids must be iBSuGrid instances; any other control makes this cast throw,
            ' which the Catch reports.
            Dim UltraGrid As CYLARIA.ENTW.iBS.iBSuGrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)
            Dim ub_udgAnzeige As Boolean = True
            If UltraGrid.Name.ToUpper() <> "udgAnzeige".ToUpper Then
                ub_udgAnzeige = False
            End If

            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = UltraGrid.DisplayLayout.Bands(0)

            ' Leere Zeilen im Grid anzeigen
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            ' Scroll-Eigenschaft im UltraGrid
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            e.Layout.UseFixedHeaders = True

            ' Spaltenbreiten automatisch anpassen
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

            ' Filterzeile soll angezeigt werden
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True

            ' Filtering applies to all rows of the band, and a header click sorts by that single
            ' column, which in turn triggers udgAnzeige_AfterSortChange.
            e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = HeaderClickAction.SortSingle
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

            ' Rahmenfarbe setzen
            e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver

            ' Möchte der Anwender neue Datensätze hinzufügen? 
            e.Layout.Override.AllowAddNew = AllowAddNew.No
            ' Neither adding nor deleting rows is allowed in the grid; deletion only goes through
            ' tsbLoeschen_Click.
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False


            ' Vertikale Ausrichtung der Zellen mittig
            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle

            ' Klick auf die Cell bearbeitet die Cell und markiert den Text
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText

            ' Anzeige Gridsteuerelement "Row Header"
            If ub_udgAnzeige = True Then
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
            Else
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            End If

            'Workaround, da mehrere FIbugrids in einer Form (winGridAllg mit Datenbind. ansonsten nicht funktioniert
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default

            ' Select Cell aktivieren
            ' und nur diese Cell aktivieren
            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single

            ' This replaces the Default header style set above; Standard is the value that stays
            ' in effect.
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
            iBSuGrid_InitializeFilterRow(UltraGrid)     'Filterzeile übernehmen

            ' Restores the stored sort column in ascending order.
            band.SortedColumns.Add(udgAnzSortColum_Str, False)


            ' Tip in der Listbox anzeigen
            ' Nicht bei mehrspaltigen Listboxen
            band.ScrollTipField = "TEXT"


            ' alle Spalten formatieren
            For Each column As UltraGridColumn In band.Columns

                ' Every cell is disabled, so the grids only display data and rows are picked by
                ' activation, never edited in place.
                column.CellActivation = Activation.Disabled

                ' Column keys are compared in lower case; the VisiblePosition block below uses the
                ' upper-case keys, which the band must contain.
                Select Case column.Key.ToLower()
                    Case "me"
                        column.Header.Caption = "Text"
                        column.Width = 70
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        column.Header.ToolTipText = "Mengeneinheit"

                    Case "kz_me"
                        If ub_udgAnzeige = True Then
                            column.Header.Caption = "Nr."
                            column.Width = 50
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.ToolTipText = "Nummer"
                            column.Format = "###"
                        Else
                            column.Hidden = True
                        End If

                    Case "text"
                        column.Header.Caption = "Bezeichnung"
                        column.Width = 150
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.Header.ToolTipText = "Bezeichnung"

                    Case "art"
                        If ub_udgAnzeige = True Then
                            column.Header.Caption = "Art der Mengeneinheit"
                            column.Width = 150
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.Header.ToolTipText = "Art der Mengeneinheit"
                        Else
                            column.Hidden = True
                        End If

                    Case "grund_me"
                        If ub_udgAnzeige = True Then
                            column.Header.Caption = "entspricht"
                            column.Width = 70
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.ToolTipText = "Grund Mengeneinheit"
                        Else
                            column.Hidden = True
                        End If

                    Case "kategorie"
                        If ub_udgAnzeige = True Then
                            column.Header.Caption = "Kategorie"
                            column.Width = 150
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            column.Header.ToolTipText = "Kategorie"
                        Else
                            column.Hidden = True
                        End If

                    Case "kalk_nk"
                        If ub_udgAnzeige = True Then
                            column.Header.Caption = "NK"
                            column.Width = 50
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.ToolTipText = "Nachkommastellen"
                            column.Format = "#"

                        Else
                            column.Hidden = True
                        End If

                    Case "kalk_ae"
                        If ub_udgAnzeige = True Then
                            column.Header.Caption = "AE"
                            column.Width = 50
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.ToolTipText = "Anzahl Eingaben"
                            column.Format = "#"

                        Else
                            column.Hidden = True
                        End If

                    Case "kalk_me"
                        If ub_udgAnzeige = True Then
                            column.Header.Caption = "POS-ME"
                            column.Width = 60
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.ToolTipText = "Menge nur für Positionen"
                        Else
                            column.Hidden = True
                        End If


                    Case Else
                        ' Any column not listed above is hidden and also left out of the column
                        ' chooser.
                        column.Hidden = True
                        column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select

            Next

            ' Spaltenreihenfolge
            Dim spal As Integer = 0

            ' The resulting order for udgAnzeige is ME 0, KZ_ME 1, TEXT 2, ART 3, GRUND_ME 4,
            ' KATEGORIE 5, KALK_NK 6, KALK_AE 7, KALK_ME 8; the synonym grid gets only ME 0 and
            ' TEXT 1.
            band.Columns("ME").Header.VisiblePosition = spal
            spal = spal + 1
            If ub_udgAnzeige = True Then
                band.Columns("KZ_ME").Header.VisiblePosition = spal
                spal = spal + 1
            End If
            band.Columns("TEXT").Header.VisiblePosition = spal
            spal = spal + 1
            If ub_udgAnzeige = True Then
                band.Columns("ART").Header.VisiblePosition = spal
                spal = spal + 1
                band.Columns("GRUND_ME").Header.VisiblePosition = spal
                spal = spal + 1
                band.Columns("KATEGORIE").Header.VisiblePosition = spal
                spal = spal + 1
                band.Columns("KALK_NK").Header.VisiblePosition = spal
                spal = spal + 1
                band.Columns("KALK_AE").Header.VisiblePosition = spal
                spal = spal + 1
                band.Columns("KALK_ME").Header.VisiblePosition = spal
                spal = spal + 1
            End If


            If ub_udgAnzeige = True Then

                ' ValueList definieren
                Dim vlArt As New ValueList
                ' The grid shows the display texts while the cells keep the stored one-letter
                ' codes L, G and S.
                vlArt.ValueListItems.Add("L", "Liefer-ME")
                vlArt.ValueListItems.Add("G", "Grund-ME")
                vlArt.ValueListItems.Add("S", "Synonym")
                band.Columns("ART").ValueList = vlArt
                band.Columns("ART").Style = ColumnStyle.DropDownList

                ' ValueList definieren
                Dim vlKategorie As New ValueList
                Dim rowkat As UltraGridRow
                Dim i As Integer
                ' Category entries are copied from the rows of ucboKATEGORIE at the moment the
                ' layout is built; categories loaded into the combo later do not appear until the
                ' layout is initialized again.
                For i = 0 To (ucboKATEGORIE.Rows.Count - 1)
                    rowkat = ucboKATEGORIE.Rows(i)
                    vlKategorie.ValueListItems.Add(GLModule.iBSStr(rowkat.Cells("KATEGORIE").Value), GLModule.iBSStr(rowkat.Cells("BEZ").Value))

                Next
                band.Columns("KATEGORIE").ValueList = vlKategorie
                band.Columns("KATEGORIE").Style = ColumnStyle.DropDownList

                ' ValueList definieren
                Dim VLJaNein As New ValueList
                ' KALK_ME stores T or F and is shown as Ja or Nein.
                VLJaNein.ValueListItems.Add("T", "Ja")
                VLJaNein.ValueListItems.Add("F", "Nein")
                band.Columns("KALK_ME").ValueList = VLJaNein
                band.Columns("KALK_ME").Style = ColumnStyle.DropDownList

                ' A saved layout is loaded only after the default formatting above, and only when
                ' the grid has layout management switched on.
                If UltraGrid.iBSLayoutVerwalten Then
                    UltraGrid.iBSLayoutLaden()
                End If

                ' Grid überstetzen 
                iBSTranslateGrid(UltraGrid)

            End If


        Catch ex As Exception
            Dim st As New StackTrace
            Dim msg As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub
#End Region

#End Region

End Class
