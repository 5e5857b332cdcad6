' Drives a form that lists rows by year (BKJ), Bkr and description in the BKANZ grid, and hands
' the active row's BKJ and BKR to L_ANZ whenever a row is activated or clicked. L_START does the
' startup in a fixed order: access check, database connections, lookup loads, the invoice-type
' dropdown, and the KASBKR adapter with generated commands, before a first L_ANZ call with ja_x
' and bk_x. StartMerker is shared state. It is set during startup so the grid handlers do nothing
' until L_START clears it. Two InitializeLayout handlers style the grid and the dropdown.
' ProcessDialogKey routes function keys to the buttons named after them.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Shared
Imports System.Data.Odbc


Imports GL
Imports System.Runtime.InteropServices

Partial Class KASBK008
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Grid-Anzeige füllen"
    ''' <summary>
    ''' Converts the active row's BKJ and BKR cells with iBSInt and passes them to L_ANZ. If that
    ''' throws, an expanded row is only collapsed. Otherwise the grid leaves edit mode, jumps to its
    ''' first row and retries with that row's values. The retry sits outside the Try, so a second
    ''' failure is not caught here.
    ''' </summary>
    Private Sub BKANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles BKANZ.AfterRowActivate
        ' StartMerker is True from just before the grid is set up in L_START until just before its
        ' own L_ANZ call, so activations fired while the grid fills are ignored.
        If StartMerker Then Exit Sub

        If BKANZ.ActiveRow Is Nothing Then Exit Sub

        Try
            Dim I_BKJ As Int32 = GL.GLModule.iBSInt(BKANZ.ActiveRow.Cells("BKJ").Value)
            Dim I_BKR As Int32 = GL.GLModule.iBSInt(BKANZ.ActiveRow.Cells("BKR").Value)

            L_ANZ(I_BKJ, I_BKR)
        Catch ex As Exception
            If BKANZ.ActiveRow.Expanded Then
                BKANZ.PerformAction(UltraGridAction.Collapse, False, False)
            Else
                BKANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                BKANZ.PerformAction(UltraGridAction.FirstRowInGrid, False, False)

                Dim I_BKJ As Int32 = GL.GLModule.iBSInt(BKANZ.ActiveRow.Cells("BKJ").Value)
                Dim I_BKR As Int32 = GL.GLModule.iBSInt(BKANZ.ActiveRow.Cells("BKR").Value)
                L_ANZ(I_BKJ, I_BKR)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same logic as the activate handler, but it runs on every cell click, so clicking a row that
    ''' is already active still calls L_ANZ again.
    ''' </summary>
    Private Sub BKANZ_ClickCell(ByVal sender As Object, ByVal e As ClickCellEventArgs) Handles BKANZ.ClickCell
        If StartMerker Then Exit Sub

        If BKANZ.ActiveRow Is Nothing Then Exit Sub

        Try
            Dim I_BKJ As Int32 = GL.GLModule.iBSInt(BKANZ.ActiveRow.Cells("BKJ").Value)
            Dim I_BKR As Int32 = GL.GLModule.iBSInt(BKANZ.ActiveRow.Cells("BKR").Value)

            L_ANZ(I_BKJ, I_BKR)
        Catch ex As Exception
            If BKANZ.ActiveRow.Expanded Then
                BKANZ.PerformAction(UltraGridAction.Collapse, False, False)
            Else
                BKANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                BKANZ.PerformAction(UltraGridAction.FirstRowInGrid, False, False)

                Dim I_BKJ As Int32 = GL.GLModule.iBSInt(BKANZ.ActiveRow.Cells("BKJ").Value)
                Dim I_BKR As Int32 = GL.GLModule.iBSInt(BKANZ.ActiveRow.Cells("BKR").Value)
                L_ANZ(I_BKJ, I_BKR)
            End If
        End Try
    End Sub

    Private Sub BKANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles BKANZ.InitializeLayout
        ' ZEBRA_EIN picks the colour scheme. When on, iBSuGrid_InitFarben colours the grid and the
        ' active-row colours are set further down. When off, cell and row borders are removed and
        ' each visible column gets OZANZ_FARBE_V/H below.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(BKANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            'Rahmenlinien entfernen
            BKANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.None
            BKANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.None
            BKANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            ' One band-level group, T1, with LevelCount 1 and no group header, so every column
            ' sits side by side in a single row line.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False

                .Groups.Add("T1")
            End With

            e.Layout.GroupByBox.Hidden = True

            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32

            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver

            ' Only one row can be selected at a time, matching the single BKJ/BKR pair that L_ANZ
            ' receives.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.MouseEnter

            BKANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            BKANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

            BKANZ.DisplayLayout.Override.DefaultRowHeight = bkanz_zh

            ' The first checked font-size menu item wins, tested in the order 9, 10, 11, 12. With
            ' none checked the size is 8.
            If tsm_09.Checked = True Then
                BKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked = True Then
                BKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked = True Then
                BKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked = True Then
                BKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                BKANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If
            ' Every column is read-only and placed in T1. Keys are compared in lower case, so the
            ' casing of the source column names does not matter. Only bkj, bkr and bez stay
            ' visible; all others are hidden and kept out of the column chooser.
            For Each column In e.Layout.Bands(0).Columns
                With column
                    .CellActivation = Activation.NoEdit
                    .Group = e.Layout.Bands(0).Groups("T1")

                    Select Case .Key.ToLower
                        Case "bkj"
                            .Header.Caption = "Jahr"
                            .Width = 50
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            .AllowRowFiltering = DefaultableBoolean.True

                            .Level = 0
                        Case "bkr"
                            .Header.Caption = "Bkr"
                            .Width = 50
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            .AllowRowFiltering = DefaultableBoolean.True

                            .Level = 0
                        Case "bez"
                            .Header.Caption = "Bezeichnung"
                            .Width = 200
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            .AllowRowFiltering = DefaultableBoolean.True

                            .Level = 0
                        Case Else
                            .Hidden = True
                            .ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    End Select
                End With
            Next

            ' Fixes the visible order to Jahr, Bkr, Bezeichnung. Columns("BKJ") and the others
            ' throw if the data source lacks that column, which lands in the Catch below.
            Dim idx As Int32 = 0

            e.Layout.Bands(0).Columns("BKJ").Header.VisiblePosition = idx
            idx += 1
            e.Layout.Bands(0).Columns("BKR").Header.VisiblePosition = idx
            idx += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = idx
            idx += 1
        Catch ex As Exception
            ' The Fehlermeldung object is built from the current stack trace and the exception and
            ' then discarded. Exit Sub skips layout loading, translation and BKANZ.Show, so after
            ' a failure here the grid stays hidden.
            Dim st As New StackTrace(True)
            Dim LTdon As New Fehlermeldung(st, ex)
            Exit Sub
        End Try

        ' Active-row colours are applied to every band, and only in zebra mode.
        If ZEBRA_EIN Then
            Try
                'Anpassen der Farben der gewählten Zeile
                For Each layout As Infragistics.Win.UltraWinGrid.UltraGridBand In BKANZ.DisplayLayout.Bands
                    With layout.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim LTdon As New Fehlermeldung(st, ex)
                Exit Sub
            End Try
        End If

        ' A stored layout is loaded after the defaults above, so anything it saves overrides them.
        ' Translation then runs on whatever captions result.
        If BKANZ.iBSLayoutVerwalten = True Then
            Call BKANZ.iBSLayoutLaden()
        End If

        iBSTranslateGrid(BKANZ)

        ' L_START hides BKANZ while it starts up. This is the point where the grid becomes
        ' visible.
        BKANZ.Show()
    End Sub
