' Loads the projects of company PR_FIRMA from table KABPRO over ODBC and shows them in the PRANZ
' grid, optionally filtered by a term typed into SUEIN. A search starts in B_SUCH_Click, which is
' reached from Enter in SUEIN, from typing past a length threshold, or from the button itself; it
' records new terms in the drop-down and calls L_HOLE_PR. L_HOLE_PR hides and unbinds the grid,
' queries, trims the text fields, adds a NAME1 column copied from BAUHERR and rebinds. Rebinding
' fires PRANZ_InitializeLayout, which reads the HITS count set by L_HOLE_PR, shows four columns
' and makes the grid visible again. Function keys are routed to buttons, and small helpers copy
' DataRow fields into editors.
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Handleprojectliste"

    Private Sub L_HOLE_PR(ByRef _such As String)

        Cursor.Current = Cursors.WaitCursor

        ' The grid is unbound and hidden before querying. Only PRANZ_InitializeLayout shows it
        ' again after a successful rebind, so on zero rows or an exception it stays hidden and
        ' empty.
        PRANZ.DataSource = Nothing
        PRANZ.Hide()

        Dim DB_SELECT As New Odbc.OdbcCommand

        DB_SELECT.Parameters.Clear()

        Try

            ' An empty term lists every project of the company. B_SUCH_Click rejects empty terms,
            ' so from there only the filtered branch below is reached.
            If _such = "" Then

                DB_SELECT.Connection = cnnPGMKAIBS
                ' ODBC binds the ? markers by position, so parameters must be added in the order
                ' of the markers. NUMMER > '0' is a character comparison, not a numeric one.
                DB_SELECT.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER > ? ORDER BY NUMMER"

                DB_SELECT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                DB_SELECT.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0" ' +++

                DB_SELECT.CommandType = CommandType.Text

                daKABPRO_ALLE.SelectCommand = DB_SELECT
                dtKABPRO_ALLE = New DataTable

                daKABPRO_ALLE.Fill(dtKABPRO_ALLE)

                If dtKABPRO_ALLE.Rows.Count = 0 Then

                    ' ASKText is cleared and rebuilt so nothing from an earlier prompt remains.
                    ' Only T0 and B0 carry content, and ASK shows the prompt.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Projekte gefunden")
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

                    ' Exit Sub inside Try still runs the Finally block, so the cursor and progress
                    ' bar are reset.
                    Exit Sub

                End If

            Else

                DB_SELECT.Connection = cnnPGMKAIBS
                ' LOWER(NUMMER) >= ? matches every number that sorts at or after the term, not
                ' only prefixes. For example, "b1" also matches "b2" and "c5". The two LIKE terms
                ' match the text anywhere in KUBEZ1 or BAUHERR.
                DB_SELECT.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER > ? AND ( LOWER(NUMMER) >= ? OR LOWER(KUBEZ1) LIKE ?  OR LOWER(BAUHERR) LIKE ?) ORDER BY NUMMER"
                DB_SELECT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                DB_SELECT.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0" ' +++
                ' A second parameter also named NUMMER is harmless, because only its position ties
                ' it to the third marker.
                DB_SELECT.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _such ' +++
                DB_SELECT.Parameters.Add("KUBEZ1", Odbc.OdbcType.Char).Value = "%" & _such & "%" ' +++
                DB_SELECT.Parameters.Add("BAUHERR", Odbc.OdbcType.Char).Value = "%" & _such & "%" ' +++

                DB_SELECT.CommandType = CommandType.Text

                daKABPRO_ALLE.SelectCommand = DB_SELECT
                dtKABPRO_ALLE = New DataTable

                daKABPRO_ALLE.Fill(dtKABPRO_ALLE)


                If dtKABPRO_ALLE.Rows.Count = 0 Then

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Projekte gefunden")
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

                    Exit Sub

                End If

            End If

