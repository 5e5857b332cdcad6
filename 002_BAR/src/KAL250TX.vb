' Shows a pick list of text blocks and returns the chosen block number to the caller. The list
' comes from one of two sources. In RTF mode it reads GLRTFTEXT rows whose PROGRAMM starts with
' "BAR-" over the DBIBS connection, and selecting a row loads that text's RTF into RichTextBox.
' Otherwise it reads KASTEX rows over the KAIBS connection. F8 (or a double click) writes the
' active row's number to BAR_Global.VerbindungsOffizier and closes the form; F7 or Escape clears
' it and closes. Window position, size, maximized state and splitter distance are kept per form
' name and user in the KAVOR field DRVOR. L_HOLE_VG reads them at start, and L_SETZE_VG writes
' them back on resize, on a splitter move and on close, while StartMerker mutes event handlers
' during loading.
Imports System.Data.Odbc
Imports GL

Partial Class KAL250TX
#Region ""
    Private Me_Text As String = "Textbausteine [19.03.2018]"

    ''' <summary>
    ''' Opened in L_START and closed in FormClosed; used only for GLRTFTEXT reads and for creating
    ''' that table.
    ''' </summary>
    Private cnnPGMDBIBS As New OdbcConnection
    ''' <summary>
    ''' Carries KASTEX reads and every KAVOR settings read and write, so L_HOLE_VG and L_SETZE_VG
    ''' depend on it being open.
    ''' </summary>
    Private cnnPGMKAIBS As New OdbcConnection
    Private AppVar As New AppVariable

    Private AppFarbe As New AppFarben

    Private transPGM As OdbcTransaction

    ''' <summary>
    ''' Shared by L_HOLE_VG, L_SETZE_VG and the global-settings read in L_START; each replaces
    ''' SelectCommand before filling, so commands built from it follow whichever select ran last.
    ''' </summary>
    Private daKAVOR As New OdbcDataAdapter
    Private dtKAVOR As New DataTable
    Private daKASTEX As New OdbcDataAdapter
    Private dtKASTEX As New DataTable
    Private daGLRTFTEXT As New OdbcDataAdapter
    Private dtGLRTFTEXT As New DataTable
    ''' <summary>
    ''' Rebuilt by L_HOLE_TX with exactly two string columns, TNR and STI; it is the grid's only
    ''' data source, and InitializeLayout keys its column setup on these two names.
    ''' </summary>
    Private dtTEX As New DataTable

    ''' <summary>
    ''' While True, the handlers for row activation, grid keys, splitter moves and tsm_NORM return
    ''' at once. It starts True so events fired while the form is built and loaded are ignored.
    ''' </summary>
    Private StartMerker As Boolean = True
    ''' <summary>
    ''' Stored position read from DRVOR; an X of 0 means the form is centred instead of placed.
    ''' </summary>
    Private X_POS As Integer = 100
    Private Y_POS As Integer = 100
    Private KeineEvents As Boolean = True
    ''' <summary>
    ''' Splitter distance as loaded from the settings; L_SETZE_VG compares the current distance
    ''' against it to avoid saving tiny drifts.
    ''' </summary>
    Private RSplitter_HOR As Integer = 0

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        System.Diagnostics.Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        System.Diagnostics.Process.Start("notepad.exe")
    End Sub

    ''' <summary>
    ''' Forwards to the menu item so both entries share one handler.
    ''' </summary>
    Private Sub tsmFernwartung_Click(sender As Object, e As EventArgs) Handles tsmFernwartung.Click
        tsm_FAVI.PerformClick()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    ''' <summary>
    ''' Forwards to the menu item so the toolbar button and menu item share one handler.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Resets the form to a fixed default layout (top-left, 500 by 700, splitter at 260) and saves
    ''' it at once. Because it does nothing while StartMerker is set, L_HOLE_VG clears the flag
    ''' briefly before calling it.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker Then
            Exit Sub
        End If

        ' With X_POS and Location.X at 0 after this, the next L_HOLE_VG will centre the form
        ' rather than apply the stored size.
        X_POS = 0
        Y_POS = 0
        Width = 500
        Height = 700

        SPLITTER_HOR.SplitterDistance = 260

        Me.WindowState = FormWindowState.Normal
        SetDesktopBounds(X_POS, Y_POS, Width, Height)

        L_SETZE_VG()
    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    ''' <summary>
    ''' Shows the active row's text. In RTF mode it reads record LFDNR 0 of GLRTFTEXT for "BAR-"
    ''' plus the row number and loads its RTF. If there is no record or the query fails, it returns
    ''' before the RichTextBox or selection is touched, so the previous text stays visible. Both
    ''' branches then mark exactly the row whose TNR matches the active one as activated and
    ''' selected.
    ''' </summary>
    Public Sub L_ANZ()
        If RTF_AKTIV = True Then
            Dim cmdDB As New OdbcCommand

            Try
                cmdDB.Connection = cnnPGMDBIBS

                cmdDB.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?"
                ' Example: an active TNR of "12" gives PROGRAMM "BAR-12", the same key L_HOLE_TX
                ' cut the number from.
                cmdDB.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-" & iBSStr(TXANZ.ActiveRow.Cells("TNR").Value).Trim
                ' Only sequence number 0 of each text is read.
                cmdDB.Parameters.Add("LFDNR", OdbcType.Int).Value = 0
                cmdDB.CommandType = CommandType.Text

                daGLRTFTEXT.SelectCommand = cmdDB
                dtGLRTFTEXT = New DataTable
                daGLRTFTEXT.Fill(dtGLRTFTEXT)

                If dtGLRTFTEXT.Rows.Count = 0 Then
                    '                ohne Satz
                    Exit Sub
                End If

            Catch ex As Exception
                Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally
                If Not cmdDB Is Nothing Then cmdDB.Dispose()
            End Try
            Dim I As Integer = iBSStr(dtGLRTFTEXT.Rows(0).Item("PROGRAMM")).Trim.Length - 4

            Try
                ' A null or malformed RTF value raises here and is swallowed, leaving the box's
                ' previous content.
                RichTextBox.Rtf = dtGLRTFTEXT.Rows(0).Item("RTFTEXT")
            Catch ex As Exception
            End Try

            ' Setting Activated in the loop below would raise AfterRowActivate again; with the
            ' flag set, that handler returns and L_ANZ is not re-entered.
            StartMerker = True
            For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In TXANZ.Rows
                If iBSStr(r.Cells("TNR").Value).Trim = iBSStr(TXANZ.ActiveRow.Cells("TNR").Value).Trim Then
                    r.Activated = True
                    r.Selected = True
                Else
                    r.Activated = False
                    r.Selected = False
                End If

            Next
            ' AfterRowActivate only reaches L_ANZ while the flag is False, so this restores its
            ' earlier value.
            StartMerker = False
        Else
            Dim cmdKESTEX As New OdbcCommand

            Try
                cmdKESTEX.Connection = cnnPGMKAIBS

                cmdKESTEX.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER = ?"
                cmdKESTEX.Parameters.Add("FIRMA", OdbcType.Int).Value = 0
                cmdKESTEX.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(TXANZ.ActiveRow.Cells("TNR").Value).Trim
                cmdKESTEX.CommandType = CommandType.Text

                daKASTEX.SelectCommand = cmdKESTEX
                dtKASTEX = New DataTable
                daKASTEX.Fill(dtKASTEX)

                If dtKASTEX.Rows.Count = 0 Then
                    '                ohne Satz
                End If

            Catch ex As Exception
                Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Finally
                If Not cmdKESTEX Is Nothing Then cmdKESTEX.Dispose()
            End Try

            For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In TXANZ.Rows
                ' Cell values come from dtTEX, where L_HOLE_TX already trimmed them, so only the
                ' active value needs Trim for the comparison.
                If iBSStr(r.Cells("TNR").Value) = iBSStr(TXANZ.ActiveRow.Cells("TNR").Value).Trim Then
                    r.Activated = True
                    r.Selected = True
                Else
                    r.Activated = False
                    r.Selected = False
                End If
            Next
        End If

        ' Returns focus to the grid so arrow keys keep moving through the list after a selection.
        TXANZ.Focus()

    End Sub

    ''' <summary>
    ''' Rebuilds dtTEX from the active source and binds it to TXANZ. In RTF mode the number is the
    ''' part of PROGRAMM after "BAR-" and the keyword column shows BEZ. In KASTEX mode it shows
    ''' NUMMER and STICH. An empty result shows a message, hides the grid and returns early.
    ''' </summary>
    Private Sub L_HOLE_TX()
        iBS_SetStatusText("Einlesen Textbausteine aktiv...")

        ' Repaints so the status text is visible before the blocking query runs.
        Refresh()

        dtTEX = New DataTable

        dtTEX.Columns.Add("TNR", GetType(String))
        dtTEX.Columns.Add("STI", GetType(String))


        If RTF_AKTIV = True Then
            '------------------------------------------------------------------------------------------------------
            Dim cmdDB As New OdbcCommand
            cmdDB.Parameters.Clear()
            Try
                cmdDB.Connection = cnnPGMDBIBS

                ' ODBC binds "?" placeholders by position, so the two parameters of the same name
                ' below become the lower bound (exclusive) and upper bound (inclusive) in that
                ' order. Comparison and ORDER BY are textual: "BAR-100" sorts before "BAR-20".
                cmdDB.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM > ? AND PROGRAMM <= ? ORDER BY PROGRAMM"
                cmdDB.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-"
                cmdDB.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-zzzzzzzzzz"
                cmdDB.CommandType = CommandType.Text

                daGLRTFTEXT.SelectCommand = cmdDB
                dtGLRTFTEXT = New DataTable
                dtGLRTFTEXT.Clear()
                daGLRTFTEXT.Fill(dtGLRTFTEXT)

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
                    ' The message is assembled as keyed items in ASKText; only T0 (text), B0 (the
                    ' OK button) and BI carry values.
                    ASK()
                    ' Exit Sub here skips the end of this method, so the status text is reset first.
                    TXANZ.Hide()
                    iBS_SetStatusText("")
                    Exit Sub
                End If

                Dim Index As Integer = 0
                Dim Bez As String = ""
                Dim Stich As String = ""
                For I As Integer = 0 To dtGLRTFTEXT.Rows.Count - 1
                    Dim dr As DataRow = dtGLRTFTEXT.Rows(I)
                    Dim COUNT As Integer = dtGLRTFTEXT.Rows.Count
                    ' Strips the four-character "BAR-" prefix. Example: "BAR-12" trims to length
                    ' 6, J becomes 2, and Substring(4, 2) yields "12".
                    Dim J As Integer = iBSStr(dtGLRTFTEXT.Rows(I).Item("PROGRAMM")).Trim.Length - 4
                    Stich = iBSStr(dtGLRTFTEXT.Rows(I).Item("PROGRAMM")).Trim.Substring(4, J)
                    Bez = iBSStr(dtGLRTFTEXT.Rows(I).Item("BEZ")).Trim

                    ' Goes into the TNR and STI columns of dtTEX, so in RTF mode the keyword
                    ' column shows the record's BEZ text.
                    dtTEX.Rows.Add(Stich, Bez)
                Next

                TXANZ.DataSource = dtTEX

                TXANZ.Show()

            Catch ex As Exception
                ' Any exception in this block, not only a failed select, leads to the
                ' table-creation attempt. The grid is then neither rebound nor shown.
                L_GLRTFTEXT()
            Finally
                If Not cmdDB Is Nothing Then cmdDB.Dispose()
            End Try
        Else
            '-----------------------------------------------------------------------------------------------------
            Dim cmdKESTEX As New OdbcCommand
            cmdKESTEX.Parameters.Clear()
            Try
                cmdKESTEX.Connection = cnnPGMKAIBS

                cmdKESTEX.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER > ? ORDER BY NUMMER"
                ' Only company 0 is read, matching the FIRMA value L_ANZ uses for the
                ' single-record read.
                cmdKESTEX.Parameters.Add("FIRMA", OdbcType.Int).Value = 0
                ' NUMMER is compared as text, so "0" itself and any number sorting at or before it
                ' are left out.
                cmdKESTEX.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                cmdKESTEX.CommandType = CommandType.Text

                daKASTEX.SelectCommand = cmdKESTEX
                dtKASTEX = New DataTable
                dtKASTEX.Clear()
                daKASTEX.Fill(dtKASTEX)

                If dtKASTEX.Rows.Count = 0 Then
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
                    TXANZ.Hide()
                    iBS_SetStatusText("")
                    Exit Sub
                End If

                Dim INDEX As Integer = 0
                For I As Integer = 0 To dtKASTEX.Rows.Count - 1
                    Dim dr As DataRow = dtKASTEX.Rows(I)
                    Dim COUNT As Integer = dtKASTEX.Rows.Count
                    Dim TNr As String = iBSStr(dtKASTEX.Rows(I).Item("NUMMER")).Trim
                    Dim Stich As String = iBSStr(dtKASTEX.Rows(I).Item("STICH")).Trim

                    dtTEX.Rows.Add(TNr, Stich)
                Next

                TXANZ.DataSource = dtTEX
                TXANZ.Show()

            Catch ex As Exception
                Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Finally
                If Not cmdKESTEX Is Nothing Then cmdKESTEX.Dispose()
            End Try
        End If

        iBS_SetStatusText("")

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Creates GLRTFTEXT with primary key (PROGRAMM, LFDNR) and the columns L_ANZ and L_HOLE_TX
    ''' read. If the statement fails, for example because the table exists, the error goes to
    ''' Fehlermeldung and no message follows. On success the user is told, but the list is not
    ''' reloaded here.
    ''' </summary>
    Private Sub L_GLRTFTEXT()
        Dim cmdDB As New OdbcCommand
        cmdDB.Parameters.Clear()
        Try
            cmdDB.Connection = cnnPGMDBIBS

            cmdDB.CommandText = "CREATE TABLE GLRTFTEXT(PROGRAMM CHAR(20) NOT NULL, LFDNR NUMBER(5) NOT NULL, BEZ CHAR(80), RTFTEXT CLOB, DAT_ANL DATE NOT NULL,USER_ANL CHAR(14) NOT NULL,DAT_AEND DATE NOT NULL, USER_AEND CHAR(14) NOT NULL, CONSTRAINT GLRTFTEXTE PRIMARY KEY(PROGRAMM,LFDNR))"
            cmdDB.CommandType = CommandType.Text
            cmdDB.ExecuteNonQuery()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        ''----------------------------------------------------------------------------------------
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
    End Sub

    ''' <summary>
    ''' Maps navigation keys to grid actions and marks them handled so the grid's own key handling
    ''' does not move a second time. Enter is listed but does nothing.
    ''' </summary>
    Private Sub TXANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles TXANZ.KeyDown
        If StartMerker Then
            Exit Sub
        End If

        Select Case e.KeyValue
            Case Keys.Up
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True

            Case Keys.Down
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True

            Case Keys.Right
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, False, False)
                e.Handled = True

            Case Keys.Left
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, False, False)
                e.Handled = True

            Case Keys.PageDown
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownCell, False, False)
                e.Handled = True

            Case Keys.PageUp
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpCell, False, False)
                e.Handled = True

            Case Keys.Home
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstCellInRow, False, False)
                e.Handled = True

            Case Keys.End
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastCellInRow, False, False)
                e.Handled = True

            Case Keys.Enter

        End Select
    End Sub

    ''' <summary>
    ''' Loads the newly active row's text. On an exception L_ANZ is tried once more, and a second
    ''' exception leaves the handler.
    ''' </summary>
    Private Sub TXANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles TXANZ.AfterRowActivate
        If StartMerker Then
            Exit Sub
        End If

        If TXANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If

        Try
            L_ANZ()

        Catch ex As Exception
            L_ANZ()
        End Try
    End Sub

    ''' <summary>
    ''' A double click takes over the row exactly as F8 does.
    ''' </summary>
    Private Sub TXANZ_DoubleClick(sender As Object, e As EventArgs) Handles TXANZ.DoubleClick
        F8.PerformClick()
    End Sub

    ''' <summary>
    ''' Puts all columns into one group "T1" on one level, makes them read-only with row selection
    ''' on click, and limits selection to one row. TNR and STI get fixed widths and colours, and any
    ''' other column is hidden. Colouring follows ZEBRA_EIN: the zebra colour set when on, solid
    ''' borders and per-column colours when off.
    ''' </summary>
    Private Sub TXANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles TXANZ.InitializeLayout
        'Diese Dims dienen nur der Uebersichtlichkeit
        Dim InBand As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim VisPos As Integer

        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(TXANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            TXANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            TXANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            TXANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            InBand = e.Layout.Bands(0)

            InBand.LevelCount = 1

            InBand.Groups.Clear()
            InBand.ClearGroupByColumns()
            InBand.GroupHeadersVisible = False
            InBand.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True

            'ColumnAutoSizeMode deaktivieren
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            With e.Layout.Override
                .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                .RowSelectors = Infragistics.Win.DefaultableBoolean.True
                .RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                .RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.None
                .RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                .RowSelectorAppearance.BackColor = Color.Silver
                .MaxSelectedRows = 1
                .ShowInkButton = Infragistics.Win.ShowInkButton.OnCellActivate
            End With

            TXANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            TXANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            TXANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            TXANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            TXANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            For Each C As Infragistics.Win.UltraWinGrid.UltraGridColumn In InBand.Columns
                With C
                    .CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

                    .Group = InBand.Groups.Item("T1")

                    Select Case .Key.ToLower
                        Case "tnr"
                            If RTF_AKTIV = True Then
                                ' The number-column header shows how many source records were
                                ' loaded. Example: 42 rows give "42", and an empty table shows "0"
                                ' because of the trailing 0 in the format.
                                .Header.Caption = iBSInt(dtGLRTFTEXT.Rows.Count).ToString("#####0")
                            Else
                                .Header.Caption = iBSInt(dtKASTEX.Rows.Count).ToString("#####0")
                            End If

                            .Width = 60

                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            .Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = TLANZ_FARBE_V
                                .CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                        Case "sti"
                            .Header.Caption = "Stichwort"
                            .Width = 100

                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            .Level = 0

                            .Level = 0

                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = TLANZ_FARBE_V
                                .CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                        Case Else
                            .Hidden = True
                    End Select
                End With
            Next

            'vorherige Spalte = iVisPos + 1 aufgrund gleicher Zahl und Positionsverschiebung

            VisPos = 0
            ' Fixes the order TNR then STI, whatever order the data source supplies.
            e.Layout.Bands(0).Columns("TNR").Header.VisiblePosition = VisPos
            VisPos = VisPos + 1

            e.Layout.Bands(0).Columns("STI").Header.VisiblePosition = VisPos
            VisPos = VisPos + 1

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' Active-row colours are set on every band, in a separate Try so a failure above leaves
        ' them unset.
        Try
            For Each band As Infragistics.Win.UltraWinGrid.UltraGridBand In TXANZ.DisplayLayout.Bands
                With band.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' Runs last so it sees the captions set above.
        iBSTranslate.iBSTranslateGrid(TXANZ)
    End Sub

    ''' <summary>
    ''' Flashes the button, hands the active row's number to the caller through
    ''' BAR_Global.VerbindungsOffizier, saves the layout and closes. With no active row, ActiveRow
    ''' is Nothing, the access throws, and the result is empty, the same as F7.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Me.Refresh()

        ' Refresh paints the flash colour before the UI thread blocks for 100 ms, so the colour is
        ' actually seen.
        System.Threading.Thread.Sleep(100)

        Try
            BAR_Global.VerbindungsOffizier = iBSStr(TXANZ.ActiveRow.Cells("TNR").Value).Trim
        Catch ex2 As Exception
            BAR_Global.VerbindungsOffizier = ""
        End Try

        L_SETZE_VG()

        Me.Close()
        F8.BackColor = F8_FARBE_H
    End Sub

    ''' <summary>
    ''' Cancels: the empty result tells the caller that no text block was chosen, then the layout is
    ''' saved and the form closed.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()

        System.Threading.Thread.Sleep(100)

        BAR_Global.VerbindungsOffizier = ""

        L_SETZE_VG()

        Me.Close()
        F7.BackColor = F7_FARBE_H
    End Sub

    ''' <summary>
    ''' Saves the new splitter distance at once, except while loading.
    ''' </summary>
    Private Sub SPLITTER_HOR_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SPLITTER_HOR.SplitterMoved
        If StartMerker Then
            Exit Sub
        End If

        L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' Start-up in a fixed order. Connections open first, because L_HOLE_VG and L_HOLE_TX query
    ''' through them. The layout is then restored and the list loaded, and StartMerker is cleared
    ''' only after that so user events run from here on. A connection failure only sets DollarStatus
    ''' to -999; the later queries then fail inside their own handlers.
    ''' </summary>
    Public Sub L_START()
        KASOUT.START_INI()

        PALAB(Me)

        StartMerker = True

        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            DollarStatus = -999
        End Try

        Text = Me_Text

        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi

        '#########################################################################################################################################################################
        '############################################################ Start von Deklarationen und Variablen ######################################################################
        '########################################################################################################################################################################
        L_HOLE_VG()

        L_HOLE_TX()

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        ' Tooltip switch and delay come from global settings.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        StartMerker = False

        ' RTF_AKTIV is read from the GLOBAL/ALLE record only after L_HOLE_TX, so the list is loaded
        ' again when it switches on. This code only ever sets it to True, never back
        ' to False.
        If RTF_AKTIV = True Then
            Exit Sub
        End If

        Dim cmdKAVOR_READ As New OdbcCommand

        Try
            cmdKAVOR_READ.Parameters.Clear()
            cmdKAVOR_READ.Connection = cnnPGMKAIBS

            ' Reads the shared settings row (PROGRAMM "GLOBAL", BENUTZER "ALLE"), not the per-user
            ' one. Refilling dtKAVOR here replaces the user row L_HOLE_VG loaded, which does no
            ' harm because L_SETZE_VG refills it before writing.
            cmdKAVOR_READ.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR_READ.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdKAVOR_READ.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmdKAVOR_READ.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR_READ

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim strKAVOR As String = ""

            If dtKAVOR.Rows.Count > 0 Then
                ' DRVOR holds keyed items read with GetItemID. A null DRVOR fails the assignment,
                ' and the empty Catch below leaves RTF mode off.
                strKAVOR = dtKAVOR.Rows(0).Item("DRVOR")
                If iBSStr(GetItemID(strKAVOR, "RTF")).Trim = "T" Then
                    RTF_AKTIV = True
                    L_HOLE_TX()
                End If
            End If

        Catch ex As Exception

        Finally
            If Not cmdKAVOR_READ Is Nothing Then cmdKAVOR_READ.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Hover makes the button bold in the highlight colour and gives it focus; MouseLeave restores
    ''' the normal colour and font.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub
