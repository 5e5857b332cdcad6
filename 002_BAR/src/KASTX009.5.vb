' Lists text snippets in the grid TXANZ and reacts to the user's choice there. L_HOLE_TX reads
' either KASTEX or, when RTF_AKTIV is set, the GLRTFTEXT rows whose PROGRAMM begins with 'BAR-'.
' It copies each row's key and keyword into the two-column table dtTEX, which becomes the grid's
' DataSource. Binding raises TXANZ_InitializeLayout, which keeps only the TNR and STI columns,
' styles them and writes the source row count into the TNR header. Clicking a row copies its TNR
' into H_NUMMER and calls L_ANZ, and arrow and paging keys are mapped to grid actions. When
' reading GLRTFTEXT fails, L_GLRTFTEXT tries to create that table.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports GL
Imports GL.GLConst
Imports VS.iBS.iBSGLModule

Partial Friend Class KASTX009

    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "   L_HOLE_TEXTBAUSTEINEN"
    'Textbausteine in das Grid Einlesen
    Private Sub L_HOLE_TX()
        ' The status text is set and Refresh forces a repaint before the database read starts. The
        ' text is cleared only at the very end of the method, so every Exit Sub path leaves it in
        ' place.
        iBS_SetStatusText("Einlesen Textbausteine aktiv...")
        Me.Refresh()

        ' dtTEX is rebuilt on every call, so a new search replaces the previous list instead of
        ' adding to it. The column names TNR and STI are the keys that TXANZ_InitializeLayout
        ' matches after lowercasing and that TXANZ_Click reads.
        dtTEX = New DataTable
        dtTEX.Columns.Add("TNR", GetType(String))
        dtTEX.Columns.Add("STI", GetType(String))

        ' RTF_AKTIV selects the source: KASTEX through cnnPGMKAIBS when False, GLRTFTEXT through
        ' cnnPGMDBIBS when True. Both branches fill dtTEX with the same two columns, so the grid
        ' layout does not depend on the source.
        If Not RTF_AKTIV Then

            '''''
            Using cmdHOLE_TEX As New OdbcCommand
                'Variabeln leeren
                cmdHOLE_TEX.Parameters.Clear()
                Try

                    ' An empty search field lists all rows with FIRMA 0. Any other value switches
                    ' to the substring search in the Else branch.
                    If SUEIN.Value = "" Then

                        'Anbindung zu KASTEX
                        cmdHOLE_TEX.Connection = cnnPGMKAIBS
                        ' NUMMER > '0' is a character comparison, so it drops keys that sort at or
                        ' below the string '0' under the database's ordering, not just a numeric
                        ' zero.
                        cmdHOLE_TEX.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER > ? ORDER BY NUMMER"
                        cmdHOLE_TEX.Parameters.Add("FIRMA", OdbcType.Int).Value = 0
                        cmdHOLE_TEX.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                        cmdHOLE_TEX.CommandType = CommandType.Text
                        daKASTEX.SelectCommand = cmdHOLE_TEX
                        'Daten holen
                        dtKASTEX = New DataTable
                        ' dtKASTEX is replaced by a fresh table before Fill, so no rows from an
                        ' earlier call survive. TXANZ_InitializeLayout later reads its row count
                        ' for the header.
                        dtKASTEX.Clear()
                        daKASTEX.Fill(dtKASTEX)
                        'Kein Textbaustein vorhanden
                        If dtKASTEX.Rows.Count = 0 Then
                            ' With no rows, ASKText is rebuilt from empty. T0 carries the message
                            ' and B0 the only button label 'OK', while the other text and button
                            ' slots are set to empty. DollarStatus is reset to 0 before ASK is
                            ' called.
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Keine Textbausteine vorhanden!")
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
                            ' Only the grid is hidden here and the form stays open, whereas an
                            ' empty search result in the Else branch closes the form.
                            TXANZ.Hide()
                            Exit Sub
                        End If

                    Else

                        'Anbindung zu KASTEX
                        cmdHOLE_TEX.Connection = cnnPGMKAIBS
                        ' Both columns pass through LOWER and the term is lowercased as well, so
                        ' the match ignores case. ODBC '?' markers bind by position: the first
                        ' value goes to NUMMER and the second to STICH.
                        cmdHOLE_TEX.CommandText = "SELECT * FROM KASTEX WHERE LOWER(NUMMER) LIKE ? OR LOWER(STICH) LIKE ? ORDER BY NUMMER"
                        ' The term is wrapped in % on both sides, making it a substring match. For
                        ' example, a search for 'Ab' becomes '%ab%' and finds both 'XABY' and
                        ' 'ab'. Any % or _ the user types keeps its LIKE meaning.
                        cmdHOLE_TEX.Parameters.Add("NUMMER", OdbcType.Char).Value = "%" & iBSStr(SUEIN.Value).ToLower & "%"
                        cmdHOLE_TEX.Parameters.Add("STICH", OdbcType.Char).Value = "%" & iBSStr(SUEIN.Value).ToLower & "%"
                        cmdHOLE_TEX.CommandType = CommandType.Text
                        daKASTEX.SelectCommand = cmdHOLE_TEX
                        'Daten holen
                        dtKASTEX = New DataTable
                        dtKASTEX.Clear()
                        daKASTEX.Fill(dtKASTEX)

                        If dtKASTEX.Rows.Count = 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Keinen Textbaustein mit dem Suchbegriff '" & SUEIN.Value & "' gefunden!")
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
                            ' The search found nothing, so the whole form is closed instead of
                            ' only hiding the grid as in the unfiltered case.
                            Me.Close()
                            Exit Sub
                        End If

                    End If

                    ' L_PB_ANZ("EIN", n) receives the row count so that UPB can be stepped once
                    ' per row in the loop. The matching L_PB_ANZ("AUS", 0) follows the loop.
                    L_PB_ANZ("EIN", dtKASTEX.Rows.Count)
                    Dim i_zaehler As Integer = 0
                    Dim TNR As String
                    Dim STI As String

                    'Werte in das Grid Füllen
                    For x As Integer = 0 To dtKASTEX.Rows.Count - 1

                        ' tx_1 receives the trimmed NUMMER of the first row in the query's NUMMER
                        ' order. After the loop it therefore holds the first listed key.
                        If x = 0 Then
                            tx_1 = iBSStr(dtKASTEX.Rows(x).Item("NUMMER")).Trim
                        End If

                        UPB.PerformStep()
                        With dtKASTEX.Rows(x)

                            Dim test = dtKASTEX.Rows.Count

                            ' Values are trimmed before they reach dtTEX, so the TNR that
                            ' TXANZ_Click copies into H_NUMMER has no leading or trailing spaces.
                            TNR = iBSStr(dtKASTEX.Rows(x).Item("NUMMER")).Trim
                            STI = iBSStr(dtKASTEX.Rows(x).Item("STICH")).Trim

                            ' Rows.Add fills columns by position: the first value goes to TNR and
                            ' the second to STI.
                            dtTEX.Rows.Add(TNR, STI)

                        End With
                    Next x

                    L_PB_ANZ("AUS", 0)

                    '----------------------
                    TXANZ.DataSource = dtTEX

                    ' Assigning DataSource binds dtTEX and raises TXANZ_InitializeLayout. Show
                    ' makes the grid visible again after an earlier empty result has hidden it.
                    TXANZ.Show()

                Catch ex As Exception

                    ' Errors in the KASTEX branch are passed to GL.Fehlermeldung with the current
                    ' stack trace. The method then returns, skipping any remaining steps such as
                    ' binding the grid and clearing the status text.
                    Dim st = New StackTrace
                    Dim Me_Fehler = New GL.Fehlermeldung(st, ex, False, "")
                    Exit Sub

                End Try
            End Using
            '''''

        Else

            '''''
            Using cmdHOLE_TEX As New OdbcCommand
                'Variabeln leeren
                cmdHOLE_TEX.Parameters.Clear()
                ' bGelesen becomes True right after Fill returns. Anything that throws from the
                ' empty-result check onward therefore counts as an error after reading.
                Dim bGelesen As Boolean = False
                Try
                    'Anbindung zu GLRTFTEXT
                    cmdHOLE_TEX.Connection = cnnPGMDBIBS
                    ' The bounds select keys that begin with 'BAR-' followed by at least one
                    ' character; the strict > excludes 'BAR-' itself. For example, 'BAR-12' is
                    ' greater than 'BAR-' because it is longer with the same prefix, and it is at
                    ' most the upper bound because '1' sorts below 'z'. 'BAR.' sorts above the
                    ' upper bound and is left out.
                    cmdHOLE_TEX.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM > ? AND PROGRAMM <= ? ORDER BY PROGRAMM"
                    cmdHOLE_TEX.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-"
                    ' Both parameters carry the name PROGRAMM, but the '?' markers bind by
                    ' position: the first value is the lower bound and the second the upper bound.
                    cmdHOLE_TEX.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-zzzzzzzzzz"
                    cmdHOLE_TEX.CommandType = CommandType.Text
                    daGLRTFTEXT.SelectCommand = cmdHOLE_TEX
                    'Daten holen
                    dtGLRTFTEXT = New DataTable
                    dtGLRTFTEXT.Clear()
                    daGLRTFTEXT.Fill(dtGLRTFTEXT)
                    bGelesen = True
                    'Kein Textbaustein vorhanden
                    If dtGLRTFTEXT.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Textbausteine vorhanden!")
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
                        L_PB_ANZ("AUS", 0)
                        TXANZ.Hide()
                        Exit Sub
                    End If

                    L_PB_ANZ("EIN", dtGLRTFTEXT.Rows.Count)
                    Dim i_zaehler As Integer = 0
                    Dim iBS_TEXT As String = ""
                    Dim Spalte1 As String = ""
                    'Werte in das Grid Füllen
                    For x As Integer = 0 To dtGLRTFTEXT.Rows.Count - 1
                        UPB.PerformStep()
                        With dtGLRTFTEXT.Rows(x)

                            Dim anzRows = dtGLRTFTEXT.Rows.Count

                        End With

                        ' Every row returned starts with the four characters 'BAR-', so those are
                        ' cut off and the rest is shown as TNR. For example, 'BAR-12' has length
                        ' 6, lenSpace is 2, and Substring(4, 2) yields '12'. Trimming first keeps
                        ' CHAR padding out of the length.
                        Dim lenSpace As Integer = iBSStr(dtGLRTFTEXT.Rows(x).Item("PROGRAMM")).Trim.Length - 4
                        Spalte1 = iBSStr(dtGLRTFTEXT.Rows(x).Item("PROGRAMM")).Trim().Substring(4, lenSpace)
                        iBS_TEXT = iBSStr(dtGLRTFTEXT.Rows(x).Item("BEZ")).Trim()
                        dtTEX.Rows.Add(Spalte1, iBS_TEXT)
                        ' Unlike the KASTEX branch, tx_1 here holds the key without its 'BAR-'
                        ' prefix, the same value that appears in the TNR column.
                        If x = 0 Then
                            tx_1 = Spalte1
                        End If
                    Next x

                    L_PB_ANZ("AUS", 0)

                    ' BEZ fills the STI column, so the grid shows the same two columns whichever
                    ' table was read.
                    TXANZ.DataSource = dtTEX
                    TXANZ.Show()

                Catch ex As Exception
                    ' Any exception while reading the table ends up in L_GLRTFTEXT, not only a
                    ' missing table. If the table already exists, the CREATE fails and L_GLRTFTEXT
                    ' reports that error instead. Errors after the table was read are reported
                    ' directly. The grid is not reloaded after the table is created.
                    If bGelesen Then
                        Dim st = New StackTrace
                        Dim Me_Fehler = New GL.Fehlermeldung(st, ex, False, "")
                        Exit Sub
                    End If
                    L_GLRTFTEXT()
                    Exit Sub
                End Try
            End Using
            '''''

        End If

        ' This line is reached only when no branch returned early; every Exit Sub above skips this
        ' reset.
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

    ''' <summary>
    ''' Creates the GLRTFTEXT table that L_HOLE_TX reads, using cnnPGMDBIBS. On success it reports
    ''' the new table through ASK. On failure it passes the error to GL.Fehlermeldung and shows no
    ''' success message.
    ''' </summary>
    Private Sub L_GLRTFTEXT()

        Using cmdINS_RTFTEXT As New OdbcCommand
            cmdINS_RTFTEXT.Parameters.Clear()

            Try
                cmdINS_RTFTEXT.Connection = cnnPGMDBIBS
                ' PROGRAMM and LFDNR together form the primary key GLRTFTEXTE, so one PROGRAMM
                ' value can hold several rows told apart by LFDNR. PROGRAMM is CHAR(20), leaving
                ' 16 characters after the 'BAR-' prefix that L_HOLE_TX strips. The creation and
                ' change columns are NOT NULL, so any insert must supply them.
                cmdINS_RTFTEXT.CommandText = "CREATE TABLE GLRTFTEXT(PROGRAMM CHAR(20) NOT NULL, LFDNR NUMBER(5) NOT NULL, BEZ CHAR(80), RTFTEXT CLOB, DAT_ANL DATE NOT NULL,USER_ANL CHAR(14) NOT NULL,DAT_AEND DATE NOT NULL, USER_AEND CHAR(14) NOT NULL, CONSTRAINT GLRTFTEXTE PRIMARY KEY(PROGRAMM,LFDNR))"
                cmdINS_RTFTEXT.CommandType = CommandType.Text
                cmdINS_RTFTEXT.ExecuteNonQuery()
            Catch ex As Exception
                Dim st = New StackTrace
                Dim Me_Fehler = New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
            End Try

            ' The message is built as in L_HOLE_TX: only T0 and B0 are filled, the other slots are
            ' emptied, and DollarStatus is reset to 0 before ASK.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Tabelle 'GLRTFTEXT' wurde neu angelegt!")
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

        End Using

    End Sub

    ''' <summary>
    ''' Each mapped key calls PerformAction with the shift and control flags both False. It also
    ''' sets Handled, so the grid does not process that key a second time.
    ''' </summary>
    Private Sub TXANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXANZ.KeyDown

        'Wenn nach der Maximierung noch kein Paint statt gefunden hat nix weiter machen
        If StartMerker = True Then
            Exit Sub
        End If

        Select Case e.KeyValue
            Case Keys.Up
                TXANZ.PerformAction(UltraGridAction.PrevRow, False, False)
                e.Handled = True
                Exit Sub
            Case Keys.Down
                TXANZ.PerformAction(UltraGridAction.NextRow, False, False)
                e.Handled = True
                Exit Sub
            Case Keys.Right
                TXANZ.PerformAction(UltraGridAction.NextColVisibleCell, False, False)
                e.Handled = True
                Exit Sub
            Case Keys.Left
                TXANZ.PerformAction(UltraGridAction.PrevColVisibleCell, False, False)
                e.Handled = True
                Exit Sub
            Case Keys.PageDown
                TXANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
                e.Handled = True
                Exit Sub
            Case Keys.PageUp
                TXANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
                e.Handled = True
                Exit Sub
            Case Keys.Home
                TXANZ.PerformAction(UltraGridAction.FirstColActiveCell, False, False)
                e.Handled = True
                Exit Sub
            Case Keys.End
                TXANZ.PerformAction(UltraGridAction.LastColActiveCell, False, False)
                e.Handled = True
                Exit Sub
            ' Enter returns without setting Handled, so the key still reaches the normal handling.
            ' Any key not listed here is likewise left unhandled.
            Case Keys.Enter
                Exit Sub
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Details load on a click, not on row activation. TXANZ_AfterRowActivate is empty, so moving
    ''' with the arrow keys changes the active row without calling L_ANZ.
    ''' </summary>
    Private Sub TXANZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXANZ.Click

        'Wenn nach der Maximierung noch kein Paint statt gefunden hat nix weiter machen
        If StartMerker = True Then
            Exit Sub
        End If

        ' Without an active row there is no TNR to read, so the click is ignored.
        If TXANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If

        Try
            ' H_NUMMER is filled before L_ANZ is called and carries the trimmed key from TNR. For
            ' GLRTFTEXT rows this is the key without its 'BAR-' prefix.
            H_NUMMER.Value = iBSStr(TXANZ.ActiveRow.Cells("TNR").Value).Trim
            L_ANZ()
        Catch ex As Exception
            H_NUMMER.Value = iBSStr(TXANZ.ActiveRow.Cells("TNR").Value).Trim
            L_ANZ()
        End Try

    End Sub

    Private Sub TXANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXANZ.AfterRowActivate

    End Sub

#Region "   GRID-Einstellungen TXANZ"

    ''' <summary>
    ''' This handler runs when L_HOLE_TX binds dtTEX to the grid. ZEBRA_EIN chooses between
    ''' alternating row colors set by iBSuGrid_InitFarben and solid cell and row borders with
    ''' vertically centred text.
    ''' </summary>
    Private Sub TXANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles TXANZ.InitializeLayout

        'Für Grid mit Zeilen in Zebra-Optik einstellen
        If ZEBRA_EIN Then
            'Einstellungen für Grid mit Zeilen im Zebra-Wechselfarben
            iBSuGrid_InitFarben(TXANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            'Einstellungen für Grid mit Zeilen ohne Zebra-Streifen
            TXANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            TXANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            TXANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        With e.Layout

            Try
                ' Band 0 is reduced to a single level with one group T1 whose header is hidden.
                ' The loop below places every column into that group.
                With .Bands(0)
                    .LevelCount = 1
                    .Groups.Clear()
                    .ClearGroupByColumns()
                    .GroupHeadersVisible = False
                    .Groups.Add("T1")
                    'Gruppierungsbereich ausblenden
                    .Layout.GroupByBox.Hidden = True
                    'Spaltengröße automatisch anpassen und nur Zeilen die Verfügbar sind anzeigen.
                    .Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
                    ' ExtendLastColumn widens the last visible column (STI) to fill the remaining
                    ' width. ShowEmptyRows draws the space below the data as empty rows.
                    .Layout.EmptyRowSettings.ShowEmptyRows = True
                    'Einfachklick auf Zellen ermöglichen
                    .Layout.Override.CellClickAction = CellClickAction.CellSelect
                    'Zeilenauswahl durch Klicken auf Zeilenselektor
                    .Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                    .Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex  'Zeilennummer anzeigen
                    .Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
                    .Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                    .Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
                    ' At most one row can be selected, which matches TXANZ_Click working only with
                    ' the active row.
                    .Layout.Override.MaxSelectedRows = 1
                    .Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable
                    TXANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                    TXANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                    TXANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                    TXANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    TXANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                    ' Every column is first made editable and put into group T1. The Select then
                    ' styles TNR and STI and hides every other key, so only those two stay visible
                    ' even if dtTEX gains more columns.
                    For Each acol As UltraGridColumn In .Columns
                        'Spaltenspezifische Einstellungen
                        acol.CellActivation = Activation.AllowEdit
                        acol.Group = .Groups("T1")
                        Select Case acol.Key.ToLower
                            Case "tnr"
                                'Spalten-Überschriften für Tabellenuebersicht
                                If RTF_AKTIV = True Then
                                    ' The TNR header shows how many rows were read from the active
                                    ' source table, not a title. For example, 37 KASTEX rows
                                    ' formatted with '#####0' give '37', and 0 rows still print
                                    ' '0'. After a search this is the number of matches.
                                    acol.Header.Caption = iBSInt(dtGLRTFTEXT.Rows.Count).ToString("#####0")
                                Else
                                    acol.Header.Caption = iBSInt(dtKASTEX.Rows.Count).ToString("#####0")
                                End If
                                acol.Width = 60

                                acol.Header.Appearance.TextHAlign = HAlign.Center
                                acol.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                acol.Header.Appearance.BackColor = HeaderFarbe

                                acol.CellAppearance.TextHAlign = HAlign.Left
                                acol.CellAppearance.ForeColor = OZANZ_FARBE_V
                                acol.CellAppearance.BackColor = OZANZ_FARBE_H
                                'Daten-Filterung über jede Tabellenspalte
                                acol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                ' Without zebra striping, the TLANZ colors replace the OZANZ
                                ' colors set just above; with striping, the OZANZ colors remain.
                                If ZEBRA_EIN = False Then
                                    acol.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    acol.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If

                            Case "sti"

                                acol.Header.Caption = "Stichwort"
                                acol.Width = 100

                                acol.Header.Appearance.TextHAlign = HAlign.Center
                                acol.Header.Appearance.BackColor = HeaderFarbe

                                acol.CellAppearance.TextHAlign = HAlign.Left
                                acol.CellAppearance.ForeColor = OZANZ_FARBE_V
                                acol.CellAppearance.BackColor = OZANZ_FARBE_H
                                'Daten-Filterung über jede Tabellenspalte
                                acol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                                acol.Level = 0
                                acol.Level = 0

                                If ZEBRA_EIN = False Then
                                    acol.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    acol.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If

                            Case Else
                                'Spalten die nicht in der Tabellenübersicht angezeigt werden sollen
                                acol.Hidden = True
                        End Select
                    Next

                    Dim i_Column As Integer = 0

                    ' TNR is fixed at visible position 0 and STI at position 1, whatever their
                    ' order in dtTEX. If either column is missing, Columns() throws and the Catch
                    ' below reports it.
                    e.Layout.Bands(0).Columns("TNR").Header.VisiblePosition = i_Column
                    i_Column += 1

                    e.Layout.Bands(0).Columns("STI").Header.VisiblePosition = i_Column
                    i_Column += 1

                End With

            Catch ex As Exception
                ' An error during column setup is reported and ends the handler. The active-row
                ' colors and the grid translation are then skipped.
                Dim st As New StackTrace
                Dim Me_Fehler As GL.Fehlermeldung
                Me_Fehler = New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try

            Try
                'muss an das ende gestellt werden #####
                'Farben für Aktive Zeile Setzten bei der Wechselfarbe oder ohne
                For Each abnd As UltraGridBand In TXANZ.DisplayLayout.Bands
                    ' The active-row colors are applied to every band of the layout, not just band
                    ' 0.
                    With abnd.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace
                Dim Me_Fehler As GL.Fehlermeldung
                Me_Fehler = New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try

        End With

        ' Translation runs after the captions, including 'Stichwort' and the count header, have
        ' been set. It runs only when both Try blocks completed.
        iBSTranslate.iBSTranslateGrid(TXANZ)

    End Sub

#End Region


End Class