' The progress bar is started with the row count, so each PerformStep in the loop advances it by
' one row. Finally switches it off again with "AUS".
PB_ANZ:     L_PB_ANZ("EIN", dtKABPRO_ALLE.Rows.Count)

            ' HITS is kept outside this method because PRANZ_InitializeLayout puts it into the
            ' NUMMER header caption.
            HITS = CInt(dtKABPRO_ALLE.Rows.Count)

            Dim zaehl As Integer = 0
            Dim az_merk As String = ""

            Dim aidx As Integer = 0
            Dim a_merk As String = ""

            Dim vtrenn As Integer = 0
            Dim vt_merk As String = ""

            ' NAME1 is added after Fill and before the loop that fills it. It gives the grid a
            ' column keyed name1 carrying the BAUHERR text.
            dtKABPRO_ALLE.Columns.Add("NAME1", GetType(String))

            For X As Integer = 0 To dtKABPRO_ALLE.Rows.Count - 1

                UPB.PerformStep()

                ' This block-level HITS shadows the one assigned above and holds the same count.
                Dim HITS As Integer = dtKABPRO_ALLE.Rows.Count

                ' The status text is refreshed every 100 rows, at X = 100, 200 and so on; X = 0 is
                ' skipped by X > 0.
                zaehl = X Mod 100
                If zaehl = 0 And X > 0 Then
                    iBS_SetStatusText("Einlesen der Projekte ['" & CStr(X) & "' von'" & CStr(HITS) & "'] aktiv...")
                    Me.Refresh()
                End If

                With dtKABPRO_ALLE.Rows(X)

                    .Item("NUMMER") = iBSStr(dtKABPRO_ALLE.Rows(X).Item("NUMMER")).Trim
                    .Item("KUBEZ1") = iBSStr(dtKABPRO_ALLE.Rows(X).Item("KUBEZ1")).Trim
                    .Item("KUBEZ2") = iBSStr(dtKABPRO_ALLE.Rows(X).Item("KUBEZ2")).Trim
                    .Item("KUBEZ3") = iBSStr(dtKABPRO_ALLE.Rows(X).Item("KUBEZ3")).Trim

                    .Item("NAME1") = iBSStr(dtKABPRO_ALLE.Rows(X).Item("BAUHERR")).Trim

                End With

NxtLoe:     Next

            ' Setting DataSource fires PRANZ_InitializeLayout, which formats the grid and calls
            ' PRANZ.Show.
            PRANZ.DataSource = dtKABPRO_ALLE
            PRANZ.Focus()

            iBS_SetStatusText("Fertig")
            Me.Refresh()

            Exit Sub

        Catch ex As Exception

            ' Errors are passed to GL.Fehlermeldung and the method ends with the grid still
            ' hidden.
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

