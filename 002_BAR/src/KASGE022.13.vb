' Fills the catalog pickers of this form from table KASKAT and fills the wage grid from KASLON.
' One query per catalog type runs for the company in BAR_Global.KT_FIRMA: type G fills the toolbar
' combo tscb_KAT and the drop-down DD_KAT, type L fills DD_KT_LO and type M fills DD_KT_MA.
' Choosing a catalog in tscb_KAT or DD_KAT clears SUEIN and reloads through L_HOLE_GE and L_ANZ,
' with StartMerker set so nested change events return early. The InitializeLayout handlers show
' only the BEZ column of each drop-down. L_HOLE_LO builds a display table for LOANZ, whose click
' and activate events copy the chosen row into LO_GRU and LO_STD.
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Partial Friend Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Laden-Katalog"
    ''' <summary>
    ''' The three queries share one OdbcCommand and reuse the form table dtKASKAT, which is replaced
    ''' by each query, so after this method it holds the M rows. An empty G result shows a message
    ''' and ends the form, while an empty L or M result only shows a message and binds an empty
    ''' list.
    ''' </summary>
    Private Sub L_HOLE_KT()
        iBS_SetStatusText("Einlesen Kataloge aktiv...")

        Dim aktkat As String = ""
        Dim dtKats As New DataTable
        Dim cmd As New OdbcCommand
        Dim errmld As GL.Fehlermeldung
        ' The command is reused for all three queries, so its parameters are cleared each time;
        ' the ? placeholders are bound by position, in the order FIRMA then TYP.
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND TYP = ? ORDER BY NUMMER ASC"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.KT_FIRMA
            cmd.Parameters.Add("TYP", OdbcType.Char).Value = "G"
            cmd.CommandType = CommandType.Text
            daKASKAT.SelectCommand = cmd
            dtKASKAT = New DataTable
            daKASKAT.Fill(dtKASKAT)
            ' The ASK dialog is built from keyed items: T0 to T5 are text lines and B0 to B5 are
            ' buttons. Only T0 and B0 are filled, and each other key is set to empty so that text
            ' left in the shared BAR_Global.ASKText cannot show.
            If dtKASKAT.Rows.Count = 0 Then
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es sind keine Kataloge vorhanden!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()

                ' With no G catalogs the form is closed through L_ENDE, and the Exit Sub skips the
                ' L and M queries and all binding below.
                L_ENDE()
                Exit Sub
            End If

            ' KEY holds the catalog number and BEZ the name; DD_KAT uses them as ValueMember and
            ' DisplayMember.
            dtKats.Columns.Add("KEY", GetType(String))
            dtKats.Columns.Add("BEZ", GetType(String))
            For Each ro As DataRow In dtKASKAT.Rows
                dtKats.Rows.Add(iBSStr(ro.Item("NUMMER")).Trim, iBSStr(ro.Item("BEZ")).Trim)
                ' Combo entries have the form "NUMMER-BEZ", such as "12-Bau"; the change handler
                ' and the preselect loop below recover the number by splitting at "-".
                tscb_KAT.Items.Add(iBSStr(ro.Item("NUMMER")).Trim & "-" & iBSStr(ro.Item("BEZ")).Trim)
                ' Keeps the first catalog number in ascending NUMMER order.
                If aktkat = "" Then aktkat = ro.Item("NUMMER").Trim
            Next
        Catch ex As Exception
            ' An error is logged and control still goes on to the binding below, which may then
            ' bind a partly filled table.
            errmld = New GL.Fehlermeldung(New StackTrace, ex, False)
        Finally
            cmd.Dispose()
        End Try

        DD_KAT.DataSource = dtKats
        DD_KAT.DisplayMember = "BEZ"
        DD_KAT.ValueMember = "KEY"
        ' Preselects the catalog stored in uk_ge. Setting Value can raise DD_KAT_ValueChanged,
        ' which returns early only while StartMerker is True.
        DD_KAT.Value = uk_ge
        Dim i As Integer
        Dim ss1() As String
        ' dtKASKAT still holds the G rows here, one per combo entry, so index i pairs each row
        ' with its entry. For example, "12-Bau" splits to {"12","Bau"}, and if uk_ge is "12" the
        ' combo text becomes "12-Bau", which raises tscb_KAT_TextChanged.
        For i = 0 To dtKASKAT.Rows.Count - 1
            ss1 = tscb_KAT.ComboBox.Items(i).split("-")
            If iBSStr(ss1(0)) = uk_ge Then tscb_KAT.Text = tscb_KAT.ComboBox.Items(i)
        Next
        tscb_KAT.ComboBox.Width = 300
        tscb_KAT.ComboBox.BackColor = Color.Beige

        Dim dtLKats As New DataTable
        ' From here dtKASKAT is replaced by the L (wage) catalogs.
        cmd.Parameters.Clear()
        Dim ric As DataRow
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND TYP = ? ORDER BY NUMMER ASC"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.KT_FIRMA
            cmd.Parameters.Add("TYP", OdbcType.Char).Value = "L"
            cmd.CommandType = CommandType.Text
            daKASKAT.SelectCommand = cmd
            dtKASKAT = New DataTable
            daKASKAT.Fill(dtKASKAT)
            ' There is no Exit Sub here, so after the message the columns are still added and an
            ' empty table is bound.
            If dtKASKAT.Rows.Count = 0 Then
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Keine Lohnkataloge vorhanden!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
            End If

            dtLKats.Columns.Add("KEY", GetType(String))
            dtLKats.Columns.Add("BEZ", GetType(String))
            For Each ric In dtKASKAT.Rows
                dtLKats.Rows.Add(iBSStr(ric.Item("NUMMER")).Trim, iBSStr(ric.Item("BEZ")).Trim)
            Next
        Catch ex As Exception
            errmld = New GL.Fehlermeldung(New StackTrace, ex, False)
        Finally
            cmd.Dispose()
        End Try

        ' Bound without a preselected value.
        DD_KT_LO.DataSource = dtLKats
        DD_KT_LO.DisplayMember = "BEZ"
        DD_KT_LO.ValueMember = "KEY"

        Dim dtMKats As New DataTable
        ' Same reuse of cmd and dtKASKAT, now for type M (material) catalogs.
        cmd.Parameters.Clear()
        Dim Rok As DataRow
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND TYP = ? ORDER BY NUMMER ASC"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.KT_FIRMA
            cmd.Parameters.Add("TYP", OdbcType.Char).Value = "M"
            cmd.CommandType = CommandType.Text
            daKASKAT.SelectCommand = cmd
            dtKASKAT = New DataTable
            daKASKAT.Fill(dtKASKAT)
            If dtKASKAT.Rows.Count = 0 Then
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Keine Materialkataloge vorhanden!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
            End If

            dtMKats.Columns.Add("KEY", GetType(String))
            dtMKats.Columns.Add("BEZ", GetType(String))
            For Each Rok In dtKASKAT.Rows
                ' The number is added to the display text, such as "Stahl (Katalog = 3)", because
                ' the KEY column is hidden in DD_KT_MA_InitializeLayout.
                dtMKats.Rows.Add(iBSStr(Rok.Item("NUMMER")).Trim, iBSStr(Rok.Item("BEZ")).Trim & " (Katalog = " & iBSStr(Rok.Item("NUMMER")).Trim & ")")
            Next
        Catch ex As Exception
            errmld = New GL.Fehlermeldung(New StackTrace, ex, False)
        Finally
            cmd.Dispose()
        End Try

        DD_KT_MA.DataSource = dtMKats
        DD_KT_MA.DisplayMember = "BEZ"
        DD_KT_MA.ValueMember = "KEY"

    End Sub