#End Region

#Region "Form-Handling"
    ''' <summary>
    ''' Startup sequence for the form. The order matters: StartMerker must be set before the grid
    ''' and data are touched, and cleared only right before the first L_ANZ.
    ''' </summary>
    Private Sub L_START()
        ' IndexOf is a substring search, so any occurrence of "008" in VerboteneVarianten blocks
        ' access. A message is built in ASKText with the text under T0, OK under B0 and every
        ' other slot blank. ASK shows it, and the form closes without connecting to anything.
        If Not VerboteneVarianten.IndexOf("008") < 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0

            ASK()

            Me.Close()

            Exit Sub
        End If

        KASOUT.START_INI()

        Call L_SCHRIST()

        PALAB(Me)

        ' From here until the end of L_START, the BKANZ row handlers return immediately.
        StartMerker = True

        BKANZ.Hide()
        BKANZ.Dock = DockStyle.Fill

        ' The second width assignment replaces 250. SUEIN starts 10 pixels right of the splitter
        ' and fills the remaining width, e.g. splitter width 800 and distance 300 give x = 310 and
        ' width 490.
        SUEIN.Visible = False
        SUEIN.Width = 250
        SUEIN.Location = New Point(SPLITTER_VER.SplitterDistance + 10, 25)
        SUEIN.Width = SPLITTER_VER.Width - SPLITTER_VER.SplitterDistance - 10
        SUEIN.Appearance.ForeColor = System.Drawing.Color.Black
        SUEIN.Appearance.BackColor = System.Drawing.Color.Wheat

        ' Text typed into SUEIN is converted to lower case as it is entered.
        SUEIN.CharacterCasing = CharacterCasing.Lower

        'mit DB connecten
        Try
            ' If either Open throws, DollarStatus becomes -999 and startup carries on. A failure
            ' on the first connection means the second is never attempted.
            With cnnPGMDBIBS
                .ConnectionString = AppVar.cnnStrgDBIBS
                .Open()
            End With

            With cnnPGMKAIBS
                .ConnectionString = AppVar.cnnStrgKAIBS
                .Open()
            End With
        Catch ex As Exception
            DollarStatus = -999
        End Try

        BKANZ.Hide()

        Me.Text = "[" & AppVar.FIRMA & "] · " & Me_Text
        Me.AutoScroll = True

        Call iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        Call L_HOLE_VG()
        Call L_HOLE_BK()
        Call L_HOLE_AF()
        Call L_HOLE_US()

        ' Builds the choices for DD_ART in memory: a one-letter KEY stored as the value and a BEZ
        ' text shown to the user.
        Dim DT As New DataTable
        DT.Columns.Add("KEY", GetType(String))
        DT.Columns.Add("BEZ", GetType(String))

        DT.Rows.Add(New String() {"N", "Rechnung"})
        DT.Rows.Add(New String() {"A", "Abschlagsrechnung"})
        DT.Rows.Add(New String() {"T", "Teilschlußrechnung"})
        DT.Rows.Add(New String() {"S", "Schlußrechnung"})
        DT.Rows.Add(New String() {"G", "Gutschrift"})
        DT.Rows.Add(New String() {"K", "Kostenzusammenstellung"})

        DD_ART.DataSource = DT
        DD_ART.DisplayMember = "BEZ"
        DD_ART.ValueMember = "KEY"

        DD_ART.Appearance.ForeColor = FARBE_ANZ_V
        DD_ART.Appearance.BackColor = FARBE_ANZ_H

        ' The SELECT filters on FIRMA = -1 and fills dtKASBKR with only such rows. The adapter
        ' thereby gets the KASBKR column schema that the command builder below needs.
        Dim cmdKASBKR As New Odbc.OdbcCommand
        With cmdKASBKR
            .Parameters.Clear()
        End With

        Try
            With cmdKASBKR
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KASBKR WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With

            With daKASBKR
                .SelectCommand = cmdKASBKR

                dtKASBKR = New DataTable
                .Fill(dtKASBKR)
            End With
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim LTdon As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
        End Try

        Try
            ' OdbcCommandBuilder derives insert, update and delete from the SelectCommand, and
            ' True makes parameter names follow column names. If generation fails, for example for
            ' lack of a key column, the error is reported and L_START exits with StartMerker still
            ' True.
            cbKASBKR = New Odbc.OdbcCommandBuilder(daKASBKR)

            With daKASBKR
                .InsertCommand = cbKASBKR.GetInsertCommand(True)
                .UpdateCommand = cbKASBKR.GetUpdateCommand(True)
                .DeleteCommand = cbKASBKR.GetDeleteCommand(True)
            End With
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim LTdon As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
        End Try

        ' TOOLTIP_EIN off forces the tooltip menu item off and disables UTOOLTIP. When it is on,
        ' an unchecked menu item still disables tooltips, and a checked one leaves UTOOLTIP as it
        ' was.
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        ' Cleared only now, so the first L_ANZ call, with ja_x and bk_x, is the one that shows the
        ' initial data.
        StartMerker = False

        L_ANZ(ja_x, bk_x)

        H_JAHR.Focus()
    End Sub

    ''' <summary>
    ''' Sets fonts on the form's direct child controls. SCHRIST "Bold" gives bold 8 with H_JAHR and
    ''' H_BKR at bold 9. Otherwise a checked tsm_SCHRIST gives bold 8 and leaves the two headers
    ''' alone. SCHRIST "Regular" gives regular 8 with the headers bold 8. Any other value with the
    ''' menu unchecked changes nothing.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            'extra für den Buchhaltungsrecherche-Titel
            H_JAHR.Font = New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)
            H_BKR.Font = New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)

        ElseIf tsm_SCHRIST.Checked = True Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

        ElseIf SCHRIST = "Regular" Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
            'extra für den Buchhaltungsrecherche-Titel
            H_JAHR.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_BKR.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Shows only the BEZ text of DD_ART, without column headers. KEY is hidden but still serves as
    ''' the ValueMember set in L_START.
    ''' </summary>
    Private Sub DD_ART_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_ART.InitializeLayout
        Try
            'Anpassen des DropDowns DD_ART
            With e.Layout.Bands(0)
                .LevelCount = 1

                .GroupHeadersVisible = False

                .Groups.Add("T1")
            End With

            e.Layout.GroupByBox.Hidden = True

            e.Layout.Bands(0).ColHeadersVisible = False

            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            For Each column In e.Layout.Bands(0).Columns
                With column
                    .CellActivation = Activation.NoEdit
                    .Group = e.Layout.Bands(0).Groups("T1")

                    Select Case .Key.ToLower
                        Case "bez"
                            .Header.Caption = ""
                            .Header.ToolTipText = "ArtRechnung... ."
                            .Width = 200
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .CellAppearance.ForeColor = OZANZ_FARBE_V
                            .CellAppearance.BackColor = OZANZ_FARBE_H

                            .AllowRowFiltering = DefaultableBoolean.True

                            .Level = 0
                        Case Else
                            .Hidden = True
                    End Select
                End With
            Next

            Dim idx As Int32 = 0

            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = idx
            idx += 1
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim LTdon As New Fehlermeldung(st, ex)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' The message appears only when the item is checked after the click. The options dropdown is
    ''' reopened in both cases, since clicking a menu item closes it.
    ''' </summary>
    Private Sub tsm_SW_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SW.Click
        'BRINGT EINE RÜCKMELDUNG
        If tsm_SW.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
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
        End If

        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Each handled function key moves focus to the same-named button, clicks it, and returns True
    ''' so the key goes no further. Escape acts like F7. Ctrl+F, End and all other keys fall through
    ''' to the base handling unchanged.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = (Keys.Control Or Keys.F) Then
        ElseIf keyData = Keys.F1 Then
            F1.Focus()
            F1.PerformClick()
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
        Return MyBase.ProcessDialogKey(keyData)
    End Function
End Class