#End Region

    ''' <summary>
    ''' F7 and Escape cancel and F8 accepts, whichever control has focus, and returning True stops
    ''' further processing of the key. Control and End fall through to the default handling, like
    ''' all other keys.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        If keyData = Keys.Control Then
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Any other Enter, and every other key, goes to the default processing below.
            If CInt(msg.LParam) = 20080415 Then
                'this is the way to track a Separator.Enter from a numpad 
                'sendkeys initiate a tab which triggers a OnKeypress event to be raised on the next control on the numpadfinnish
                'sendkeys requires System.Windows.Forms
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Function InitPGM() As Boolean

        '------ Allg. Prgstart : Arbeitsumgebung ? »
        'Arbeitsdaten verfügbar ?   »

        Return True

    End Function

#Region "Conversions DB2UC..."
    ''' <summary>
    ''' An empty field, which is also what DBNull gives from ToString, clears the combo; otherwise
    ''' the value is converted with CInt. Example: "5" sets 5.
    ''' </summary>
    Private Sub DB2UCBOInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then : ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else : ue_UCBO.Value = Nothing
        End If
    End Sub

#End Region

#Region "Conversions DB2UN..."
    ''' <summary>
    ''' Empty and zero both end as 0 in the editor; any other value is set as Double.
    ''' </summary>
    Private Sub DB2UNEDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr.Item(ue_FeldName)) <> 0 Then : ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
            Else : ue_UNE.Value = 0
            End If
        Else : ue_UNE.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Unlike the Double variant, both empty and zero clear the editor to Nothing, so a stored 0
    ''' shows as blank.
    ''' </summary>
    Private Sub DB2UNEInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr.Item(ue_FeldName)) <> 0 Then : ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))
            Else : ue_UNE.Value = Nothing
            End If
        Else : ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the Integer variant, converted with CLng: empty or 0 clears the editor.
    ''' </summary>
    Private Sub DB2UNELong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr.Item(ue_FeldName)) <> 0 Then : ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName))
            Else : ue_UNE.Value = Nothing
            End If
        Else : ue_UNE.Value = Nothing
        End If
    End Sub