#End Region

#Region "tscb_KAT_TextChanged"
    ''' <summary>
    ''' Reacts to a new combo selection; the catalog key is the text before the first "-".
    ''' </summary>
    Private Sub tscb_KAT_TextChanged(sender As Object, e As EventArgs) Handles tscb_KAT.TextChanged
        If StartMerker Then Exit Sub

        Dim SS1() As String = tscb_KAT.Text.Split("-")
        ' Stops on empty text or text that starts with "-", so DD_KAT keeps its value.
        If iBSStr(SS1(0)).Trim = "" Then Exit Sub
        DD_KAT.Value = iBSStr(SS1(0)).Trim

        SUEIN.Value = ""

        ' StartMerker is set only after DD_KAT.Value has changed, and it guards the events raised
        ' during L_HOLE_GE and L_ANZ.
        StartMerker = True
        L_HOLE_GE()
        ' If L_HOLE_GE leaves dtKASGER empty, L_ANZ is skipped and focus goes straight to
        ' H_NUMMER.
        If dtKASGER.Rows.Count = 0 Then
            StartMerker = False
            H_NUMMER.Focus()

        Else
            L_ANZ()
            StartMerker = False
            ' H_NUMMER takes GNR of the first row of dtGER; if that row cannot be read, for
            ' example because dtGER has no rows, the field is blanked instead.
            Try
                H_NUMMER.Value = iBSStr(dtGER.Rows(0).Item("GNR")).Trim
            Catch ex As Exception
                H_NUMMER.Value = ""
            End Try
            H_NUMMER.Focus()
        End If
    End Sub

#End Region

#Region "DD_KAT_ValueChanged"
    ''' <summary>
    ''' Does the same reload as the combo handler, but leaves the combo text and H_NUMMER unchanged.
    ''' </summary>
    Private Sub DD_KAT_ValueChanged(sender As Object, e As EventArgs) Handles DD_KAT.ValueChanged
        If StartMerker Then Exit Sub

        SUEIN.Value = ""

        StartMerker = True
        L_HOLE_GE()
        If dtKASGER.Rows.Count = 0 Then
            StartMerker = False
            H_NUMMER.Focus()

        Else
            L_ANZ()
            StartMerker = False

            H_NUMMER.Focus()
        End If
    End Sub
