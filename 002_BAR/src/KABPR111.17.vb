' Sets up and handles the KABPR111 form's grids and menu items. SAANZ shows only its ART column as
' image cells. Activating a cell reads the row's hidden S1 value: "QUICKY" opens the QUICKY dialog
' modally, and any other value goes to L_AUFRUF. DD_ART is a one-column dropdown grid for choosing
' the offer type. SAANZ rows can be reordered by dragging, and the height a user gives row 0 is
' kept in SAANZ_ZH, which the SAANZ layout handler applies as the default row height. Every
' message uses the same steps: ASKText is filled with T0–T5 text slots and B0–B5 button slots,
' DollarStatus is set to 0, BAR_Subs.ASK runs, and the caller then reads DollarStatus.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Globale Variablen"

    ''' <summary>
    ''' Background colour for the ART cells of SAANZ, copied into the cell appearance each time
    ''' SAANZ_InitializeLayout runs, so a later change shows only after the layout is initialised
    ''' again.
    ''' </summary>
    Dim SAANZ_BC As Color

#End Region


    ''' <summary>
    ''' Lays out the DD_ART dropdown as a single visible ART column and hides every other column, so
    ''' the data source can carry extra columns without showing them.
    ''' </summary>
    Private Sub DD_ART_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DD_ART.InitializeLayout

        Try

            ' All columns go into the one group T1 with LevelCount 1, which gives a single line of
            ' cells; the group headers, column headers and group-by box are all hidden.
            Dim band As UltraGridBand = e.Layout.Bands(0)
            band.LevelCount = 1
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            band.ColHeadersVisible = False

            ' ExtendLastColumn stretches the only visible column to the grid width, and empty rows
            ' fill the space below the data.
            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            DD_ART.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_ART.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Dim columnes As ColumnEnumerator = band.Columns.GetEnumerator()
            While columnes.MoveNext()
                Dim column As UltraGridColumn
                column = columnes.Current

                column.CellActivation = Activation.AllowEdit
                column.Group = band.Groups("T1")
                ' Keys are compared in lower case, so the match for the ART column does not depend
                ' on how its key is capitalised.
                Select Case column.Key.ToLower
                    Case "art"
                        column.Header.Caption = "Wählen Sie die Angebotsart"
                        column.Header.ToolTipText = "Art: Angebot, Nebenangebot, Bietergemeinschaft..."
                        column.Width = 140

                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        column.CellAppearance.ForeColor = OZANZ_FARBE_V
                        column.CellAppearance.BackColor = OZANZ_FARBE_H

                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0

                    Case Else
                        column.Hidden = True

                End Select

            End While

            Dim i As Integer = 0
            ' VisiblePosition 0 puts ART first; if the band has no ART column, this lookup throws
            ' and the error goes to the catch below.
            e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = i : i = i + 1

            Dim bIstGesperrt As Boolean = False
            Dim GesperrtFC As Color = Color.Red

            Dim iRowZ As UltraGridRow

            For Each iRowZ In DD_ART.Rows
                If bIstGesperrt Then
                    iRowZ.Cells("TYP").Appearance.ForeColor = GesperrtFC
                End If

            Next


        Catch ex As System.Exception
            ' The stack trace, built with file information, and the exception are passed to
            ' GL.Fehlermeldung; the layout stays as far as it got before the error.
            Dim ST As New System.Diagnostics.StackTrace(True)
            Dim STF As System.Diagnostics.StackFrame = ST.GetFrame(0)

            Dim FM As New GL.Fehlermeldung(ST, ex, True)
        End Try


    End Sub

    ''' <summary>
    ''' Makes sure KAVOR holds a BARSTART record for the current user: it reads that user's rows
    ''' and, if there are none, inserts one with DRVOR set to "Programmstart".
    ''' </summary>
    Private Sub L_ANMELDEN()

        ' Tabelle mit der Anmeldung des Benutzers updaten
        Dim cmdKAVOR As OdbcCommand
        cmdKAVOR = New OdbcCommand

        cmdKAVOR.Parameters.Clear()
        Try

            cmdKAVOR.Connection = cnnPGMKAIBS
            ' ODBC parameters are positional "?" markers, so they must be added in the order
            ' PROGRAMM, then BENUTZER, to match the SQL.
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BARSTART"
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR
            ' Clearing dtKAVOR first keeps rows from an earlier call out of the table.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cbKAVOR As OdbcCommandBuilder
            ' The command builder derives the insert, update and delete statements from the select
            ' command assigned just above, so SelectCommand must be set before this point; True
            ' names the parameters after the columns.
            cbKAVOR = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim iZeilen As Integer
            ' Fill returns the number of rows it added or refreshed, so zero means the user has no
            ' BARSTART record yet.
            iZeilen = daKAVOR.Fill(dtKAVOR)

            If iZeilen = 0 Then
                ' The new row gets only these three columns; Update sends it to the database as an
                ' INSERT through the generated insert command.
                Dim iRow As DataRow = dtKAVOR.NewRow

                iRow("DRVOR") = "Programmstart"
                iRow("PROGRAMM") = "BARSTART"
                iRow("BENUTZER") = AppVar.BENUTZER

                dtKAVOR.Rows.Add(iRow)
                daKAVOR.Update(dtKAVOR)

            End If

        Catch ex As Exception

            ' Any failure while reading or inserting shows a message naming the user, with "OK" in
            ' B0 as its only button.
            ASKText = ""
            GL.UFModule.PutItemID(ASKText, "T0", "Fehler beim Anmelden des Benutzer's: " & AppVar.BENUTZER)
            GL.UFModule.PutItemID(ASKText, "T1", "")
            GL.UFModule.PutItemID(ASKText, "T2", "")
            GL.UFModule.PutItemID(ASKText, "T3", "")
            GL.UFModule.PutItemID(ASKText, "T4", "")
            GL.UFModule.PutItemID(ASKText, "T5", "")
            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            GL.UFModule.PutItemID(ASKText, "B1", "")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")
            GL.UFModule.PutItemID(ASKText, "BI", "I")
            ' DollarStatus is set to 0 before ASK, as everywhere in this form, so any value it
            ' holds afterwards comes from the dialog.
            DollarStatus = 0
            BAR_Subs.ASK()


        Finally
        End Try

    End Sub

#Region "Menüabfragen"
    'Anmerkung:
    'Die Menü-Abfragen liegen direkt im Sub, zu dem sie gehören.
    'In diesem Abschnitt stehen nur nicht zurodbare Menü-Abfragen.


    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click

        'Für die Änderung wird keine Bestätigung mehr erfoderlich sein:
        If tsm_SW.Checked Then
            ' The notice that export will be black and white appears only while the item is
            ' checked.
            ASKText = ""
            GL.UFModule.PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß.")
            GL.UFModule.PutItemID(ASKText, "T1", "")
            GL.UFModule.PutItemID(ASKText, "T2", "")
            GL.UFModule.PutItemID(ASKText, "T3", "")
            GL.UFModule.PutItemID(ASKText, "T4", "")
            GL.UFModule.PutItemID(ASKText, "T5", "")
            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            GL.UFModule.PutItemID(ASKText, "B1", "")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")
            GL.UFModule.PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            BAR_Subs.ASK()
        End If

        ' Opens the options dropdown again after the click, so the user can set more options
        ' without reopening the menu.
        tsm_OPTIONEN.ShowDropDown()

    End Sub


    'Ende Menüabfragen:
#End Region

    'An Stelle von Click können auch MouseEnter und MouseHover stehen.

    Private Sub _MouseHover(sender As Object, e As EventArgs) Handles SAANZ.MouseHover
    End Sub

    Private Sub SAANZ_MouseLeave(sender As Object, e As EventArgs) Handles SAANZ.MouseLeave
    End Sub

    ''' <summary>
    ''' Saves the height the user drags row 0 to in SAANZ_ZH, which SAANZ_InitializeLayout uses as
    ''' DefaultRowHeight; nothing is saved while StartMerker is set.
    ''' </summary>
    Private Sub SAANZ_AfterRowResize(sender As Object, e As RowEventArgs) Handles SAANZ.AfterRowResize
        If StartMerker Then Exit Sub
        SAANZ_ZH = GL.GLModule.iBSInt(SAANZ.Rows(0).Height)
    End Sub
    ''' <summary>
    ''' Runs the action of the activated SAANZ cell, chosen by the hidden S1 value of the active
    ''' row, after playing the favourite sound.
    ''' </summary>
    Private Sub SAANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles SAANZ.AfterCellActivate

        ' Wenn eine Zelle aktiviert wird, wird die zugehörige Funktion angesteuert 

        KASOUT.SOUND(BAR.BAR_Global.TonProgrammFavorit, 0)

        ' "QUICKY" is handled inside this form and ends with Exit Sub; every other S1 value is
        ' passed to L_AUFRUF below.
        If SAANZ.ActiveRow.Cells("S1").Value = "QUICKY" Then
            ' With tsm_Programmauswahl checked, the user is first offered the choice of deleting
            ' their QUICKY record in KAVOR; B0 is "Nein" and B1 is "Ja (Löschen)".
            If tsm_Programmauswahl.Checked Then
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(ASKText, "T0", "Das Programm 'QUICKY' wird jetzt aktiv!")
                GL.UFModule.PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
                GL.UFModule.PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
                GL.UFModule.PutItemID(ASKText, "T3", "")
                GL.UFModule.PutItemID(ASKText, "T4", "")
                GL.UFModule.PutItemID(ASKText, "T5", "")
                GL.UFModule.PutItemID(ASKText, "B0", "Nein")
                GL.UFModule.PutItemID(ASKText, "B1", "Ja (Löschen)")
                GL.UFModule.PutItemID(ASKText, "B2", "")
                GL.UFModule.PutItemID(ASKText, "B3", "")
                GL.UFModule.PutItemID(ASKText, "B4", "")
                GL.UFModule.PutItemID(ASKText, "B5", "")
                GL.UFModule.PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                BAR_Subs.ASK()
                ' The delete runs only when ASK leaves DollarStatus at 2; any other value keeps
                ' the record.
                If DollarStatus = 2 Then

                    ' Wenn die Anzeige korrekt ist, werden die Vorgabewerte gelöscht
                    Dim cmdKAVORDEL As OdbcCommand
                    cmdKAVORDEL = New OdbcCommand

                    Try

                        cmdKAVORDEL.Connection = cnnPGMKAIBS
                        cmdKAVORDEL.Parameters.Clear()
                        ' The parameters follow the order of the "?" markers, BENUTZER and then
                        ' PROGRAMM; a failed delete is reported but does not stop QUICKY from
                        ' opening.
                        cmdKAVORDEL.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        cmdKAVORDEL.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        cmdKAVORDEL.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "QUICKY"
                        cmdKAVORDEL.CommandType = CommandType.Text
                        cmdKAVORDEL.ExecuteNonQuery()

                    Catch ex As Exception
                        Dim ST As New System.Diagnostics.StackTrace(True)
                        Dim FM As New GL.Fehlermeldung(ST, ex, True)
                    Finally
                        ' Disposing in Finally releases the command whether the delete succeeded
                        ' or threw.
                        cmdKAVORDEL.Dispose()
                    End Try

                End If

            End If

            ' QUICKY receives this form's name and a two-line label and is shown modally; this
            ' form is disabled meanwhile and re-enabled in Finally, even when ShowDialog throws
            ' and the handler exits.
            Dim MyForm As New QUICKY

            MyForm.QUICKY_NAM = Me.Name
            MyForm.QUICKY_BEZ = "111" & vbCrLf & "Projektverwaltung"
            MyForm.ShowInTaskbar = False
            ' DollarStatus is set to 0 before the dialog, so a 99 afterwards was set while QUICKY
            ' was open; that value is reset and makes L_HOLE_PF run.
            DollarStatus = 0
            Try
                Me.Enabled = False
                MyForm.AutoScroll = True
                MyForm.Dock = SPLITTER_HLI.Dock
                MyForm.ShowInTaskbar = False ' Windows-Taskleisteneinträge sind nicht möglich!
                MyForm.ShowDialog()
                MyForm.Dispose()
            Catch ex As System.Exception
                Dim ST As New System.Diagnostics.StackTrace(True)
                Dim STF As System.Diagnostics.StackFrame = ST.GetFrame(0)
                Dim FM As New GL.Fehlermeldung(ST, ex, True)
                Exit Sub
            Finally
                Me.Enabled = True
            End Try

            If DollarStatus = 99 Then
                DollarStatus = 0
                L_HOLE_PF()
            End If

            ' A non-empty FolgeProgramm runs L_AUFRUF_QUICKY first; either way, focus returns to
            ' H_NUMMER.
            If FolgeProgramm = "" Then
                H_NUMMER.Focus()
            Else
                L_AUFRUF_QUICKY()
                H_NUMMER.Focus()
            End If
            Exit Sub
        End If

        ' Any exception from L_AUFRUF is shown as a single message saying that the requested data
        ' kind does not exist.
        Try
            L_AUFRUF(SAANZ.ActiveRow.Cells("S1").Value)
        Catch ex As Exception
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(ASKText, "T0", "Die gewünschte Datenart ist nicht vorhanden!")
            GL.UFModule.PutItemID(ASKText, "T1", "")
            GL.UFModule.PutItemID(ASKText, "T2", "")
            GL.UFModule.PutItemID(ASKText, "T3", "")
            GL.UFModule.PutItemID(ASKText, "T4", "")
            GL.UFModule.PutItemID(ASKText, "T5", "")
            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            GL.UFModule.PutItemID(ASKText, "B1", "")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")
            GL.UFModule.PutItemID(ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
        End Try

        Try
            ' Deactivating the row lets a later click on the same cell activate it again and run
            ' its action; errors such as having no active row are ignored.
            SAANZ.ActiveRow.Activated = False

        Catch ex As Exception


        End Try

    End Sub

    Private Sub SAANZ_MouseMove(sender As Object, e As MouseEventArgs) Handles SAANZ.MouseMove

        ' The status hint depends on B_NEU: when it is hidden, projects are shown or created only
        ' by entering a number; when it is visible, the '+' button is offered as well.
        If B_NEU.Visible = False Then
            iBS_SetStatusText("Neuanlage oder Anzeige eines Projektes: Projektkennung [=Nummer] eingeben und mit Enter auslösen.")
            Refresh()
        Else
            iBS_SetStatusText("Automatische Neuanlage eines Projektes: Schaltfläche '+'. Alternativ: Anzeigen|Neuanlage eines Projektes: Projektkennung [=Nummer] eingeben und dann mit Enter auslösen.")
            Refresh()
        End If

    End Sub

    Private Sub SAANZ_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles SAANZ.MouseDown
        Select Case e.Button

            'RechterMaustaste -> Wechseln in den EditMode
            Case System.Windows.Forms.MouseButtons.Right

                ' A right click performs the grid's ActivateCell action with Shift and Ctrl
                ' treated as not pressed, which can lead to SAANZ_AfterCellActivate; the left
                ' button needs nothing here.
                SAANZ.PerformAction(UltraGridAction.ActivateCell, False, False)

            Case System.Windows.Forms.MouseButtons.Left

        End Select

    End Sub

    ''' <summary>
    ''' When the pointer enters the grid, any active row is deactivated so the next click activates
    ''' a cell and runs its action; the empty Catch absorbs the error when no row is active.
    ''' </summary>
    Private Sub SAANZ_MouseEnter(sender As Object, e As EventArgs) Handles SAANZ.MouseEnter

        Dim row As UltraGridRow
        For Each row In SAANZ.Rows
            Try
                If SAANZ.ActiveRow.Activated Then SAANZ.ActiveRow.Activated = False
            Catch
            End Try
        Next row


    End Sub

#Region "Draggable Grid"
    'MOVE
    Private Sub SAANZ_SelectionDrag(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles SAANZ.SelectionDrag
        'Start the drag/drop operation.
        SAANZ.DoDragDrop(SAANZ.Selected.Rows, DragDropEffects.Move)
    End Sub
    ''' <summary>
    ''' Only a move is allowed, and the grid scrolls one line when the pointer is within 20 pixels
    ''' of an edge; with a grid 300 pixels high, Y = 285 is above 280 and scrolls down, and Y = 10
    ''' scrolls up.
    ''' </summary>
    Private Sub SAANZ_DragOver(sender As Object, e As DragEventArgs) Handles SAANZ.DragOver


        e.Effect = DragDropEffects.Move

        'Scroll up or down, if the cursor is close to the edge.
        Dim grid As UltraGrid = TryCast(sender, UltraGrid)
        ' e.X and e.Y are screen coordinates, so they are converted to grid client coordinates
        ' before being compared with the edges.
        Dim p As Point = grid.PointToClient(New Point(e.X, e.Y))
        If p.Y < 20 Then
            'Scroll up.
            SAANZ.ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
        ElseIf p.Y > (grid.Height - 20) Then
            'Scroll down.
            SAANZ.ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
        End If

    End Sub
    ''' <summary>
    ''' Moves the dragged rows to the row under the pointer, using the SelectedRowsCollection that
    ''' SAANZ_SelectionDrag put into the drag data.
    ''' </summary>
    Private Sub SAANZ_DragDrop(sender As Object, e As DragEventArgs) Handles SAANZ.DragDrop

        'end-point:
        Dim uieDrop As Infragistics.Win.UIElement = SAANZ.DisplayLayout.UIElement.ElementFromPoint(SAANZ.PointToClient(New Point(e.X, e.Y)))
        'Get the row at current position.
        Dim row As UltraGridRow = TryCast(uieDrop.GetContext(GetType(UltraGridRow), True), UltraGridRow)
        ' A drop that lands on no row is ignored.
        If row IsNot Nothing Then
            'The destination index of the leading selected source row.
            Dim destIndex As Integer = row.Index
            'Get the entire collection of selected rows.
            Dim selectedRows As SelectedRowsCollection = DirectCast(e.Data.GetData(GetType(SelectedRowsCollection)), SelectedRowsCollection)
            ' Each selected row is moved to the index the target row had when the drop started;
            ' MaxSelectedRows in the layout caps this at 10 rows.
            For Each rowSrc As UltraGridRow In selectedRows
                SAANZ.Rows.Move(rowSrc, destIndex)
            Next rowSrc
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Sets SAANZ up as a single column of image cells (ART) with row selectors, drag-and-drop and
    ''' the saved row height; the other columns stay in the data but are hidden.
    ''' </summary>
    Private Sub SAANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles SAANZ.InitializeLayout

        Try
            '--- Ausblenden der Gruppenüberschrift
            Dim band As UltraGridBand = e.Layout.Bands(0)

            band.LevelCount = 1
            band.GroupHeadersVisible = False

            'eine Gruppe anlegen und darin die Spaltengruppen aufnehmen
            band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True

            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            ' Clicking a cell enters edit mode with its text selected, and clicking a header sorts
            ' by more than one column.
            e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
            e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti

            ' The ART column uses the Image style, so its cell values are shown as pictures.
            e.Layout.Bands(0).Columns("ART").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Image
            e.Layout.Bands(0).Columns("ART").Group = e.Layout.Bands(0).Groups("T1")
            e.Layout.Bands(0).Columns("ART").Level = 0

            '*** Änderungen 16.01.09
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            ' Row selectors show the row index, and their header carries the column chooser
            ' button, which is why hidden columns are excluded from the chooser further down.
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default

            'Icons:
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            e.Layout.Override.RowSelectorAppearance.Image = My.Resources.play_16
            ' No more than 10 rows can be selected at once, which also limits how many rows one
            ' drag moves.
            e.Layout.Override.MaxSelectedRows = 10
            e.Layout.Override.ShowInkButton = ShowInkButton.Always

            'Wird die Border für alle
            e.Layout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Raised

            ' Uses the height last saved by SAANZ_AfterRowResize, so a height the user set
            ' survives a new layout initialisation.
            SAANZ.DisplayLayout.Override.DefaultRowHeight = SAANZ_ZH

            SAANZ.DisplayLayout.Bands(0).ColHeadersVisible = False

            ' AllowDrop must be True for the DragOver and DragDrop handlers to receive drops.
            SAANZ.AllowDrop = True

            ' The same ActiveCellBorderThickness is used for the active cell border and for the
            ' row selection overlay.
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness

            'Row Selection:
            SAANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            SAANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight


            SAANZ.DisplayLayout.Bands(0).Columns("ART").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Image

            SAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.Black
            SAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.Honeydew


            Dim columnes As ColumnEnumerator = band.Columns.GetEnumerator()
            While columnes.MoveNext()
                Dim column As UltraGridColumn
                column = columnes.Current

                column.CellActivation = Activation.AllowEdit
                column.Group = band.Groups("T1")
                Select Case column.Key.ToLower
                    Case "art"
                        column.Header.Caption = "W e i t e r e   P r o j e k t d a t e n"
                        column.Header.ToolTipText = "Weitere Projektdaten oder Programmfavoriten"
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                        column.Header.Appearance.ForeColor = Color.Black
                        column.Header.Appearance.BackColor = Color.Gainsboro
                        column.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                        column.Width = 60

                        column.CellActivation = Activation.AllowEdit

                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                        column.CellAppearance.ForeColor = Color.Blue
                        ' SAANZ_BC is read here, so its value at layout time decides the cell
                        ' colour.
                        column.CellAppearance.BackColor = SAANZ_BC
                        column.CellAppearance.FontData.Bold = DefaultableBoolean.True

                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0
                        column.TabStop = True
                    Case Else
                        column.Hidden = True
                        ' Ausblenden in der späteren Spaltenliste (z.B. Liste der anstehenden Spalten-Kopfzeilen):
                        column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                End Select

            End While

        Catch ex As System.Exception
            Dim ST As New System.Diagnostics.StackTrace(True)
            Dim STF As System.Diagnostics.StackFrame = ST.GetFrame(0)

            Dim FM As New GL.Fehlermeldung(ST, ex, True)
            ' After a layout error the message is shown and the handler returns, so ART is not
            ' repositioned and the grid is not passed to iBSTranslateGrid.
            Exit Sub
        End Try

        Dim i As Integer = 0
        e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = i : i = i + 1

        ' The grid is passed to GL.iBSTranslate.iBSTranslateGrid only after its layout has
        ' completed without error.
        GL.iBSTranslate.iBSTranslateGrid(SAANZ)
    End Sub

End Class
