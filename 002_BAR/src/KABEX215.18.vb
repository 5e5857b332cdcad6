' Sets up the position grid OZANZ, handles menu and combo-box events, and reads single records
' over the shared ODBC connection cnnPGMKAIBS. OZANZ_InitializeLayout builds a one-group layout
' that shows only a check column and four data columns. It then loads any saved layout, applies an
' active-row colour chosen by the text of tscb_POLI, and translates the grid.
' tscb_POLI_TextChanged only recolours the combo and shows a notice, because the row colour is
' read only while the grid layout is initialized. L_LESE_PR and L_ANZ_NO each refill a form-level
' DataTable through its adapter and copy one field into a caller's string or the NOTIZ control.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Ionic
Imports System.Data.Odbc
Imports GL

Partial Class KABEX215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Definitionen"

#Region "Programmweite"

#End Region

#Region "Formalitäten"

#End Region

#End Region

#Region "OZANZ_InitializeLayout"
    ''' <summary>
    ''' Runs whenever OZANZ initializes its layout, so the column setup, saved layout and row colour
    ''' are rebuilt each time the grid is rebound.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        Dim band As UltraGridBand
        Dim i As Integer

        ' The status text is set and the form refreshed before the layout work, so the message is
        ' painted while the grid is being prepared.
        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        Refresh()

        Try

            band = e.Layout.Bands(0)
            ' Uses a single level and one group T1 with hidden group headers, so the grid looks
            ' like a plain column list; the loop below puts every column into T1.
            band.LevelCount = 1

            '##########
            band.Groups.Clear()
            band.GroupHeadersVisible = False

            band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True

            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard

            With e.Layout
                .Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                .Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                .Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                .Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            End With

            ' MARK is placed in T1 at level 0 before the loop, and the loop sets the same values
            ' again.
            band.Columns("MARK").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
            band.Columns("MARK").Group = band.Groups("T1")
            band.Columns("MARK").Level = 0

            For Each o As UltraGridColumn In band.Columns

                With o

                    ' Every column starts read-only; only the MARK case below switches back to
                    ' AllowEdit, so the check box is the one cell the user can change.
                    .CellActivation = Activation.Disabled
                    .Group = band.Groups("T1")

                    ' Keys are lower-cased before matching, so "MARK" and the other upper-case
                    ' keys used below still hit these cases.
                    Select Case .Key.ToLower
                        Case "mark"
                            .Header.Caption = ""
                            .Header.Appearance.Image = My.Resources.go_32
                            .Header.Appearance.ImageHAlign = HAlign.Center
                            .Header.ToolTipText = "Aktiviert: Diese markierte Position wird gedruckt [Markieren: Mausklick oder Leertaste]."
                            .Header.Appearance.TextHAlign = HAlign.Center
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            .Width = 20
                            .CellActivation = Activation.AllowEdit
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0
                            .TabStop = True

                        Case "droz"
                            .Header.Caption = "Position"
                            .Width = 70
                            .Header.Appearance.TextHAlign = HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = HAlign.Left
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0

                        Case "lvm_"
                            .Header.Caption = "LV Menge"
                            .Width = 70
                            .Header.Appearance.TextHAlign = HAlign.Right
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = HAlign.Right
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0

                        Case "dim_"
                            .Header.Caption = "ME"
                            .Width = 40
                            .Header.Appearance.TextHAlign = HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = HAlign.Left
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0

                        Case "kurz"
                            .Header.Caption = "Kurztext"
                            .Width = 200
                            .Header.Appearance.TextHAlign = HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = HAlign.Left
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0

                        ' Any column not named above is hidden, so a new column in the data source
                        ' stays invisible until it gets its own case here.
                        Case Else
                            .Hidden = True

                    End Select

                End With

            Next

            ' Fixes the left-to-right order MARK, DROZ, LVM_, DIM_, KURZ as visible positions 0 to
            ' 4, whatever order the columns arrive in.
            i = 0

            e.Layout.Bands(0).Columns("MARK").Header.VisiblePosition = i
            i += 1
            e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = i
            i += 1
            e.Layout.Bands(0).Columns("LVM_").Header.VisiblePosition = i
            i += 1
            e.Layout.Bands(0).Columns("DIM_").Header.VisiblePosition = i
            i += 1
            e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = i
            i += 1

        Catch ex As Exception
            ' On any error during setup the sub returns at once, so the saved layout, the row
            ' colour and the translation are all skipped.
            Dim HFM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' Layout anpassen
        If OZANZ.iBSLayoutVerwalten Then
            OZANZ.iBSLayoutLaden()
        End If

        ' Maps the combo text to an active-row background colour with black text. "Standard", and
        ' any text not listed, leaves the grid's default active-row appearance.
        If tscb_POLI.Text = "Standard" Then
        ElseIf tscb_POLI.Text = "Gelb" Then
            Try
                ' Reuses the band variable to colour every band in the layout, not just band 0 set
                ' up above.
                For Each band In OZANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.Yellow
                    End With
                Next
            Catch ex As Exception
                Dim HFM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try

        ElseIf tscb_POLI.Text = "Grün" Then
            Try
                For Each band In OZANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.LightGreen
                    End With
                Next
            Catch ex As Exception
                Dim HFM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try

        ElseIf tscb_POLI.Text = "Rot" Then
            Try
                For Each band In OZANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.Red
                    End With
                Next
            Catch ex As Exception
                Dim HFM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try

        ElseIf tscb_POLI.Text = "Blau" Then
            Try
                For Each band In OZANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.LightBlue
                    End With
                Next
            Catch ex As Exception
                Dim HFM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try

        ElseIf tscb_POLI.Text = "Dunkelrot" Then
            Try
                For Each band In OZANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.Firebrick
                    End With
                Next
            Catch ex As Exception
                Dim HFM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try

        ElseIf tscb_POLI.Text = "Beige" Then
            Try
                For Each band In OZANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = Color.Black
                        .ActiveRowAppearance.BackColor = Color.PeachPuff
                    End With
                Next
            Catch ex As Exception
                Dim HFM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try

        End If

        ' Translation runs last, after captions and any saved layout are in place.
        GL.iBSTranslate.iBSTranslateGrid(OZANZ)

    End Sub
#End Region

#Region "Menü handles"
    ''' <summary>
    ''' Opens the options drop-down from this menu item.
    ''' </summary>
    Private Sub tsm_TLE_Click(sender As Object, e As EventArgs) Handles tsm_TLE.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
