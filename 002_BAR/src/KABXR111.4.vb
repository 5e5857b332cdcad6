' Builds a form that shows a number column and a description column in the grid BAANZ and prepares
' ODBC adapters for the tables KABPRO and KABPRZ. On Load, L_START reads start settings and
' applies fonts, then opens two ODBC connections. It then calls L_HOLE_VG and L_HOLE_BA, fills
' both tables with command builders attached, configures tooltips and ends with L_ANZ; the form's
' controls are translated after that. The grid's InitializeLayout handler makes every column
' read-only and hides all but BANKNR and BEZ1, which it orders and colors from shared settings.
' Helper pairs copy values between DataRow fields and combo or numeric editors, and key overrides
' route F7, Escape, F8 and one Enter variant.
Partial Class KABXR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Globale Vereinbarungen"

#Region "Moduldeklarationen"

    ' --> Tabellen: KABPRO

    ' --> Tabellen: KABPRZ

#End Region

#End Region

#Region "Ultragrid"

    Private Sub BAANZ_InitializeLayout(sender As Object, _
                                        e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles BAANZ.InitializeLayout
        Dim ug_columns As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim ug_band As Infragistics.Win.UltraWinGrid.UltraGridBand

        ' ---> Zebra-Formating: Farben der Rows
        If ZEBRA_EIN = True Then
            ' With zebra formatting on, row colors come from this helper, and the per-column
            ' colors further down are skipped so they don't override it.
            BAR_Subs.iBSuGrid_InitFarben(BAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
        Else
            ' ---> Gitterlinien definieren
            BAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            ' Without zebra formatting, solid cell and row borders give a plain grid with
            ' vertically centered text instead.
            BAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            BAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        ' ---> Spalten anpassen

        Try

            ' --> Band(0)
            ug_band = e.Layout.Bands(0)
            ' Everything goes on one level in a single group "T1" whose header is hidden, so no
            ' extra caption row appears above the column headers; the loop below looks up this
            ' key, so both must match.
            ug_band.LevelCount = 1
            ug_band.Groups.Clear()                          ' Alle vorhandenen Gruppen löschen
            ug_band.GroupHeadersVisible = False             ' GroupHeader = Keine Haupt-Spaltenbeschriftung vorhanden
            ug_band.Groups.Add("T1")                        ' Neue Gruppe hinzufügen

            e.Layout.GroupByBox.Hidden = True               ' Group-BY-Box ausblenden

            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

            ' ---> Set ShowEmptyRows Property
            e.Layout.EmptyRowSettings.ShowEmptyRows = True                              ' Show empty Rows?
            ' ---> Rowselectors einschalten
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            ' Row selectors show each row's index as a number.
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex

            ' ---> Infragistic-image des header's
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            ' ---> Nur ein Zeile selektierbar
            e.Layout.Override.MaxSelectedRows = 1

            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always

            ' ---> Ändern der VorderGrund-/Hintergrundfarbe bei Hot-Tracking -->
            BAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            BAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' ---> SPALTEN BEARBEITEN
            For Each ug_columns In ug_band.Columns

                ' Every column is read-only in the grid, whether visible or hidden.
                ug_columns.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

                ' --> Columns der Gruppe zuweisen
                ug_columns.Group = ug_band.Groups("T1")

                ' Keys are compared in lowercase, so "BANKNR" and "banknr" both match.
                Select Case ug_columns.Key.ToLower

                    Case "banknr"
                        ug_columns.Header.Caption = "Nr"
                        ug_columns.Width = 50
                        ug_columns.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ug_columns.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ' Header color always comes from the shared setting; cell colors are set
                        ' only when zebra is off, so they don't fight the zebra colors.
                        ug_columns.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        If ZEBRA_EIN = False Then
                            ug_columns.CellAppearance.ForeColor = OZANZ_FARBE_V
                            ug_columns.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        ug_columns.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ug_columns.Level = 0

                    Case "bez1"
                        ug_columns.Header.Caption = "Bezeichnung"
                        ug_columns.Width = 200
                        ug_columns.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ug_columns.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ug_columns.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        If ZEBRA_EIN = False Then
                            ug_columns.CellAppearance.ForeColor = OZANZ_FARBE_V
                            ug_columns.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        ug_columns.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ug_columns.Level = 0

                    Case Else
                        ' Any column other than BANKNR and BEZ1 is hidden and kept out of the
                        ' column chooser, so the user can't bring it back.
                        ug_columns.Hidden = True
                        ug_columns.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                End Select

            Next

            '0-er Level anordnen
            Dim curAnzahl As Integer = 0

            ' Positions are handed out in order from 0, so BANKNR is first and BEZ1 second.
            e.Layout.Bands(0).Columns("BANKNR").Header.VisiblePosition = curAnzahl
            curAnzahl += 1
            e.Layout.Bands(0).Columns("BEZ1").Header.VisiblePosition = curAnzahl
            curAnzahl += 1

        Catch ex As Exception
            ' Any exception in the layout block is reported through GL.Fehlermeldung and the
            ' handler exits. The active-row colors, saved layout and grid translation below are
            ' then skipped.
            Dim ST As New StackTrace()

            Dim FFM As New GL.Fehlermeldung(ST, ex, False, "")
            Exit Sub
        End Try

        If ZEBRA_EIN = True Then
            Try

                Dim i_band As Infragistics.Win.UltraWinGrid.UltraGridBand
                Dim i_bandOV As Infragistics.Win.UltraWinGrid.UltraGridOverride

                ' Active-row colors go on every band's override, not only band 0.
                For Each i_band In BAANZ.DisplayLayout.Bands

                    i_bandOV = i_band.Override()
                    ' ---> Ändern der VorderGrund-/Hintergrundfarbe bei der akt. Zeile -->
                    i_bandOV.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    i_bandOV.ActiveRowAppearance.BackColor = AKT_ZEILE_H

                    i_bandOV = Nothing

                Next


            Catch ex As Exception

                Dim ST As New StackTrace()

                Dim FFM As New GL.Fehlermeldung(ST, ex, False, "")
                Exit Sub

            End Try
        End If

        ' A saved user layout is loaded after the defaults above, so it takes precedence over
        ' them.
        If BAANZ.iBSLayoutVerwalten = True Then BAANZ.iBSLayoutLaden()

        ' Translation runs last so it works on the captions set above.
        GL.iBSTranslate.iBSTranslateGrid(BAANZ)


    End Sub

#End Region

#Region "ProgressBar-Handling"

    ''' <summary>
    ''' ART "AUS" only hides the bar; any other value resets and shows it. For example, passing
    ''' V_MAX 50 gives a 200-pixel bar from 0 to 50 that advances by 1 per step.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Width = 200
            UPB.Maximum = V_MAX
            ' UPB_WiN keeps the themed fill; otherwise the theme alpha is switched to the
            ' alpha-level mode and explicit fill colors are used.
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If
    End Sub

#End Region

#Region "Start-Up"

    Private Sub L_START()

        ' Start settings are read first; the comment in L_SCHRIST says its SCHRIST value must come
        ' from START.INI.
        KASOUT.START_INI()

        L_SCHRIST()

        ' ---> Access auf MouseCursor
        PALAB(Me)

        StartMerker = True

        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            ' A connection failure does not stop startup; only DollarStatus is set to -999. The
            ' later fills on cnnPGMKAIBS then fail into their own Catch blocks and end L_START
            ' early.
            DollarStatus = -999

        End Try

        ' --> Set Darstellungs-Eigenschaften der Verbindungsleiste
        Me.BAANZ.Dock = DockStyle.Fill

        '--> Form title with version information
        Me.Text = Me_Text

        ' ---> Form - Scrollbar einblenden
        Me.AutoScroll = True

        ' --> Set Status-Panel - Text width
        iBS_SetStatusTextWidth(9999)

        ' ---> Status - Farben einstellen -->
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' --> Autoscale auf DPI
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi

        ' --> Grid automatisch anpassen
        If SCREEN_VER < 742 Then
            ' On a vertical screen size below 742, the form height becomes SCREEN_VER - 50 (for
            ' example, 720 gives 670). The panel is anchored left, top and right, but not to the
            ' bottom.
            Me.Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        L_HOLE_VG()

        ' ---> Setzen der BANKLEITZAHLEN
        L_HOLE_BA()

        ' Despite its name, this command serves the KABPRO query.
        Dim daBESOCR As New Odbc.OdbcCommand
        daBESOCR.Parameters.Clear()

        Try
            ' ---> KABPRO
            daBESOCR.Connection = cnnPGMKAIBS
            ' Rows are selected only where FIRMA = -1; the resulting table also supplies the
            ' schema that the command builder below needs.
            daBESOCR.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = -1"
            daBESOCR.CommandType = CommandType.Text
            daKABPRO.SelectCommand = daBESOCR

            ' A new DataTable replaces any previous one on each call.
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FFM As New GL.Fehlermeldung(ST, ex, False, "")
            ' Exiting here skips the remaining setup, including the tooltips and L_ANZ.
            Exit Sub

        Finally

        End Try

        Try
            ' ---> KABPRO Befehle erzeugen
            cbKABPRO = New Odbc.OdbcCommandBuilder(daKABPRO)
            daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
            daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
            daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)

        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FFM As New GL.Fehlermeldung(ST, ex, False, "")
            Exit Sub

        Finally

        End Try

        ' --------------------

        Dim cmdKABPRZ As New Odbc.OdbcCommand
        cmdKABPRZ.Parameters.Clear()

        Try
            ' ---> KABPRZ
            cmdKABPRZ.Connection = cnnPGMKAIBS
            ' Same FIRMA = -1 pattern as KABPRO, giving dtKABPRZ its schema for the builder below.
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
            cmdKABPRZ.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdKABPRZ

            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FFM As New GL.Fehlermeldung(ST, ex, False, "")
            Exit Sub

        Finally

        End Try

        Try
            ' ---> KABPRZ Befehle erzeugen
            cbKABPRZ = New Odbc.OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)

        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FFM As New GL.Fehlermeldung(ST, ex, False, "")
            Exit Sub

        Finally

        End Try

        ' ==> Set Tooltipmanager
        UTOOLTIP.Enabled = TOOLTIP_EIN
        ' Tooltips end up enabled only when TOOLTIP_EIN is true and the tsm_TT menu item is
        ' checked; with TOOLTIP_EIN false, the menu item is also unchecked.
        UTOOLTIP.InitialDelay = TT_DELAY
        If TOOLTIP_EIN = False Then
            Me.tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If Me.tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        '--> Onthefly anzeigen
        L_ANZ()

    End Sub

#End Region

#Region "Start - Schriftgröße"

    ''' <summary>
    ''' Bold is used if SCHRIST is "Bold" or the tsm_SCHRIST menu item is checked. Regular is used
    ''' only if SCHRIST is "Regular" and the item is unchecked; any other value leaves fonts as they
    ''' are. Only the controls directly in Me.Controls are changed, not controls nested inside
    ''' panels.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then            ' --> BOLD muss in der START.INI stehen
            ' ==> Set FONT-size on Bold
            For Each S_CTRL As Windows.Forms.Control In Me.Controls
                S_CTRL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
            Next
        ElseIf Me.tsm_SCHRIST.Checked = True Then
            ' ==> Set FONT-size on Bold
            For Each S_CTRL As Windows.Forms.Control In Me.Controls
                S_CTRL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each S_CTRL As Windows.Forms.Control In Me.Controls
                S_CTRL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular)
            Next
        End If

    End Sub

#End Region

#Region "Form-Eigenschaften"

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Ctrl+F has no handling of its own and falls through to the base class.
        If keyData = (Keys.Control Or Keys.F) Then

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then

            ' ==> F7 (Beenden)
            Me.F7.Focus()
            ' Escape is treated like F7 and clicks the same button; returning True marks the key
            ' as handled.
            Me.F7.PerformClick()
            Return True

            ' ==> F8 (Eingabefelder leeren)
        ElseIf keyData = Keys.F8 Then

            Me.F8.Focus()
            Me.F8.PerformClick()
            Return True

        Else

            ' Enter and End do nothing here and reach the base class.
            Select Case keyData
                Case Keys.Enter
                    Dim i As Integer = 0

                Case Keys.End

            End Select

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, _
                                    ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Only an Enter whose LParam equals this exact value is turned into a Tab; any other
            ' Enter goes to the base class.
            If CInt(msg.LParam) = &H132671F Then

                SendKeys.Send("{TAB}")
                Return True
            End If

        End If
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

#End Region

#Region "Modul-Deklarationen"

    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Return True

    End Function

#End Region

#Region "Datenbank-Konvertierung 'B 2 U'"

    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, _
                         ByVal ue_FeldName As String, _
                         ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        ' ToString of DBNull is an empty string, so both NULL and empty fields clear the combo to
        ' Nothing.
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, _
                        ByVal ue_FeldName As String, _
                        ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        ' Zero and empty both map to 0 here, whereas the Integer and Long variants map them to
        ' Nothing.
        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, _
                        ByVal ue_FeldName As String, _
                        ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        ' For example, 0 gives Nothing and 5 gives 5; a value that CInt can't convert throws.
        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    Private Sub DB2UNELong(ByVal ue_dr As DataRow, _
                            ByVal ue_FeldName As String, _
                            ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

#End Region

#Region "Datenbank-Konvertierung 'U 2 B'"

    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, _
                         ByVal ue_FeldName As String, _
                         ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, _
                         ByVal ue_DBNull As Boolean, _
                         ByVal ue_Wert As Integer)

        ' Any non-Nothing combo value is written, including 0. Otherwise the field gets DBNull
        ' when ue_DBNull is set, or else ue_Wert.
        If Not ue_UCBO.Value Is Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, _
                        ByVal ue_FeldName As String, _
                        ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                        ByVal ue_DBNull As Boolean, _
                        ByVal ue_Wert As Double)

        ' Zero counts as empty: with ue_DBNull False and ue_Wert 0, an editor value of 0 writes 0;
        ' with ue_DBNull True, it writes DBNull.
        If Not ue_UNE.Value Is Nothing AndAlso _
                ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, _
                        ByVal ue_FeldName As String, _
                        ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                        ByVal ue_DBNull As Boolean, _
                        ByVal ue_Wert As Integer)

        ' The zero test uses CDbl, but the value is stored with CInt, which rounds half to even
        ' (2.5 is stored as 2).
        If Not ue_UNE.Value Is Nothing AndAlso _
                ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, _
                        ByVal ue_FeldName As String, _
                        ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                        ByVal ue_DBNull As Boolean, _
                        ByVal ue_Wert As Long)

        ' Same rule as the Double version, using Long conversion for both the test and the stored
        ' value.
        If Not ue_UNE.Value Is Nothing AndAlso _
                ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

#End Region

    Private Sub KABXR111_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Startup runs before translation, so controls created or captioned during L_START are
        ' translated too.
        L_START()
        ' ---> Jetzt alle Objekte übersetzen
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub

End Class