PB_AUS:     If IsNothing(DB_SELECT) = False Then DB_SELECT.Dispose()

            Cursor.Current = Cursors.Arrow

            L_PB_ANZ("AUS", 0)

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Arrow, page and Home keys, and End, fall through without action, so the grid handles them
    ''' itself. Enter opens the same path as a cell click, and F6 clicks the F6 button.
    ''' </summary>
    Private Sub PRANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles PRANZ.KeyDown

        Select Case e.KeyValue

            Case 38, 40, 39, 37, 34, 36 'PFEIL RAUF, RUNTER, RECHTS, LINKS, BILD_ABW, POS1
            Case 13
                L_QZ()

            Case 117
                F6.PerformClick()

            Case 35
        End Select

    End Sub

    Private Sub PRANZ_ClickCell(sender As Object, e As ClickCellEventArgs) _
        Handles PRANZ.ClickCell

        ' A click that leaves no active row is ignored, so L_QZ only runs when a row is current.
        If PRANZ.ActiveRow Is Nothing = True Then Exit Sub

        L_QZ()

    End Sub

    ''' <summary>
    ''' The new height is stored in zianz_zh and applied to all three grids. PRANZ_InitializeLayout
    ''' also reads it, so the height survives the next reload.
    ''' </summary>
    Private Sub PRANZ_AfterRowResize(sender As Object, e As RowEventArgs) Handles PRANZ.AfterRowResize

        zianz_zh = e.Row.Height

        PRANZ.DisplayLayout.Override.DefaultRowHeight = zianz_zh
        QUANZ.DisplayLayout.Override.DefaultRowHeight = zianz_zh
        ZIANZ.DisplayLayout.Override.DefaultRowHeight = zianz_zh

    End Sub

    Private Sub PRANZ_AfterRowRegionScroll(sender As Object, e As RowScrollRegionEventArgs) Handles PRANZ.AfterRowRegionScroll

        ' Only sets the nichts_machen flag; other code reads it.
        nichts_machen = True

    End Sub

    Private Sub PRANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PRANZ.InitializeLayout

        ' With zebra colouring on, colours come from iBSuGrid_InitFarben. Otherwise cells get
        ' solid borders, and the per-column colours further down apply.
        If ZEBRA_EIN = True Then

            iBSuGrid_InitFarben(PRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)

        Else

            PRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            PRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            PRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle

        End If

        iBS_SetStatusText("Aufbereiten Projektanzeige...")
        Me.Refresh()

        Try

            Dim prBand As UltraGridBand = e.Layout.Bands(0)

            With prBand

                ' A single hidden group "T1" with one level holds all visible columns at level 0,
                ' so they form one row per record.
                .LevelCount = 1

                .Groups.Clear()
                .GroupHeadersVisible = False

                .Groups.Add("T1")

                ' SortMulti lets the user sort by several columns through the headers.
                .Override.HeaderClickAction = HeaderClickAction.SortMulti

            End With

            With e.Layout

                e.Layout.GroupByBox.Hidden = True
                .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

                ' ROWSELECTORS
                .EmptyRowSettings.ShowEmptyRows = True
                .Override.RowSelectors = DefaultableBoolean.True
                .Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                .Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                .Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                .Override.RowSelectorAppearance.BackColor = Color.Silver

                ' SINGLE ZEILENMARKIERUNG
                .Override.MaxSelectedRows = 1

                ' INK TEXTERKENNUNG
                .Override.ShowInkButton = ShowInkButton.Always

                PRANZ.DisplayLayout.Override.DefaultRowHeight = zianz_zh

                PRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                PRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            End With

            Dim ColEnum As ColumnEnumerator = prBand.Columns.GetEnumerator

            While ColEnum.MoveNext

                With ColEnum.Current

                    .CellActivation = Activation.NoEdit

                    .Group = prBand.Groups("T1")

                    ' Keys are compared in lower case, so the column names of SELECT * are matched
                    ' regardless of their case.
                    Select Case .Key.ToLower

                        Case "nummer"
                            ' The caption shows the hit count from L_HOLE_PR, for example "[42]"
                            ' for 42 rows.
                            .Header.Caption = "[" & CStr(HITS) & "]"
                            .Width = 60
                            .Header.Appearance.TextHAlign = HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = HAlign.Left

                            If ZEBRA_EIN = False Then

                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H

                            End If

                            .Level = 0

                        Case "kubez1"
                            .Header.Caption = "Kurzbezeichnung 1"
                            .Width = 200
                            .Header.Appearance.TextHAlign = HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = HAlign.Left

                            If ZEBRA_EIN = False Then

                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H

                            End If

                            .Level = 0

                        Case "kubez2"
                            .Header.Caption = "Kurzbezeichnung 2"
                            .Width = 50
                            .Header.Appearance.TextHAlign = HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = HAlign.Left

                            If ZEBRA_EIN = False Then

                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H

                            End If

                            .Level = 0

                        Case "name1"
                            .Header.Caption = "Bauherr"
                            .Width = 50
                            .Header.Appearance.TextHAlign = HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = HAlign.Left

                            If ZEBRA_EIN = False Then

                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H

                            End If

                            .Level = 0

                        ' Every other column delivered by SELECT * is hidden and kept out of the
                        ' column chooser. This includes BAUHERR, whose text is shown through
                        ' NAME1.
                        Case Else
                            .Hidden = True
                            .ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                    End Select

                End With

            End While

            ' Fixes the visible order NUMMER, KUBEZ1, KUBEZ2, NAME1 as positions 0 to 3,
            ' independent of the query's column order.
            Dim pos As Integer = 0

            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = pos
            pos += 1

            e.Layout.Bands(0).Columns("KUBEZ1").Header.VisiblePosition = pos
            pos += 1

            e.Layout.Bands(0).Columns("KUBEZ2").Header.VisiblePosition = pos
            pos += 1

            e.Layout.Bands(0).Columns("NAME1").Header.VisiblePosition = pos
            pos += 1

            ' Active-row colours are set only in zebra mode, for every band of the layout.
            If ZEBRA_EIN = True Then

                Try

                    For Each band As UltraGridBand In PRANZ.DisplayLayout.Bands
                        With band.Override
                            .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                            .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                        End With
                    Next

                Catch ex As Exception

                    Dim st As New StackTrace
                    Dim f As New GL.Fehlermeldung(st, ex, False, "")
                    Exit Sub

                End Try

            End If

        Catch ex As Exception

            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
            ' On error the method returns before PRANZ.Show, so the grid stays hidden.
            Exit Sub

        End Try

        ' A saved user layout is loaded after the defaults above, so it overrides them.
        ' Translation of the captions follows.
        If PRANZ.iBSLayoutVerwalten Then PRANZ.iBSLayoutLaden()
        iBSTranslate.iBSTranslateGrid(PRANZ)

        PRANZ.Show()

    End Sub

