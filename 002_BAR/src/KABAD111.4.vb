' Fills and drives two lookup grids: MWANZ shows rows of GLSL_UST and ZBANZ shows rows of GLZB.
' L_HOLE_MW and L_HOLE_ZB each start by reading the FIGLOBAL parameter row from FISTAMM, which
' decides the firm number and group to query. Each then loads the matching table, binds it to its
' grid and shows the grid; when nothing is found, it passes a message to ASK() and hides the grid
' instead. Key and mouse handlers on each grid copy the number in the active row into the input
' field named by AKT_FELD. MWANZ_InitializeLayout sets the columns and colours of MWANZ when that
' grid raises InitializeLayout.
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Partial Friend Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Works out the firm and group for GLSL_UST, loads its rows ordered by SL_UST and shows them
    ''' in MWANZ. The grid is unbound first, so an early exit leaves no stale rows showing.
    ''' </summary>
    Public Sub L_HOLE_MW()
        MWANZ.DataSource = Nothing

        ' These defaults stay in force whenever the parameter lookup finds no row or fails: the
        ' firm from US_FIRMA and the group "GLOBAL".
        Dim [Global] As Boolean = False
        Dim Grp_Prog As String = ""
        Dim Firma_US As Integer = US_FIRMA
        Dim GruppenName As String = "GLOBAL"

        Using cmdTemp As New OdbcCommand
            Try
                cmdTemp.Parameters.Clear()
                cmdTemp.Connection = cnnPGMDBIBS
                ' Reads the parameter record for the firm. Only the first returned row is used,
                ' and its DATEN string is queried by key through GetItemID.
                cmdTemp.CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"
                cmdTemp.Parameters.Add("FIRMA", OdbcType.Int).Value = Firma_US
                cmdTemp.Parameters.Add("IDENT", OdbcType.Char).Value = "PARA"
                cmdTemp.Parameters.Add("SO_NR", OdbcType.Char).Value = "FIGLOBAL"
                cmdTemp.Parameters.Add("BENUTZER", OdbcType.Char).Value = "*"

                cmdTemp.CommandType = CommandType.Text
                ' daFISTAMM and dtFISTAMM are form-level and shared with L_HOLE_ZB. Each call
                ' replaces dtFISTAMM with a fresh table before filling it.
                daFISTAMM.SelectCommand = cmdTemp
                dtFISTAMM = New DataTable
                daFISTAMM.Fill(dtFISTAMM)

                If dtFISTAMM.Rows.Count > 0 Then
                    ' A DBNull DATEN cannot convert to String and throws here; the empty Catch
                    ' swallows that, so the defaults remain.
                    Dim DATEN As String = dtFISTAMM.Rows(0)!DATEN
                    If iBSStr(GetItemID(DATEN, "GLOBAL")).Trim = "T" Then
                        [Global] = True
                    Else
                        [Global] = False
                    End If

                    Grp_Prog = iBSStr(GetItemID(DATEN, "SL_UST")).Trim
                    ' The query switches to the shared group only when GLOBAL is "T" and SL_UST is
                    ' "G". For example, if GetItemID yields T, G and X for GLOBAL, SL_UST and
                    ' SL_UST_GRP, the next query uses FIRMA 0 and GRP X. Any other combination
                    ' keeps US_FIRMA with GRP "GLOBAL".
                    If [Global] And Grp_Prog = "G" Then
                        GruppenName = iBSStr(GetItemID(DATEN, "SL_UST_GRP")).Trim
                        Firma_US = 0
                    End If
                End If
            Catch ex As Exception
            End Try

        End Using

        ' Any failure in the parameter lookup above is dropped silently, so this query still runs
        ' with whatever firm and group had been set by then.
        Using cmdTemp As New OdbcCommand
            Try
                cmdTemp.Parameters.Clear()
                cmdTemp.Connection = cnnPGMDBIBS
                cmdTemp.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? ORDER BY SL_UST"
                cmdTemp.Parameters.Add("FIRMA", OdbcType.Int).Value = Firma_US
                cmdTemp.Parameters.Add("GRP", OdbcType.Char).Value = GruppenName
                cmdTemp.CommandType = CommandType.Text
                daGLSL_UST.SelectCommand = cmdTemp
                dtGLSL_UST = New DataTable
                daGLSL_UST.Fill(dtGLSL_UST)
                ' An empty result builds the ASKText item string for ASK(). T0 holds the message
                ' with the firm number, T1 to T5 are blank, B0 is the single OK button, B1 to B5
                ' are blank and BI is "W". DollarStatus is reset to 0 before the call.
                If dtGLSL_UST.Rows.Count = 0 Then
                    ASKText = "" : PutItemID(ASKText, "T0", "Keine Umsatzsteuerdaten in der [US]-Firma: '" & Firma_US & "'gefunden!")
                    PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "W") : DollarStatus = 0 : ASK()
                    ' The grid is hidden and stays unbound, so MWANZ.Show() below is never reached
                    ' on this path.
                    MWANZ.Hide() : Exit Sub
                End If
            Catch ex As Exception
                ' A query failure is handed to GL.Fehlermeldung with the current stack trace and
                ' the exception. The method then leaves without calling Show, and the grid keeps
                ' whatever visibility it had.
                Dim ST As New StackTrace()
                Dim FM As New GL.Fehlermeldung(ST, ex, False)
                Exit Sub
            Finally
            End Try
        End Using

        Try
            ' Binding the table raises MWANZ_InitializeLayout, which expects the columns SL_UST,
            ' BEZ and SATZ.
            MWANZ.DataSource = dtGLSL_UST
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FM As New GL.Fehlermeldung(ST, ex, False)
            Exit Sub
        End Try

        MWANZ.Show()

    End Sub
    ''' <summary>
    ''' While StartMerker is set, keys get the grid's default handling. Otherwise each navigation
    ''' key is mapped to an explicit cell move and marked handled, so the grid does not process it a
    ''' second time.
    ''' </summary>
    Private Sub MWANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles MWANZ.KeyDown
        If StartMerker Then Exit Sub
        Select Case e.KeyValue


            Case Keys.Up
                MWANZ.PerformAction(UltraGridAction.AboveCell)
                e.Handled = True
            Case Keys.Down
                MWANZ.PerformAction(UltraGridAction.BelowCell)
                e.Handled = True
            Case Keys.Right
                ' Left and Right move in tab order rather than through plain column steps.
                MWANZ.PerformAction(UltraGridAction.NextCellByTab)
                e.Handled = True
            Case Keys.Left
                MWANZ.PerformAction(UltraGridAction.PrevCellByTab)
                e.Handled = True
            Case Keys.PageDown
                MWANZ.PerformAction(UltraGridAction.PageDownCell)
                e.Handled = True
            Case Keys.PageUp
                MWANZ.PerformAction(UltraGridAction.PageUpCell)
                e.Handled = True
            Case Keys.Home
                MWANZ.PerformAction(UltraGridAction.FirstCellInRow)
                e.Handled = True
            Case Keys.End
                MWANZ.PerformAction(UltraGridAction.LastCellInRow)
                e.Handled = True
            Case Keys.Enter
                ' Enter fills USTNR_SR when that field is the current one, otherwise USTNR, and
                ' then moves focus to the field it filled.
                If MWANZ.ActiveRow Is Nothing Then Exit Sub
                If AKT_FELD = "USTNR_SR" Then
                    USTNR_SR.Value = iBSInt(MWANZ.ActiveRow.Cells("SL_UST").Value)
                    USTNR_SR.Focus()
                Else
                    USTNR.Value = iBSInt(MWANZ.ActiveRow.Cells("SL_UST").Value)
                    USTNR.Focus()
                End If
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' A click copies the active row's SL_UST into USTNR or USTNR_SR, whichever one AKT_FELD names.
    ''' Unlike Enter, any other AKT_FELD value changes nothing, and focus is never moved.
    ''' </summary>
    Private Sub MWANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles MWANZ.MouseClick
        If MWANZ.ActiveRow Is Nothing Then Exit Sub
        If AKT_FELD = "USTNR" Then
            USTNR.Value = iBSInt(MWANZ.ActiveRow.Cells("SL_UST").Value)
        ElseIf AKT_FELD = "USTNR_SR" Then
            USTNR_SR.Value = iBSInt(MWANZ.ActiveRow.Cells("SL_UST").Value)
        End If
    End Sub

    ''' <summary>
    ''' Sets up the single band of MWANZ. Every column is made read-only and placed in one group
    ''' with no visible header, and only SL_UST, BEZ and SATZ stay visible, in that order. Colours,
    ''' the saved layout and translation are applied after that.
    ''' </summary>
    Private Sub MWANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles MWANZ.InitializeLayout
        ' With ZEBRA_EIN set, colours come from iBSuGrid_InitFarben. Otherwise dotted borders are
        ' used, and each visible column gets OZANZ_FARBE_V and OZANZ_FARBE_H in the loop below.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(MWANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
        Else
            MWANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Dotted
            MWANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Dotted
            MWANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        Try
            Dim current_band As UltraGridBand = e.Layout.Bands(0)

            ' One level, plus the single group T1 that every column is put into, gives a flat
            ' single-row layout with no visible group header.
            current_band.LevelCount = 1

            current_band.Groups.Clear()
            current_band.GroupHeadersVisible = False
            current_band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
            ' Only one row can be selected, which matches the single value the handlers copy out.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always

            Me.MWANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.MWANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Dim column As UltraGridColumn
            For Each column In current_band.Columns
                ' Disabled cells cannot be entered or edited, so the grid serves only to pick a
                ' row.
                column.CellActivation = Activation.Disabled

                column.Group = current_band.Groups("T1")
                Select Case column.Key.ToLower
                    Case "sl_ust"
                        column.Header.Caption = "Nr"
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        If Not ZEBRA_EIN Then column.CellAppearance.ForeColor = OZANZ_FARBE_V : column.CellAppearance.BackColor = OZANZ_FARBE_H
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0
                    Case "bez"
                        column.Header.Caption = "Bezeichnung"
                        column.Width = 200
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        If Not ZEBRA_EIN Then column.CellAppearance.ForeColor = OZANZ_FARBE_V : column.CellAppearance.BackColor = OZANZ_FARBE_H
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0
                    Case "satz"
                        column.Header.Caption = "%"
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = HAlign.Center
                        column.CellAppearance.TextHAlign = HAlign.Center
                        column.Header.Appearance.BackColor = HeaderFarbe
                        If Not ZEBRA_EIN Then column.CellAppearance.ForeColor = OZANZ_FARBE_V : column.CellAppearance.BackColor = OZANZ_FARBE_H
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0
                    ' Every other column of the table is hidden and kept out of the column
                    ' chooser, so users cannot bring it back.
                    Case Else
                        column.Hidden = True
                        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select

            Next column
            ' Visible positions 0, 1 and 2 put Nr, Bezeichnung and % from left to right. A missing
            ' column throws here, and the Catch then skips all remaining setup, including the
            ' active-row colours, the saved layout and translation.
            Dim Position As Integer
            Position = 0
            e.Layout.Bands(0).Columns("SL_UST").Header.VisiblePosition = Position : Position += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = Position : Position += 1
            e.Layout.Bands(0).Columns("SATZ").Header.VisiblePosition = Position : Position += 1

        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FM As New GL.Fehlermeldung(ST, ex, False)
            Exit Sub
        End Try

        ' The active-row colours AKT_ZEILE_V and AKT_ZEILE_H are set on every band, but only in
        ' zebra mode.
        If ZEBRA_EIN Then
            Try
                For Each S_Band As UltraGridBand In MWANZ.DisplayLayout.Bands
                    With S_Band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V : .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next

            Catch ex As Exception
                Dim ST As New StackTrace()
                Dim FM As New GL.Fehlermeldung(ST, ex, False)
                Exit Sub
            End Try

        End If

        ' The saved layout is loaded only after all defaults are set, so it is applied last;
        ' iBSTranslateGrid runs after that.
        If MWANZ.iBSLayoutVerwalten Then MWANZ.iBSLayoutLaden()
        GL.iBSTranslate.iBSTranslateGrid(MWANZ)

    End Sub

    ''' <summary>
    ''' Follows the same steps as L_HOLE_MW but for GLZB, ordered by ZB. It starts from ZB_FIRMA and
    ''' reads the program flag under the key ZB, yet still takes the group name from SL_UST_GRP.
    ''' </summary>
    Private Sub L_HOLE_ZB()
        ZBANZ.DataSource = Nothing

        Dim [Global] As Boolean = False
        Dim Grp_Prog As String = ""
        Dim Firma_ZB As Integer = ZB_FIRMA
        Dim GruppenName As String = "GLOBAL"

        Using cmdTemp As New OdbcCommand
            Try
                cmdTemp.Parameters.Clear()
                cmdTemp.Connection = cnnPGMDBIBS
                cmdTemp.CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"
                cmdTemp.Parameters.Add("FIRMA", OdbcType.Int).Value = Firma_ZB
                cmdTemp.Parameters.Add("IDENT", OdbcType.Char).Value = "PARA"
                cmdTemp.Parameters.Add("SO_NR", OdbcType.Char).Value = "FIGLOBAL"
                cmdTemp.Parameters.Add("BENUTZER", OdbcType.Char).Value = "*"

                cmdTemp.CommandType = CommandType.Text
                daFISTAMM.SelectCommand = cmdTemp
                dtFISTAMM = New DataTable
                daFISTAMM.Fill(dtFISTAMM)

                If dtFISTAMM.Rows.Count > 0 Then
                    Dim DATEN As String = dtFISTAMM.Rows(0)!DATEN
                    If iBSStr(GetItemID(DATEN, "GLOBAL")).Trim = "T" Then
                        [Global] = True
                    Else
                        [Global] = False
                    End If

                    Grp_Prog = iBSStr(GetItemID(DATEN, "ZB")).Trim
                    ' Firm 0 and the SL_UST_GRP group are used only when GLOBAL is "T" and the ZB
                    ' entry is "G". Otherwise the query uses ZB_FIRMA with the group "GLOBAL".
                    If [Global] And Grp_Prog = "G" Then
                        GruppenName = iBSStr(GetItemID(DATEN, "SL_UST_GRP")).Trim
                        Firma_ZB = 0
                    End If
                End If
            Catch ex As Exception
            End Try

        End Using

        ' As in L_HOLE_MW, a failure in the parameter lookup above is dropped silently.
        Using cmdTemp As New OdbcCommand
            Try
                cmdTemp.Parameters.Clear()
                cmdTemp.Connection = cnnPGMDBIBS
                cmdTemp.CommandText = "SELECT * FROM GLZB WHERE FIRMA = ? AND GRP = ? ORDER BY ZB"
                cmdTemp.Parameters.Add("FIRMA", OdbcType.Int).Value = Firma_ZB
                cmdTemp.Parameters.Add("GRP", OdbcType.Char).Value = GruppenName
                cmdTemp.CommandType = CommandType.Text
                daGLZB.SelectCommand = cmdTemp
                dtGLZB = New DataTable
                daGLZB.Fill(dtGLZB)
                ' With no rows, this builds the same ASKText message as in L_HOLE_MW, naming
                ' Firma_ZB. ZBANZ is then hidden and stays unbound.
                If dtGLZB.Rows.Count = 0 Then
                    ASKText = "" : PutItemID(ASKText, "T0", "Keine Zahlungsbedingungen in der [ZB]-Firma: '" & Firma_ZB & "'gefunden!")
                    PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "W") : DollarStatus = 0 : ASK()
                    ZBANZ.Hide() : Exit Sub
                End If
            Catch ex As Exception
                Dim ST As New StackTrace()
                Dim FM As New GL.Fehlermeldung(ST, ex, False)
                Exit Sub
            Finally
            End Try
        End Using

        Try
            Try
                ' A failed bind is passed to GL.Fehlermeldung, and ZBANZ.Show() is skipped.
                ZBANZ.DataSource = dtGLZB
            Catch ex As Exception
                Dim ST As New StackTrace()
                Dim FM As New GL.Fehlermeldung(ST, ex, False)
                Exit Sub
            End Try
        Finally

        End Try


        ZBANZ.Show()
    End Sub

    ''' <summary>
    ''' Uses the same key mapping as MWANZ_KeyDown. Enter writes the active row's ZB into ZB_SR when
    ''' AKT_FELD is "ZB_SR", otherwise into ZB, and then focuses the field it filled.
    ''' </summary>
    Private Sub ZBANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles ZBANZ.KeyDown
        If StartMerker Then Exit Sub
        Select Case e.KeyValue


            Case Keys.Up
                ZBANZ.PerformAction(UltraGridAction.AboveCell)
                e.Handled = True
            Case Keys.Down
                ZBANZ.PerformAction(UltraGridAction.BelowCell)
                e.Handled = True
            Case Keys.Right
                ZBANZ.PerformAction(UltraGridAction.NextCellByTab)
                e.Handled = True
            Case Keys.Left
                ZBANZ.PerformAction(UltraGridAction.PrevCellByTab)
                e.Handled = True
            Case Keys.PageDown
                ZBANZ.PerformAction(UltraGridAction.PageDownCell)
                e.Handled = True
            Case Keys.PageUp
                ZBANZ.PerformAction(UltraGridAction.PageUpCell)
                e.Handled = True
            Case Keys.Home
                ZBANZ.PerformAction(UltraGridAction.FirstCellInRow)
                e.Handled = True
            Case Keys.End
                ZBANZ.PerformAction(UltraGridAction.LastCellInRow)
                e.Handled = True
            Case Keys.Enter
                If ZBANZ.ActiveRow Is Nothing Then Exit Sub
                If AKT_FELD = "ZB_SR" Then
                    ZB_SR.Value = iBSInt(ZBANZ.ActiveRow.Cells("ZB").Value)
                    ZB_SR.Focus()
                Else
                    ZB.Value = iBSInt(ZBANZ.ActiveRow.Cells("ZB").Value)
                    ZB.Focus()
                End If
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Unlike MWANZ_MouseClick, any AKT_FELD value other than "ZB_SR" fills ZB. Focus is not moved.
    ''' </summary>
    Private Sub ZBANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles ZBANZ.MouseClick
        If ZBANZ.ActiveRow Is Nothing Then Exit Sub
        If AKT_FELD = "ZB_SR" Then
            ZB_SR.Value = iBSInt(ZBANZ.ActiveRow.Cells("ZB").Value)
        Else
            ZB.Value = iBSInt(ZBANZ.ActiveRow.Cells("ZB").Value)
        End If
    End Sub
End Class
