' Loads the master data types of company SD_FIRMA from table KASSDA into grid SAANZ, either all of
' them or only those whose BEZ contains the search term in SUEIN. It also fills nine cost type
' dropdowns from KASKOA for company KA_FIRMA. L_HOLE_SA rebuilds dtKASSDA and binds a two-column
' table dtSDA, which makes the grid run SAANZ_InitializeLayout; that handler reads dtKASSDA's row
' count, so the query must finish before binding. Activating a row copies its number into H_NUMMER
' and calls L_ANZ. Every grid handler returns at once while StartMerker is set. Two helpers write
' a numeric editor's value into a DataRow field and put DBNull or a default in place of empty or
' zero values.
Imports VB = Microsoft.VisualBasic
Imports System.IO.Directory
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Printing
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraMessageBox

Partial Friend Class KASSA012
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Allgemeine Definitionen"

    ' Datenbank

    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        ' Writes the editor value as Integer, or, for Nothing, empty text or zero, writes DBNull
        ' when ue_DBNull is True and ue_Wert otherwise. The zero test uses CDbl before CInt
        ' rounds. So 0.3 passes the test and is stored as CInt(0.3) = 0 rather than replaced. With
        ' value 0, ue_DBNull False and ue_Wert 5, the field gets 5.
        If Not CType(ue_UNE, UltraNumericEditor).Value Is Nothing Then
            If CType(ue_UNE, UltraNumericEditor).Value.ToString <> "" Then
                If CDbl(CType(ue_UNE, UltraNumericEditor).Value) <> 0 Then
                    ue_dr.Item(ue_FeldName) = CInt(CType(ue_UNE, UltraNumericEditor).Value)
                ElseIf ue_DBNull = True Then
                    ue_dr.Item(ue_FeldName) = System.DBNull.Value
                Else
                    ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            ElseIf ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        ElseIf ue_DBNull = True Then
            ue_dr.Item(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' Same decisions as UNE2DBInteger, but the zero test already converts with CLng. A value of
    ''' 0.4 therefore counts as zero here and is replaced by DBNull or ue_Wert, while 7.6 is stored
    ''' as 8.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        If Not CType(ue_UNE, UltraNumericEditor).Value Is Nothing Then
            If CType(ue_UNE, UltraNumericEditor).Value.ToString <> "" Then
                If CLng(CType(ue_UNE, UltraNumericEditor).Value) <> 0 Then
                    ue_dr.Item(ue_FeldName) = CLng(CType(ue_UNE, UltraNumericEditor).Value)
                ElseIf ue_DBNull = True Then
                    ue_dr.Item(ue_FeldName) = System.DBNull.Value
                Else
                    ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            ElseIf ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        ElseIf ue_DBNull = True Then
            ue_dr.Item(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If

    End Sub

    ' Oberfläche

    Private Sub KASSA012_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        L_START()

        ' Translation runs after L_START, so it applies to the control texts as L_START leaves
        ' them.
        GL.iBSTranslate.iBSTranslateControl(Me)

        Exit Sub

    End Sub

#End Region

#Region "Befehlsfunktionen"

    ''' <summary>
    ''' Fills SAANZ with master data types. An empty SUEIN lists every type of the company;
    ''' otherwise only matching types are listed. If nothing is found, it shows a one-line message
    ''' with an OK button through ASK and returns without binding.
    ''' </summary>
    Private Sub L_HOLE_SA()

        Dim cmd As New Odbc.OdbcCommand

        iBS_SetStatusText("Einlesen Stammdatenarten aktiv...")

        ' Repaints the form so the status text is visible before the query blocks the UI thread.
        Refresh()

        cmd.Parameters.Clear()

        Try
            If SUEIN.Value = "" Then

                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KASSDA WHERE FIRMA = ? AND NUMMER > ? ORDER BY NUMMER"
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = SD_FIRMA
                ' NUMMER is bound as character data and compared with the string "0", so the
                ' comparison follows the database's character ordering.
                cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                cmd.CommandType = CommandType.Text

                daKASSDA.SelectCommand = cmd

                dtKASSDA = New DataTable
                dtKASSDA.Clear()
                daKASSDA.Fill(dtKASSDA)

                ' ASK reads its texts (T0–T5) and buttons (B0–B5) from ASKText, so every slot is
                ' set, even unused ones, starting from an empty string. In the unfiltered case the
                ' grid is also hidden, because there is nothing to show.
                If dtKASSDA.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Stammdatenarten vorhanden!")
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
                    SAANZ.Hide()
                    Exit Sub
                End If
            Else
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KASSDA WHERE FIRMA = ? AND LOWER(BEZ) LIKE ? ORDER BY NUMMER"
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = SD_FIRMA
                ' Both BEZ and the search term are lowercased and the term is wrapped in %, so the
                ' match is a case-insensitive substring match; for example, "Kasse" becomes
                ' "%kasse%".
                cmd.Parameters.Add("BEZ", Odbc.OdbcType.Char).Value = "%" & LCase(CStr(SUEIN.Value)) & "%"
                cmd.CommandType = CommandType.Text

                daKASSDA.SelectCommand = cmd

                dtKASSDA = New DataTable
                dtKASSDA.Clear()
                daKASSDA.Fill(dtKASSDA)

                ' Unlike the unfiltered branch, the grid is neither hidden nor rebound here, so
                ' the previous result stays visible behind the message.
                If dtKASSDA.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Stammdatenart mit dem Suchbegriff '" & SUEIN.Value & "' gefunden!")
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
                    Exit Sub
                End If
            End If

            ' The progress bar is sized to the row count and advanced once per row by
            ' UPB.PerformStep, then closed with "AUS".
            L_PB_ANZ("EIN", dtKASSDA.Rows.Count)
            dtSDA = New DataTable
            dtSDA.Columns.Add("SNR", GetType(String))
            dtSDA.Columns.Add("BEZ", GetType(String))
            Dim i_wert As Integer = 0
            For i = 0 To dtKASSDA.Rows.Count - 1
                ' Because of ORDER BY NUMMER, ma_1 receives the lowest number in the result.
                If i = 0 Then
                    ma_1 = iBSStr(dtKASSDA.Rows(i).Item("NUMMER")).Trim
                End If
                UPB.PerformStep()
                Dim dr As DataRow = dtKASSDA.Rows(i)
                Dim md As Integer = dtKASSDA.Rows.Count
                Dim myNUMMER As String = iBSStr(dtKASSDA.Rows(i).Item("NUMMER")).Trim
                Dim myBEZ As String = iBSStr(dtKASSDA.Rows(i).Item("BEZ")).Trim
                dtSDA.Rows.Add(New Object() {myNUMMER, myBEZ})
            Next i
            L_PB_ANZ("AUS", 0)
            ' Binding dtSDA makes the grid raise InitializeLayout, which styles the columns and
            ' captions the number column with dtKASSDA's row count.
            SAANZ.DataSource = dtSDA
            SAANZ.Show()
        Catch ex As Exception
            ' Any failure in the query, loop or binding is reported through GL.Fehlermeldung. The
            ' Finally block disposes the command on every path, including the early Exit Sub
            ' returns.
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the grid's own arrow and paging keys with explicit cell actions. Left and Right
    ''' move like Tab and Shift+Tab, and e.Handled stops the grid from handling the key a second
    ''' time. Return is caught but does nothing.
    ''' </summary>
    Private Sub SAANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SAANZ.KeyDown
        If StartMerker Then Exit Sub
        Select Case e.KeyValue
            Case Keys.Up
                SAANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case Keys.Down
                SAANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case Keys.Right
                SAANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
            Case Keys.Left
                SAANZ.PerformAction(UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True
            Case Keys.PageDown
                SAANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case Keys.PageUp
                SAANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
                e.Handled = True
            Case Keys.Home
                SAANZ.PerformAction(UltraGridAction.FirstCellInGrid, False, False)
                e.Handled = True
            Case Keys.End
                SAANZ.PerformAction(UltraGridAction.LastCellInGrid, False, False)
                e.Handled = True
            Case Keys.Return
        End Select
    End Sub

    ''' <summary>
    ''' Moving to another row, by mouse or by the Up/Down handling above, copies that row's SNR into
    ''' H_NUMMER and calls L_ANZ. A failure in either step is reported and does not leave the grid.
    ''' </summary>
    Private Sub SAANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles SAANZ.AfterRowActivate
        If StartMerker Then Exit Sub
        If SAANZ.ActiveRow Is Nothing Then Exit Sub
        Try
            H_NUMMER.Value = iBSStr(SAANZ.ActiveRow.Cells("SNR").Value).Trim
            L_ANZ()
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs when dtSDA is bound. With ZEBRA_EIN set, iBSuGrid_InitFarben sets the grid colours;
    ''' otherwise solid cell and row borders and vertically centred text are used.
    ''' </summary>
    Private Sub SAANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles SAANZ.InitializeLayout
        If ZEBRA_EIN Then
            Call iBSuGrid_InitFarben(SAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            SAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            SAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            SAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        Try
            ' All columns go into the single group T1 on one level, and the group header and
            ' group-by box are hidden, so the grid shows one flat header row.
            Dim band As UltraGridBand = e.Layout.Bands(0)
            band.LevelCount = 1
            band.Groups.Clear()
            band.ClearGroupByColumns()
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")
            CType(e.Layout.GroupByBox, SpecialBoxBase).Hidden = True

            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            ' Clicking selects the whole row, and at most one row can be selected at a time.
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable

            'Status Aktiv
            SAANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            SAANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            SAANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight      'Farbe Hintergrungd (MarkierungsFarbe)
            SAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            SAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Dim tmp_col As UltraGridColumn
            Dim e_col As ColumnEnumerator = band.Columns.GetEnumerator()
            While e_col.MoveNext()

                tmp_col = e_col.Current

                tmp_col.CellActivation = Activation.NoEdit
                tmp_col.Group = band.Groups("T1")

                Select Case tmp_col.Key.ToLower
                    Case "snr"
                        ' The number column's header shows how many rows dtKASSDA holds. For
                        ' example, 12 rows give the caption "12". This relies on L_HOLE_SA having
                        ' filled dtKASSDA before binding.
                        tmp_col.Header.Caption = iBSInt(dtKASSDA.Rows.Count).ToString("#####0")
                        tmp_col.Width = 30
                        tmp_col.Header.Appearance.TextHAlign = HAlign.Center
                        tmp_col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                        tmp_col.Header.Appearance.BackColor = HeaderFarbe
                        tmp_col.CellAppearance.TextHAlign = HAlign.Left
                        tmp_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                        tmp_col.CellAppearance.BackColor = OZANZ_FARBE_H
                        tmp_col.AllowRowFiltering = DefaultableBoolean.False
                        ' Without zebra colouring, the TLANZ colours replace the OZANZ colours
                        ' just set for this column.
                        If ZEBRA_EIN = False Then
                            tmp_col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            tmp_col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                    Case "bez"
                        tmp_col.Header.Caption = "Bezeichnung"
                        tmp_col.Width = 200
                        tmp_col.Header.Appearance.TextHAlign = HAlign.Left
                        tmp_col.Header.Appearance.BackColor = HeaderFarbe
                        tmp_col.CellAppearance.TextHAlign = HAlign.Left
                        tmp_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                        tmp_col.CellAppearance.BackColor = OZANZ_FARBE_H
                        tmp_col.AllowRowFiltering = DefaultableBoolean.False
                        tmp_col.Level = 0
                        tmp_col.Level = 0
                        If ZEBRA_EIN = False Then
                            tmp_col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            tmp_col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                    ' Any column other than SNR and BEZ is hidden; dtSDA itself only creates these
                    ' two.
                    Case Else
                        tmp_col.Hidden = True
                End Select

            End While

            Dim idx As Integer = 0
            ' Fixes the display order to number first, then description, whatever the column order
            ' of the source.
            e.Layout.Bands(0).Columns.Item("SNR").Header.VisiblePosition = idx
            idx = idx + 1
            e.Layout.Bands(0).Columns.Item("BEZ").Header.VisiblePosition = idx
            idx = idx + 1
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' Leaving here on an error also skips the active-row colours and the grid translation
            ' below.
            Exit Sub
        End Try

        Try
            Dim b As Infragistics.Win.UltraWinGrid.UltraGridBand

            Dim enumerator As BandEnumerator
            enumerator = SAANZ.DisplayLayout.Bands.GetEnumerator()
            ' Every band, not only the first, gets the active-row colours AKT_ZEILE_V and
            ' AKT_ZEILE_H.
            While enumerator.MoveNext()
                b = enumerator.Current
                With b.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            End While
        Catch ex As Exception

            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub

        End Try

        GL.iBSTranslate.iBSTranslateGrid(SAANZ)

    End Sub

    ''' <summary>
    ''' Loads the cost types of company KA_FIRMA in NUMMER order into one lookup table. The key is
    ''' the trimmed NUMMER, and the display text is number and short name joined by a space; for
    ''' example, "7" and "Miete" give "7 Miete".
    ''' </summary>
    Private Sub L_HOLE_KA()

        Dim cmd As New Odbc.OdbcCommand

        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? ORDER BY NUMMER ASC"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KA_FIRMA
            cmd.CommandType = CommandType.Text

            daKASKOA.SelectCommand = cmd

            dtKASKOA = New DataTable
            daKASKOA.Fill(dtKASKOA)

            ' The same DD_dt instance is the data source of all nine dropdowns, so they all offer
            ' exactly the same entries.
            Dim DD_dt As New DataTable
            DD_dt.Columns.Add("KEY", GetType(String))
            DD_dt.Columns.Add("DAT", GetType(String))
            For i = 0 To dtKASKOA.Rows.Count - 1
                Dim KEY As String = iBSStr(dtKASKOA.Rows(i).Item("NUMMER")).Trim
                Dim DAT As String = iBSStr(dtKASKOA.Rows(i).Item("KBEZ")).Trim
                DD_dt.Rows.Add(New Object() {KEY, KEY & " " & DAT})
            Next i
            DD_KA.DataSource = DD_dt
            ' Each dropdown displays DAT but stores KEY as its value, so the bound cell holds only
            ' the number, not the combined text.
            DD_KA.DisplayMember = "DAT"
            DD_KA.ValueMember = "KEY"
            DD_KA_LOHN.DataSource = DD_dt
            DD_KA_LOHN.DisplayMember = "DAT"
            DD_KA_LOHN.ValueMember = "KEY"
            DD_KA_BST.DataSource = DD_dt
            DD_KA_BST.DisplayMember = "DAT"
            DD_KA_BST.ValueMember = "KEY"
            DD_KA_AFA.DataSource = DD_dt
            DD_KA_AFA.DisplayMember = "DAT"
            DD_KA_AFA.ValueMember = "KEY"
            DD_KA_ZINS.DataSource = DD_dt
            DD_KA_ZINS.DisplayMember = "DAT"
            DD_KA_ZINS.ValueMember = "KEY"
            DD_KA_STEUER.DataSource = DD_dt
            DD_KA_STEUER.DisplayMember = "DAT"
            DD_KA_STEUER.ValueMember = "KEY"
            DD_KA_VERSI.DataSource = DD_dt
            DD_KA_VERSI.DisplayMember = "DAT"
            DD_KA_VERSI.ValueMember = "KEY"
            DD_KA_REP.DataSource = DD_dt
            DD_KA_REP.DisplayMember = "DAT"
            DD_KA_REP.ValueMember = "KEY"
            DD_KA_REIFEN.DataSource = DD_dt
            DD_KA_REIFEN.DisplayMember = "DAT"
            DD_KA_REIFEN.ValueMember = "KEY"
        Catch ex As Exception
            ' A query or binding failure is reported; the dropdowns then keep whatever data source
            ' they had before. The command is disposed in every case.
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Lays out DD_KA only. It shows a single visible column, DAT, captioned "Kostenart" and 140
    ''' wide, and hides KEY, which still serves as the value member.
    ''' </summary>
    Private Sub DD_KA_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA.InitializeLayout

        Try

            Dim band As UltraGridBand = e.Layout.Bands(0)

            'Status Aktiv
            DD_KA.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.LevelCount = 1
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")
            ' Hiding the group-by box and using one group on a single level keeps the dropdown to
            ' a plain one-column list.
            CType(e.Layout.GroupByBox, SpecialBoxBase).Hidden = True

            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            Dim tmp_col As UltraGridColumn
            Dim e_col As ColumnEnumerator = band.Columns.GetEnumerator()
            While e_col.MoveNext()

                tmp_col = e_col.Current

                tmp_col.CellActivation = Activation.NoEdit
                tmp_col.Group = band.Groups("T1")

                Select Case tmp_col.Key.ToLower
                    Case "dat"
                        tmp_col.Header.Caption = "Kostenart"
                        tmp_col.Header.ToolTipText = "Kostenart."
                        tmp_col.Width = 140
                        tmp_col.Header.Appearance.TextHAlign = HAlign.Left
                        tmp_col.Header.Appearance.BackColor = HeaderFarbe
                        tmp_col.CellAppearance.TextHAlign = HAlign.Left
                        tmp_col.AllowRowFiltering = DefaultableBoolean.False
                        tmp_col.Level = 0
                    Case Else
                        tmp_col.Hidden = True

                End Select

            End While

            Dim idx As Integer = 0
            ' DAT is placed first. Since it is the only visible column, this mainly guards against
            ' a different column order in the source.
            e.Layout.Bands(0).Columns.Item("DAT").Header.VisiblePosition = idx
            idx = idx + 1
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

    End Sub

#End Region

End Class