#End Region

#Region "tsm_SCHRIST_CheckedChanged"
    ''' <summary>
    ''' While StartMerker is True, changes to the check state do nothing, so setting the item while
    ''' that flag is on neither runs L_SCHRIST nor opens the menu.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then
            Exit Sub
        End If

        ' After L_SCHRIST the options drop-down is reopened, so the user can see the effect and
        ' try other options.
        L_SCHRIST()

        ' Öffnet DropDown-Menu nach dem Start, damit ausprobiert werden kann
        tsm_OPTIONEN.ShowDropDown()
    End Sub
#End Region

#Region "L_LESE_PR"
    ''' <summary>
    ''' Appends the project's KUBEZ1 text to _kbez for project number _pnr in company PR_FIRMA.
    ''' _kbez is changed in place and is left unchanged if the query throws.
    ''' </summary>
    Private Sub L_LESE_PR(_pnr As String, ByRef _kbez As String)
        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional, so the parameters must be added in the order
            ' FIRMA, NUMMER.
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = _pnr

            cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd
            ' dtKABPRO is replaced on each call, so it only holds the result of the latest lookup.
            dtKABPRO = New DataTable

            daKABPRO.Fill(dtKABPRO)

            If dtKABPRO.Rows.Count = 0 Then
                ' When no project is found, "/" and a notice are appended instead, and the method
                ' returns before the field read below.
                _kbez = _kbez & "/" & "Projekt ist 'nicht' mehr vorhanden!"

                Exit Sub
            End If
        Catch ex As Exception
            Dim HFM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        ' Only the first row is used. For example, _kbez "4711" with KUBEZ1 "  Halle Nord "
        ' becomes "4711·Halle Nord".
        _kbez = _kbez & "·" & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim

    End Sub
#End Region

#Region "tscb_POLI_TextChanged"
    ''' <summary>
    ''' Ignored while StartMerker is True. Otherwise it shows the chosen colour on the combo itself
    ''' and tells the user when the change takes effect.
    ''' </summary>
    Private Sub tscb_POLI_TextChanged(sender As Object, e As EventArgs) Handles tscb_POLI.TextChanged
        If StartMerker Then
            Exit Sub
        End If

        ' Uses the same colour names as OZANZ_InitializeLayout, so each entry previews its row
        ' colour.
        If tscb_POLI.Text = "Gelb" Then
            tscb_POLI.BackColor = Color.Yellow
        ElseIf tscb_POLI.Text = "Grün" Then
            tscb_POLI.BackColor = Color.LightGreen
        ElseIf tscb_POLI.Text = "Rot" Then
            tscb_POLI.BackColor = Color.Red
        ElseIf tscb_POLI.Text = "Blau" Then
            tscb_POLI.BackColor = Color.LightBlue
        ElseIf tscb_POLI.Text = "Dunkelrot" Then
            tscb_POLI.BackColor = Color.Firebrick
        ElseIf tscb_POLI.Text = "Beige" Then
            tscb_POLI.BackColor = Color.PeachPuff
        Else
            ' "Standard", and any other text, shows light gray.
            tscb_POLI.BackColor = Color.LightGray
        End If

        ' ASKText is cleared first, so the keyed entries are written into an empty string. Only
        ' T0, T1, B0 and BI get content; the others are set empty.
        ASKText = ""
        UFModule.PutItemID(ASKText, "T0", "Diese Änderung wird erst beim erneuten Starten dieses Programmes aktiv!")
        UFModule.PutItemID(ASKText, "T1", "Alternativ kann die Änderung auch durch Umschalten der 'LV Anzeige' erreicht werden.")
        UFModule.PutItemID(ASKText, "T2", "")
        UFModule.PutItemID(ASKText, "T3", "")
        UFModule.PutItemID(ASKText, "T4", "")
        UFModule.PutItemID(ASKText, "T5", "")
        UFModule.PutItemID(ASKText, "B0", "OK")
        UFModule.PutItemID(ASKText, "B1", "")
        UFModule.PutItemID(ASKText, "B2", "")
        UFModule.PutItemID(ASKText, "B3", "")
        UFModule.PutItemID(ASKText, "B4", "")
        UFModule.PutItemID(ASKText, "B5", "")
        UFModule.PutItemID(ASKText, "BI", "!")
        ' DollarStatus is reset to 0 before ASK is called.
        DollarStatus = 0
        ASK()

    End Sub
#End Region

#Region "F?_MouseEnter / F?_MouseLeave"
    ''' <summary>
    ''' On mouse enter the handler gives F2 the FTAbs colour and a bold size-8 font of family FTAfx,
    ''' and moves focus to it. The matching leave handler restores FTAbi and FTAf0. F3, F7 and F8
    ''' follow the same pair pattern.
    ''' </summary>
    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter
        F2.ForeColor = FTAbs
        F2.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F2.Focus()
    End Sub
    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub
    Private Sub F3_MouseEnter(sender As Object, e As EventArgs) Handles F3.MouseEnter
        F3.ForeColor = FTAbs
        F3.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F3.Focus()
    End Sub
    Private Sub F3_MouseLeave(sender As Object, e As EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi
        F3.Font = FTAf0
    End Sub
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

    ''' <summary>
    ''' Forwards to tsm_INFO through PerformClick, so both items share that item's click handling.
    ''' </summary>
    Private Sub tsm_INFO_I_Click(sender As Object, e As EventArgs) Handles tsm_INFO_I.Click
        tsm_INFO.PerformClick()
    End Sub

    ''' <summary>
    ''' This handler and the three below all open the same web address through the system's default
    ''' handler.
    ''' </summary>
    Private Sub tsm_I_Valnolio_Click(sender As Object, e As EventArgs) Handles tsm_I_Valnolio.Click
        Process.Start("http://www.softwarehaus.example/")
    End Sub

    Private Sub tsm_I_Miberen_Click(sender As Object, e As EventArgs) Handles tsm_I_Miberen.Click
        Process.Start("http://www.softwarehaus.example/")
    End Sub

    Private Sub tsm_I_Fenrivia_Click(sender As Object, e As EventArgs) Handles tsm_I_Fenrivia.Click
        Process.Start("http://www.softwarehaus.example/")
    End Sub

    Private Sub tsm_I_Beck_Click(sender As Object, e As EventArgs) Handles tsm_I_Beck.Click
        Process.Start("http://www.softwarehaus.example/")
    End Sub
#End Region

#Region "L_ANZ_NO"
    ''' <summary>
    ''' Loads the NOTIZ text for the position QUELL_OZ of project PROJEKT_REF in company PR_FIRMA.
    ''' These three values must be set before the call.
    ''' </summary>
    Private Sub L_ANZ_NO()
        ' NOTIZ is cleared first, so it stays empty when no row is found or the query fails.
        NOTIZ.Value = ""

        Dim cmd As New OdbcCommand

        Try
            cmd.Connection = cnnPGMKAIBS
            ' Parameters are positional and must be added in the order FIRMA, PROJEKT, OZ.
            cmd.CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_REF
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = QUELL_OZ

            cmd.CommandType = CommandType.Text
            daKABPON.SelectCommand = cmd
            dtKABPON = New DataTable

            daKABPON.Fill(dtKABPON)

            ' Only the first matching row is used; its NOTIZ value is trimmed before display.
            If dtKABPON.Rows.Count > 0 Then
                NOTIZ.Value = iBSStr(dtKABPON.Rows(0).Item("NOTIZ")).Trim
            End If
        Catch ex As Exception
            Dim HFM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub
#End Region

End Class
