' Sets up the project grid PRANZ, starts the form, binds function keys to buttons and moves single
' field values between DataRows and editor controls. L_START runs the startup in a fixed order: it
' reads settings and fonts, opens the two ODBC connections, loads lookup data and prepares the
' KABTL and KABEKT tables with generated write commands. PRANZ_InitializeLayout shows only four
' columns in one group and ends by loading any saved layout, showing the grid and translating it.
' The flag ZEBRA_EIN is read in both places to choose between the shared color scheme and
' per-column colors. The DB2* and *2DB helpers convert empty, DBNull and zero values by fixed
' rules.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports GL
Imports GL.iBSVariable
Imports GL.iBS.Forms
Imports GL.iBS.Reports
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABKA215 ' AKTUELL
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Modul weite Konstanten und Variabeln"

#End Region

#Region "Grid-Einstellungen"

    ''' <summary>
    ''' Runs when PRANZ builds its layout. Columns QPRO, ZPRO, NUMMER and KUBEZ1 must exist in band
    ''' 0, because they are looked up by key.
    ''' </summary>
    Private Sub PRANZ_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles PRANZ.InitializeLayout

        ' The same ZEBRA_EIN flag later decides whether columns get their own cell colors and
        ' whether the active-row colors are overridden for every band.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(PRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            With PRANZ
                .DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
                .DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
                .DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            End With
        End If

        ' Any exception in this block is reported through Fehlermeldung and the sub exits. Layout
        ' loading, the status reset, PRANZ.Show and translation at the end are then not reached.
        Try

            Dim band As UltraGridBand = e.Layout.Bands(0)
            With band

                ' One level and the single hidden-header group T1 put all visible columns side by
                ' side in one row, so the group is not visible as a group.
                .LevelCount = 1

                '*** Spaltenaufteilung ( Group )
                .Groups.Clear()
                .GroupHeadersVisible = False

                .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True

                ' ResizeAllColumns scales the columns to the grid width, so the widths set below
                ' (30, 30, 50, 200) act as relative proportions rather than exact pixels.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                .Columns("QPRO").Style = ColumnStyle.DropDownList
                .Columns("QPRO").Group = .Groups("T1")
                .Columns("QPRO").Level = 0

                .Columns("ZPRO").Style = ColumnStyle.DropDownList
                .Columns("ZPRO").Group = .Groups("T1")
                .Columns("ZPRO").Level = 0

            End With

            With e.Layout

                .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                ' Row selectors number the rows by index, and their header carries the column
                ' chooser button. Only the four visible columns can appear in the chooser, because
                ' all others are excluded below.
                .Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                .Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
                .Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.docs_32
                .Override.RowSelectorAppearance.BackColor = Color.Silver

                .Override.CellClickAction = CellClickAction.EditAndSelectText

                .Override.MaxSelectedRows = 1

                .Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnFocus 'OnFocus,OnMouseEnter, Always, Never,

                PRANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                PRANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                PRANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                Me.PRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                Me.PRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                Me.PRANZ.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True

                ' With SuchzeileInGrid, filtering uses a filter row whose default operator is
                ' Contains; otherwise the default filter UI is used. QPRO, ZPRO and NUMMER switch
                ' filtering off per column, so of the visible columns only KUBEZ1 can be filtered.
                If GLDLLVar.SuchzeileInGrid Then
                    PRANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
                    PRANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Contains
                Else
                    PRANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
                    PRANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Default
                End If

            End With


            Dim r As UltraGridColumn
            ' Every column first becomes ActivateOnly and joins group T1. The lower-cased key then
            ' picks one of four set-ups, so matching does not depend on the key's case. Every
            ' other column is hidden and left out of the column chooser.
            For Each r In band.Columns

                With r
                    .CellActivation = Activation.ActivateOnly
                    .Group = band.Groups("T1")
                End With

                Select Case r.Key.ToLower
                    Case "qpro"
                        With r
                            .Header.Caption = ""
                            .Header.Appearance.Image = My.Resources.Resources.forwd_16

                            .Header.ToolTipText = "-->Quellprojekt."

                            .Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right

                            .Header.Appearance.BackColor = HeaderFarbe

                            .Width = 30

                            ' NoEdit replaces the ActivateOnly set at the top of the loop, so the
                            ' cell can be activated but its value cannot be changed.
                            .CellActivation = Activation.NoEdit

                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            ' This replaces the Right alignment set a few lines above, so the
                            ' header image of QPRO ends up on the left.
                            .Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Left

                            .CellButtonAppearance.Image = My.Resources.Resources.forwd_16

                            If ZEBRA_EIN = False Then

                                .CellAppearance.ForeColor = Color.Black
                                .CellAppearance.BackColor = Color.LightYellow

                            End If

                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            .Level = 0

                        End With

                    ' Configured like QPRO, except that the cell button image is aligned right and
                    ' the header text alignment is left unchanged.
                    Case "zpro"

                        With r

                            .Header.Caption = ""
                            .Header.Appearance.Image = My.Resources.Resources.forwd_16
                            .Header.ToolTipText = "-->Zielprojekt."
                            .Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
                            .Header.Appearance.BackColor = HeaderFarbe
                            .Width = 30

                            .CellActivation = Activation.NoEdit

                            .CellButtonAppearance.Image = My.Resources.Resources.forwd_16
                            .CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Right


                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = Color.Black
                                .CellAppearance.BackColor = Color.LightYellow
                            End If

                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            .Level = 0

                        End With

                    Case "nummer"
                        With r
                            ' Str puts a leading space before non-negative numbers, so HITS = 12
                            ' gives the header caption " 12".
                            .Header.Caption = Str(HITS)
                            .Width = 50
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            .Level = 0

                        End With
                    Case "kubez1"
                        With r
                            .Header.Caption = "Bezeichnung 1"
                            .Width = 200
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe

                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            .Level = 0

                        End With
                    Case Else
                        With r
                            .Hidden = True
                            .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                        End With
                End Select

            Next


            ' ii hands out consecutive visible positions: QPRO 0, ZPRO 1, NUMMER 2, KUBEZ1 3.
            Dim ii As Integer = 0


            e.Layout.Bands(0).Columns("QPRO").Header.VisiblePosition = ii
            ii += 1
            e.Layout.Bands(0).Columns("ZPRO").Header.VisiblePosition = ii
            ii += 1
            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = ii
            ii += 1
            e.Layout.Bands(0).Columns("KUBEZ1").Header.VisiblePosition = ii
            ii += 1


        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        End Try


        'Override ActiveRowAppearance OverrideObject
        If ZEBRA_EIN = True Then

            ' Only in zebra mode do the active-row colors AKT_ZEILE_V/AKT_ZEILE_H get applied, and
            ' then to every band, not only band 0.
            Try
                For Each obj As UltraGridBand In PRANZ.DisplayLayout.Bands
                    With obj.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim f As New Fehlermeldung(st, ex)
                Exit Sub
            End Try

        End If


        ' A saved layout is loaded after all defaults above are applied, so when layout management
        ' is on its stored settings are applied last.
        If PRANZ.iBSLayoutVerwalten Then PRANZ.iBSLayoutLaden()

        Me.iBS_SetStatusText("")

        Me.Refresh()

        PRANZ.Show()

        ' Translation runs after all captions and tooltips have been assigned, so it works on the
        ' final header texts.
        iBSTranslate.iBSTranslateGrid(PRANZ)

    End Sub