#End Region

#Region "DD_KAT_InitializeLayout"
    ''' <summary>
    ''' Lays out DD_KAT as a single column without headers: each column except BEZ is hidden, and
    ''' keys are compared in lower case.
    ''' </summary>
    Private Sub DD_KAT_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DD_KAT.InitializeLayout
        Try
            Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            DD_KAT.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KAT.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            Band.ColHeadersVisible = False
            Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each column In Band.Columns
                column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case column.Key.ToLower()
                    Case "bez"
                        column.Header.Caption = "Bezeichnung"
                        column.Width = 333
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        column.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case Else
                        column.Hidden = True
                End Select
            Next
            ' Posi goes from -1 to 0, so BEZ becomes the first visible column.
            Dim Posi As Integer = -1
            Posi += 1
            ' If no BEZ column exists, the lookup throws and the error is logged by the outer
            ' Catch.
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = Posi

        Catch ex As Exception
            Dim errmld As GL.Fehlermeldung = New GL.Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub

#End Region

#Region "DD_KT_LO_InitializeLayout"
    ''' <summary>
    ''' Same layout as DD_KAT_InitializeLayout, applied to the wage catalog drop-down.
    ''' </summary>
    Private Sub DD_KT_LO_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DD_KT_LO.InitializeLayout
        Try
            Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            DD_KT_LO.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KT_LO.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            Band.ColHeadersVisible = False
            Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each column In Band.Columns
                column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case column.Key.ToLower()
                    Case "bez"
                        column.Header.Caption = "Bezeichnung"
                        column.Width = 333
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        column.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case Else
                        column.Hidden = True
                End Select
            Next
            Dim Posi As Integer = -1
            Posi += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = Posi

        Catch ex As Exception
            Dim errmld As GL.Fehlermeldung = New GL.Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub

#End Region

#Region "DD_KT_MA_InitializeLayout"
    ''' <summary>
    ''' Same layout again, for the material catalog drop-down.
    ''' </summary>
    Private Sub DD_KT_MA_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DD_KT_MA.InitializeLayout
        Try
            Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            DD_KT_MA.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KT_MA.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            Band.ColHeadersVisible = False
            Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each column In Band.Columns
                column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ' A failure while setting up one column leaves the whole handler without logging,
                ' so later columns stay visible and the BEZ position is not set.
                Try
                    Select Case column.Key.ToLower()
                        Case "bez"
                            column.Header.Caption = "Bezeichnung"
                            column.Width = 333
                            column.CellAppearance.TextHAlign = HAlign.Left
                            column.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                            column.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                        Case Else
                            column.Hidden = True
                    End Select
                Catch ex As Exception
                    Exit Sub
                End Try
            Next
            Dim Posi As Integer = -1
            Posi += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = Posi

        Catch ex As Exception
            Dim errmld As GL.Fehlermeldung = New GL.Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub


#End Region

#Region "L_HOLE LOHN"
    ''' <summary>
    ''' Loads the wage items of catalog uk_lo for BAR_Global.LO_FIRMA. The filter NUMMER &gt; ? is
    ''' given the character value "0" and sorted by NUMMER.
    ''' </summary>
    Private Sub L_HOLE_LO()
        iBS_SetStatusText("Einlesen Lohndaten aktiv...")
        ' Repaints so that the status text shows before the query blocks the UI.
        Me.Refresh()

        Dim cmd As New OdbcCommand
        Dim errmld As GL.Fehlermeldung
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.LO_FIRMA
            cmd.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_lo
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"

            cmd.CommandType = CommandType.Text
            daKASLON.SelectCommand = cmd
            dtKASLON = New DataTable
            dtKASLON.Clear()
            daKASLON.Fill(dtKASLON)

            ' When there are no rows the grid is hidden and its previous data source is kept.
            If dtKASLON.Rows.Count = 0 Then
                LOANZ.Hide()

                Exit Sub
            End If

            ' This display table holds only strings, so STD reaches the grid already formatted.
            Dim LODT As New DataTable
            LODT.Columns.Add("LNR", GetType(String))
            LODT.Columns.Add("BEZ", GetType(String))
            LODT.Columns.Add("STD", GetType(String))
            LODT.Columns.Add("ME_", GetType(String))

            Dim TAL As Integer = 0
            Dim WNR, WBEZ, WSTD, WME As String

            For i As Integer = 0 To dtKASLON.Rows.Count - 1
                ' The progress bar UPB advances one step for each wage row.
                UPB.PerformStep()
                Dim loro As DataRow = dtKASLON.Rows(i)
                Dim LOANZ6 As Integer = dtKASLON.Rows.Count
                WNR = iBSStr(dtKASLON.Rows(i).Item("NUMMER")).Trim
                WBEZ = iBSStr(dtKASLON.Rows(i).Item("BEZ")).Trim
                WME = iBSStr(dtKASLON.Rows(i).Item("ME")).Trim
                ' The format string groups thousands and keeps three decimals under the current
                ' culture. For example, 1234.5 becomes "1,234.500" under an English culture or
                ' "1.234,500" under a German one.
                WSTD = iBSDec(dtKASLON.Rows(i).Item("STD")).ToString("###,###,##0.000")
                ' A zero STD is shown as a blank cell instead of "0.000".
                If iBSDec(dtKASLON.Rows(i).Item("STD")) = 0 Then WSTD = ""
                LODT.Rows.Add(WNR, WBEZ, WSTD, WME)
            Next

            LOANZ.DataSource = LODT
        Catch ex As Exception
            errmld = New GL.Fehlermeldung(New StackTrace, ex, False)
        Finally
            cmd.Dispose()
        End Try

    End Sub

#End Region

#Region "LOANZ_AfterCellActivate"
    ''' <summary>
    ''' Fires on each cell activation, by keyboard or mouse, and copies only the wage number. LO_STD
    ''' is set only by LOANZ_ClickCell.
    ''' </summary>
    Private Sub LOANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles LOANZ.AfterCellActivate
        If LOANZ.ActiveRow Is Nothing Then Exit Sub

        LO_GRU.Value = iBSStr(LOANZ.ActiveRow.Cells("LNR").Value).Trim

    End Sub


#End Region

#Region "LOANZ_ClickCell"
    ''' <summary>
    ''' A mouse click copies both the wage number and the hours.
    ''' </summary>
    Private Sub LOANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles LOANZ.ClickCell
        If LOANZ.ActiveRow Is Nothing Then Exit Sub

        LO_GRU.Value = iBSStr(LOANZ.ActiveRow.Cells("LNR").Value).Trim
        ' The STD cell holds the formatted text from L_HOLE_LO, which iBSDec converts back into a
        ' number.
        LO_STD.Value = iBSDec(LOANZ.ActiveRow.Cells("STD").Value)

    End Sub


#End Region

End Class