#Region "SUEIN"
    ''' <summary>
    ''' Searches while typing only when SUEIN_AKTIV is set and the text has at least SUEIN_AB
    ''' characters. For example, with SUEIN_AB = 3, "ab" does nothing and "abc" searches.
    ''' </summary>
    Private Sub SUEIN_TextChanged(sender As Object, e As EventArgs) Handles SUEIN.TextChanged

        If SUEIN_AKTIV = False Then Exit Sub

        Dim aktlen As Integer = SUEIN.TextLength

        If SUEIN_AB > aktlen Then Exit Sub

        B_SUCH.PerformClick()

        ' L_HOLE_PR moves focus to PRANZ, so focus and the caret are returned to the end of the
        ' text to let typing continue.
        SUEIN.Focus()
        SUEIN.SelectionStart = SUEIN.TextLength

    End Sub

    Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter

        If SUEIN_AKTIV = True Then
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.Wheat
            ' Input is forced to lower case in both modes, which fits the LOWER() comparisons in
            ' the search query. Only the background colour shows whether auto-search is on.
            SUEIN.CharacterCasing = CharacterCasing.Lower
        Else
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.WhiteSmoke
            SUEIN.CharacterCasing = CharacterCasing.Lower
        End If

    End Sub

    Private Sub SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SUEIN.KeyDown

        ' While StartMerker is set, keys in SUEIN trigger nothing.
        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue

            Case 38, 40, 39, 37, 34, 33, 36 'PFEIL RAUF, RUNTER, RECHTS, LINKS, BILD_ABW, BILD_AUF, POS1
            Case 13
                B_SUCH.PerformClick()

            Case 35
        End Select

    End Sub

    Private Sub SUEIN_Leave(sender As Object, e As EventArgs) Handles SUEIN.Leave

        ' Leaving the field moves focus to the search button.
        B_SUCH.Focus()

    End Sub

    Private Sub B_SUCH_Click(sender As Object, e As EventArgs) Handles B_SUCH.Click

        ' An empty term is answered with a prompt and focus returns to SUEIN. Otherwise the term
        ' is added to the drop-down if new, then searched.
        Dim such As String = CStr(SUEIN.Value)
        Dim gefunden As Boolean = False

        If such = "" Then


            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keinen Suchbegriff eingegeben!")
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
            SUEIN.Focus()
            Exit Sub

        Else

            For x As Integer = 0 To SUEIN.Items.Count - 1

                ' An exact string match against the existing items prevents duplicates; a term
                ' differing only in spaces counts as new.
                If SUEIN.Items.All(x).ToString = such Then gefunden = True : Exit For

            Next

            If gefunden = False Then SUEIN.Items.Add(such)            '  — Insert a new item into the drop-down list.

            L_HOLE_PR(such)

        End If

    End Sub
#End Region

    ''' <summary>
    ''' keyData includes modifiers, so only unmodified F keys match, for example not Shift+F2. Each
    ''' button is focused before the click, so the current control's Leave handlers run first.
    ''' Returning True marks the key as handled.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Control Then

        ElseIf (keyData = Keys.F2) Then
            F2.Focus()
            F2.PerformClick()
            Return True
        ElseIf keyData = Keys.F3 Then
            F3.Focus()
            F3.PerformClick()
            Return True
        ElseIf keyData = Keys.F4 Then
            F4.Focus()
            F4.PerformClick()
            Return True
        ElseIf keyData = Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = Keys.F6 Then
            F6.Focus()
            F6.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.F11 Then
            F11.Focus()
            F11.PerformClick()
            Return True
        ElseIf keyData = Keys.F12 Then
            F12.Focus()
            F12.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then

        End If

        ' Ctrl, End and unmatched keys go to the base handling.
        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, _
                            ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = (Keys.Enter) Then
            ' Only an Enter message whose LParam equals this exact value is turned into a Tab.
            ' Every other Enter is passed on unchanged.
            If msg.LParam.ToInt32 = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    Private Function InitPGM() As Boolean

        ' Returns True without doing any work.
        Return True

    End Function

    ''' <summary>
    ''' ToString of a DBNull field gives "", which maps to Nothing. Any other value goes through
    ''' CInt, which throws if it is not numeric.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, _
                               ByVal ue_FeldName As String, _
                               ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Empty and zero both give 0 here, unlike the Integer and Long helpers, which give Nothing.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, _
                             ByVal ue_FeldName As String, _
                             ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr.Item(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Empty and zero both map to Nothing, so the editor receives no value rather than 0. CInt
    ''' throws on non-numeric or out-of-range text.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, _
                              ByVal ue_FeldName As String, _
                              ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Same rule as DB2UNEInteger but converted with CLng, so values beyond the Integer range are
    ''' kept.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, _
                           ByVal ue_FeldName As String, _
                           ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr.Item(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

End Class