#End Region

    ''' <summary>
    ''' Startup sequence. StartMerker is True from the PALAB call until the last line, and each
    ''' failing step reports its error and ends the start there. The lookups are loaded before KABTL
    ''' and KABEKT are prepared.
    ''' </summary>
    Public Sub L_START()


        START_INI()

        L_SCHRIST()

        '*** palab aufruf
        PALAB(Me)

        StartMerker = True

        SUEIN.Appearance.ForeColor = Color.Black
        SUEIN.Appearance.BackColor = HeaderFarbe
        ' Text typed into SUEIN is turned into lower case as it is entered.
        SUEIN.CharacterCasing = CharacterCasing.Lower

        Try
            ' Both connections must open for the later fills. On failure, DollarStatus becomes
            ' -999, the error is reported and the start ends.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            DollarStatus = -999
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
        End Try

        ' All three grids start hidden and fill their container. PRANZ is shown again at the end
        ' of its InitializeLayout handler.
        PRANZ.Hide()
        PRANZ.Dock = DockStyle.Fill

        QPANZ.Hide()
        QPANZ.Dock = DockStyle.Fill

        ZPANZ.Hide()
        ZPANZ.Dock = DockStyle.Fill


        Me.Text = Me_Text

        Me.iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' On screens lower than 1024 pixels the form is shrunk to 50 pixels below the screen
        ' height, for example 768 becomes 718, and Panel1 keeps stretching left and right.
        If SCREEN_VER < 1024 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        L_PB_ANZ("AUS", 0)

        L_HOLE_VG()

        ' Target and source project both start as the current project before the L_HOLE_REF to
        ' L_HOLE_ZP calls run.
        ZProjekt = PROJEKT_NR
        QProjekt = PROJEKT_NR

        L_HOLE_REF()
        L_HOLE_PR()
        L_HOLE_QP()
        L_HOLE_ZP()

        Dim MyCmdPos As New OdbcCommand()
        MyCmdPos.Parameters.Clear()

        Try

            With MyCmdPos
                .Connection = cnnPGMKAIBS
                ' The filter FIRMA = -1 fills dtKABTL with the table's columns; rows come back
                ' only if some row really has FIRMA -1.
                .CommandText = "SELECT * FROM KABTL WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With

            daKABTL.SelectCommand = MyCmdPos

            dtKABTL = New DataTable()
            daKABTL.Fill(dtKABTL)

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
        End Try

        Try
            ' The OdbcCommandBuilder derives insert, update and delete commands from the select
            ' command set just above, so that select must be assigned first. Passing True names
            ' the parameters after the columns. If the select returns no key column information,
            ' generating the update and delete commands throws, and the start ends through the
            ' catch.
            cbKABTL = New OdbcCommandBuilder(daKABTL)
            daKABTL.InsertCommand = cbKABTL.GetInsertCommand(True)
            daKABTL.UpdateCommand = cbKABTL.GetUpdateCommand(True)
            daKABTL.DeleteCommand = cbKABTL.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
        End Try

        Dim MyCmdEkt As New OdbcCommand()
        MyCmdEkt.Parameters.Clear()

        Try

            With MyCmdEkt
                .Connection = cnnPGMKAIBS
                ' Same pattern as KABTL: FIRMA = -1 gives dtKABEKT the table's columns for the
                ' command builder below.
                .CommandText = "SELECT * FROM KABEKT WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With

            daKABEKT.SelectCommand = MyCmdEkt

            dtKABEKT = New DataTable()
            daKABEKT.Fill(dtKABEKT)

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
        End Try


        Try
            cbKABEKT = New OdbcCommandBuilder(daKABEKT)
            daKABEKT.InsertCommand = cbKABEKT.GetInsertCommand(True)
            daKABEKT.UpdateCommand = cbKABEKT.GetUpdateCommand(True)
            daKABEKT.DeleteCommand = cbKABEKT.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
        End Try


        ' Verzögerung-Zeit (in ms)
        UTOOLTIP.Enabled = TOOLTIP_EIN
        ' Tooltips show after TT_DELAY milliseconds. When TOOLTIP_EIN is off, the menu check is
        ' cleared as well; when it is on, an unchecked tsm_TT still switches them off.
        UTOOLTIP.InitialDelay = TT_DELAY

        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        Z_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        Z_PROJEKT.Appearance.BackColor = FARBE_PRO_H

        Q_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        Q_PROJEKT.Appearance.BackColor = FARBE_PRO_H

        '***** Farbe für F7
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        '***** Farbe für F8
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        ' End of the startup phase; StartMerker is cleared only when every step above has
        ' succeeded.
        StartMerker = False

    End Sub


    ''' <summary>
    ''' Sets a size 8 font on the form's direct child controls only; controls nested inside panels
    ''' are not in Me.Controls. Bold is used when SCHRIST is "Bold" or tsm_SCHRIST is checked.
    ''' Regular is used only when SCHRIST is "Regular" and the menu item is unchecked. Any other
    ''' value leaves the fonts as they are.
    ''' </summary>
    Private Sub L_SCHRIST()

        '*** Brauch ein "AutoSize"
        If SCHRIST = "Bold" Then

            For Each oControl As Control In Me.Controls
                oControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
            Next

        ElseIf tsm_SCHRIST.Checked = True Then

            For Each oControl As Control In Me.Controls
                oControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
            Next


        ElseIf SCHRIST = "Regular" Then

            For Each oControl As Control In Me.Controls
                oControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular)
            Next

        End If


    End Sub


    '*********************************************************************************************
    'Form Ereignisse
    '*********************************************************************************************
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' F3, F7, Escape, F8, F11 and F12 focus their button and click it, and returning True
        ' consumes the key. Escape behaves exactly like F7. The empty cases fall through to the
        ' base handling.
        Select Case keyData

            Case Keys.Control

            Case Keys.F2

            Case Keys.F3
                F3.Focus()
                F3.PerformClick()
                Return True

            Case Keys.F4

            Case Keys.F5

            Case Keys.F6

            Case Keys.F7, Keys.Escape
                ' Focus is moved to the button before the click, so the previously focused control
                ' loses focus first.
                F7.Focus()
                F7.PerformClick()
                Return True

            Case Keys.F8
                F8.Focus()
                F8.PerformClick()
                Return True

            Case Keys.F11
                F11.Focus()
                F11.PerformClick()
                Return True

            Case Keys.F12
                F12.Focus()
                F12.PerformClick()
                Return True

            Case Keys.End

        End Select

        Return MyBase.ProcessDialogKey(keyData)

    End Function


    '*** Enter wird als Tab Behandelt
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Enter is turned into a Tab only when the message's LParam equals this exact value. Any
        ' other Enter goes to the base handling unchanged.
        If keyData = Keys.Enter Then

            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If

        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Return True

    End Function

    '*********************************************************************************************
    'Daten aus der DB in den UCBO übergeben
    '*********************************************************************************************
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, _
                                    ByVal ue_FeldName As String, _
                                    ByRef ue_UCBO As iBSuCombo)


        ' An empty or DBNull field (its ToString is empty) clears the combo; otherwise the field
        ' is converted with CInt, so "7" selects value 7 and non-numeric text throws.
        If ue_dr.Item(ue_FeldName).ToString <> "" Then

            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    '*********************************************************************************************
    'Daten aus der DB in den UNE übergeben
    '*********************************************************************************************
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, _
                                    ByVal ue_FeldName As String, _
                                    ByRef ue_UNE As iBSuNumericEditor)


        ' Unlike the Integer and Long variants, empty and zero both show 0 here instead of an
        ' empty editor; 2.5 shows 2.5.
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
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, _
                                   ByVal ue_FeldName As String, _
                                   ByRef ue_UNE As iBSuNumericEditor)


        ' Both empty and zero clear the editor, so a stored 0 and a missing value look the same;
        ' 15 shows 15.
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

    Private Sub DB2UNELong(ByVal ue_dr As DataRow, _
                           ByVal ue_FeldName As String, _
                           ByRef ue_UNE As iBSuNumericEditor)

        ' Same rules as DB2UNEInteger, converting with CLng so values beyond the Integer range are
        ' kept.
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

    '*********************************************************************************************
    'Daten aus dem UCBO in die DB übergeben
    '*********************************************************************************************
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, _
                               ByVal ue_FeldName As String, _
                               ByRef ue_UCBO As iBSuCombo, _
                               ByVal ue_DBNull As Boolean, _
                               ByVal ue_Wert As Integer)

        ' A selected value is written with CInt. With no selection, ue_DBNull decides between
        ' writing DBNull and writing ue_Wert, for example 0.
        If Not ue_UCBO.Value Is Nothing Then

            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If

        End If

    End Sub
    '*********************************************************************************************
    'Daten aus dem UNE in die DB übergeben
    '*********************************************************************************************
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, _
                               ByVal ue_FeldName As String, _
                               ByRef ue_UNE As iBSuNumericEditor, _
                               ByVal ue_DBNull As Boolean, _
                               ByVal ue_Wert As Double)

        ' Nothing, an empty string and zero are all handled alike: DBNull when ue_DBNull is True,
        ' otherwise ue_Wert. So 2.5 is written as 2.5, and 0 with ue_DBNull True is written as
        ' DBNull. A DBNull read by DB2UNEDouble shows 0, and writing it back with ue_DBNull True
        ' stores DBNull again.
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" Then

            If CDbl(ue_UNE.Value) <> 0 Then
                ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
            Else
                If ue_DBNull Then
                    ue_dr.Item(ue_FeldName) = DBNull.Value
                Else
                    ue_dr.Item(ue_FeldName) = ue_Wert
                End If
            End If

        Else
            If ue_DBNull Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If

        End If

    End Sub

End Class