#End Region

#Region "Conversions UC.. to DB"
    ''' <summary>
    ''' A combo value is written as Integer. Without one, the field gets DBNull when ue_DBNull is
    ''' True, otherwise the fallback ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ue_DBNull As Boolean, ue_Wert As Integer)
        If Not ue_UCBO.Value Is Nothing Then : ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull = True Then : ue_dr.Item(ue_FeldName) = DBNull.Value
        Else : ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    ''' <summary>
    ''' Nothing, an empty string and zero all count as no value. Example: value 0, ue_DBNull False
    ''' and ue_Wert -1 store -1; with ue_DBNull True they store DBNull.
    ''' </summary>
    Private Sub UNE2DBDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Double)
        If Not ue_UNE.Value Is Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CDbl(ue_UNE.Value) <> 0 Then : ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
                ElseIf ue_DBNull = True Then : ue_dr.Item(ue_FeldName) = DBNull.Value
                Else : ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            ElseIf ue_DBNull = True Then : ue_dr.Item(ue_FeldName) = DBNull.Value
            Else : ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        ElseIf ue_DBNull = True Then : ue_dr.Item(ue_FeldName) = DBNull.Value
        Else : ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    ''' <summary>
    ''' The zero test uses CDbl but the stored value uses CInt. Example: 0.4 passes the test as
    ''' non-zero, and CInt then stores 0; 2.5 stores 2 because CInt rounds to even.
    ''' </summary>
    Private Sub UNE2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Integer)
        If Not ue_UNE.Value Is Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CDbl(ue_UNE.Value) <> 0 Then : ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
                ElseIf ue_DBNull = True Then : ue_dr.Item(ue_FeldName) = DBNull.Value
                Else : ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            ElseIf ue_DBNull = True Then : ue_dr.Item(ue_FeldName) = DBNull.Value
            Else : ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        ElseIf ue_DBNull = True Then : ue_dr.Item(ue_FeldName) = DBNull.Value
        Else : ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    ''' <summary>
    ''' Here both the test and the stored value use CLng, so a value like 0.4 rounds to 0 and takes
    ''' the no-value path.
    ''' </summary>
    Private Sub UNE2DBLong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Long)
        If Not ue_UNE.Value Is Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CLng(ue_UNE.Value) <> 0 Then : ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
                ElseIf ue_DBNull = True Then : ue_dr.Item(ue_FeldName) = DBNull.Value
                Else : ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            ElseIf ue_DBNull = True Then : ue_dr.Item(ue_FeldName) = DBNull.Value
            Else : ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        ElseIf ue_DBNull = True Then : ue_dr.Item(ue_FeldName) = DBNull.Value
        Else : ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub
#End Region

    Private Sub KAL250TX_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
    End Sub

    Private Sub KAL250TX_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
    End Sub

    ''' <summary>
    ''' All initialisation runs on Load through L_START.
    ''' </summary>
    Private Sub KAL250TX_Load(sender As Object, e As EventArgs) Handles Me.Load
        L_START()
    End Sub

    ''' <summary>
    ''' Reads this form's settings row for the current user from KAVOR, creating a default row if
    ''' none exists. It then applies the maximized state or the stored size and position, resets to
    ''' the default layout when the stored position lies off every screen, and sets the splitter.
    ''' Any failure is swallowed and leaves the designer layout.
    ''' </summary>
    Private Sub L_HOLE_VG()
        Dim cmdKAVOR_READ As New OdbcCommand

        cmdKAVOR_READ.Parameters.Clear()

        Try
            cmdKAVOR_READ.Connection = cnnPGMKAIBS

            cmdKAVOR_READ.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR_READ.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            cmdKAVOR_READ.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR_READ.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR_READ

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' Builds insert, update and delete commands from the current select; True makes them
            ' use column names as parameter names. daKAVOR.Update below needs them.
            Dim cmdbKAVOR As New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cmdbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmdbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmdbKAVOR.GetDeleteCommand(True)

            Dim strKAVOR As String = ""

            ' A user without a settings row gets one with position 0/0, size 700 by 700 and not
            ' maximized. It is written at once, so L_SETZE_VG later finds a row to update.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim drKASFEST As DataRow = dtKAVOR.NewRow
                PutItemID(strKAVOR, "X_POS", "0")
                PutItemID(strKAVOR, "Y_POS", "0")
                PutItemID(strKAVOR, "ME_X", "700")
                PutItemID(strKAVOR, "ME_Y", "700")
                PutItemID(strKAVOR, "MERKER_MAX", "F")
                drKASFEST("DRVOR") = strKAVOR
                drKASFEST("PROGRAMM") = Name
                drKASFEST("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drKASFEST)

                daKAVOR.Update(dtKAVOR)
            Else
                strKAVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' When maximized, the stored size and position are not applied, and X_POS keeps its
            ' current value for the screen check below.
            If iBSStr(GetItemID(strKAVOR, "MERKER_MAX")) = "T" Then
                WindowState = FormWindowState.Maximized
            Else
                Dim ME_X As Integer = 700
                Dim ME_Y As Integer = 700

                Try
                    ME_X = iBSInt(GetItemID(strKAVOR, "ME_X"))
                    ME_Y = iBSInt(GetItemID(strKAVOR, "ME_Y"))

                    ' Sizes under 200 pixels are treated as invalid. Example: a stored ME_X of 150
                    ' becomes 700.
                    If ME_X < 200 Then ME_X = 700
                    If ME_Y < 200 Then ME_Y = 700
                Catch ex As Exception
                    ME_X = 700
                    ME_Y = 700
                End Try

                X_POS = iBSInt(GetItemID(strKAVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(strKAVOR, "Y_POS"))

                ' Centring uses the designer size; ME_X and ME_Y are only applied together with an
                ' explicit position.
                If X_POS = 0 Then
                    StartPosition = FormStartPosition.CenterScreen
                Else
                    SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                End If
            End If

            'die Maske in die/den NumScreens setzen an die gemerkte X_POS & Y_POS
            Dim s() As Screen = System.Windows.Forms.Screen.AllScreens
            Dim b As Boolean = False
            Dim NAm As String = ""
            Dim w, h As Integer

            ' The stored position counts as off screen when it lies right of or below every screen;
            ' the form is then reset to the default layout.
            For Each S_S As Screen In s
                NAm = NAm & S_S.DeviceName
                w = S_S.Bounds.Width
                h = S_S.Bounds.Height
                ' Example: two side-by-side screens 1920 wide each end at right edge 3840, so
                ' X_POS 2500 counts as visible. Only the right and bottom edges are tested, so
                ' negative positions also pass.
                If X_POS <= S_S.Bounds.Right AndAlso Y_POS <= S_S.Bounds.Bottom Then
                    b = True
                    Exit For
                End If
            Next

            If b = False Then
                ' tsm_NORM does nothing while StartMerker is set, so the flag is dropped for the
                ' call and set again because loading continues.
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            'Splitter
            Dim RI_SPLITTER_HOR As Integer = 0
            Try
                RI_SPLITTER_HOR = iBSInt(GetItemID(strKAVOR, "SPLITTER_HOR"))
                ' A missing or zero value falls back to the default distance of 260, the same
                ' value tsm_NORM uses.
                If RI_SPLITTER_HOR = 0 Then RI_SPLITTER_HOR = 260

            Catch ex As Exception
                RI_SPLITTER_HOR = 260
            End Try

            SPLITTER_HOR.SplitterDistance = RI_SPLITTER_HOR
            ' Remembered so L_SETZE_VG can tell a real user move from a small drift.
            RSplitter_HOR = RI_SPLITTER_HOR

        Catch ex As Exception

        Finally
            If Not cmdKAVOR_READ Is Nothing Then cmdKAVOR_READ.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Refills the user's KAVOR row, updates the layout items in DRVOR and writes the row back. It
    ''' needs the row L_HOLE_VG creates; with no row, Rows(0) throws and the user sees the error
    ''' message instead.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdKAVOR_WRITE As New OdbcCommand

        cmdKAVOR_WRITE.Parameters.Clear()

        Try
            cmdKAVOR_WRITE.Connection = cnnPGMKAIBS

            cmdKAVOR_WRITE.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR_WRITE.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            cmdKAVOR_WRITE.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR_WRITE.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR_WRITE
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cmdbKAVOR As New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cmdbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmdbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmdbKAVOR.GetDeleteCommand(True)

            Dim strKAVOR As String = ""
            strKAVOR = dtKAVOR.Rows(0).Item("DRVOR")

            Dim drKAVOR As DataRow = dtKAVOR.Rows(0)

            ' Size is saved in every window state, so while maximized the maximized size
            ' overwrites ME_X and ME_Y.
            If WindowState = FormWindowState.Maximized Then
                PutItemID(strKAVOR, "MERKER_MAX", "T")
            Else
                PutItemID(strKAVOR, "MERKER_MAX", "F") : End If

            ' Position is saved only in the normal state, so a maximized or minimized window keeps
            ' the last normal position.
            If WindowState = FormWindowState.Normal Then
                PutItemID(strKAVOR, "X_POS", CStr(Location.X))
                PutItemID(strKAVOR, "Y_POS", CStr(Location.Y))
            End If

            PutItemID(strKAVOR, "ME_X", CStr(Width))
            PutItemID(strKAVOR, "ME_Y", CStr(Height))

            Dim I_SPLITTER_HOR As Integer = 0

            I_SPLITTER_HOR = SPLITTER_HOR.SplitterDistance

            ' Distances within 4 pixels of the loaded value keep the loaded value. Example: loaded
            ' 260 and current 263 save 260; current 265 saves 265.
            If I_SPLITTER_HOR >= (RSplitter_HOR - 4) And I_SPLITTER_HOR <= (RSplitter_HOR + 4) Then
                PutItemID(strKAVOR, "SPLITTER_HOR", CStr(RSplitter_HOR))
            Else
                PutItemID(strKAVOR, "SPLITTER_HOR", CStr(I_SPLITTER_HOR))
            End If

            drKAVOR("DRVOR") = strKAVOR
            ' Key columns are written with the values they were selected by, so the update still
            ' targets the same row.
            drKAVOR("PROGRAMM") = Name
            drKAVOR("BENUTZER") = AppVar.BENUTZER

            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der KAL250TX")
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
        Finally
            If Not cmdKAVOR_WRITE Is Nothing Then cmdKAVOR_WRITE.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Flashes F7, saves the layout and releases resources. L_SETZE_VG needs the KAIBS connection,
    ''' so it runs before the connections are closed.
    ''' </summary>
    Private Sub KAL250TX_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe

        Me.Refresh()

        System.Threading.Thread.Sleep(100)

        F7.BackColor = F7_FARBE_H

        L_SETZE_VG()

        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Me.Modal Then Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub
    Private Sub KAL250TX_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub

    Private Sub KAL250TX_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
    End Sub

    Private Sub KAL250TX_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    End Sub

    ''' <summary>
    ''' Any paint while StartMerker is set clears it; this handler has no other work.
    ''' </summary>
    Private Sub KAL250TX_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If StartMerker Then
            StartMerker = False
            Exit Sub
        End If
    End Sub
End Class
