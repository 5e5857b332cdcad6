' Sets up the Infragistics grid OZANZ, starts the form, routes function keys and copies values
' between DataRow fields and combo or numeric editors. L_START runs the startup in a fixed order:
' init, fonts, database connections, colours and the three L_HOLE loads, then L_OZ_PRUEF and
' L_OZ_LIST. The grid stays hidden until that order finishes. When the grid's layout is built,
' OZANZ_InitializeLayout styles it using shared flags: ZEBRA_EIN picks the colour scheme and
' G_OZST2 to G_OZST5 decide which level columns appear. The DB2… and …2DB helpers map empty
' database values to zero, Nothing or DBNull, and map zero or empty editor values back to them.
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW

Partial Class KABNL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs whenever the grid builds its layout. The status text is set first and cleared at the
    ''' end. If the column setup fails, the handler exits early, so the status text stays set and
    ''' the later steps are skipped.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout

        iBS_SetStatusText("Aufbereiten Positionsanzeige...") : Me.Refresh()

        ' ZEBRA_EIN decides the look throughout this handler. When true, alternating colours come
        ' from iBSuGrid_InitFarben and active-row colours are added further down. When false, the
        ' borders are solid and each shown column gets the OZANZ_FARBE colours.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            With OZANZ
                .DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                .DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                .DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
            End With
        End If

        Try
            ' The band gets one level and a single group T1 with its header hidden, so every
            ' column sits in one plain header row.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                .Override.HeaderClickAction = 5

                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = 1
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                With e.Layout.Override
                    .AllowDelete = DefaultableBoolean.False

                    .RowSelectors = DefaultableBoolean.True
                    .RowSelectorNumberStyle = 2
                    .RowSelectorHeaderStyle = 2
                    .RowSelectorStyle = HeaderStyle.Default
                    .RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                    .RowSelectorAppearance.BackColor = Color.Silver
                    .MaxSelectedRows = 1
                    .ShowInkButton = 3

                    .ActiveCellBorderThickness = ActiveCellBorderThickness
                    .ActiveCellAppearance.BorderColor = Color.DarkBlue
                    .ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                    .ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                End With

                With OZANZ
                    .DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                    .DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                    .DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                    .DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    .DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                End With
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
                ' Only the later value, 3, stays in effect after the next line.
                e.Layout.Override.CellClickAction = 2
                e.Layout.Override.CellClickAction = 3

                .ColHeaderLines = 2
                .GroupHeaderLines = 2

                ' Keys are compared in lower case, so a column keyed "S5" matches "s5". Every
                ' column becomes read-only and joins group T1. Columns s2 to s5 are shown only
                ' when their G_OZST flag is true, while s1 and tx are always shown. Any other
                ' column is hidden and left out of the column chooser, so users cannot switch it
                ' back on.
                For Each Col As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                    Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    Col.Group = .Groups("T1")
                    Select Case Col.Key.ToLower
                        Case "s5"
                            ' With the flag off, the column is both hidden and removed from the
                            ' column chooser, not just hidden.
                            If G_OZST5 = False Then
                                Col.Hidden = True
                                Col.ExcludeFromColumnChooser = 1
                            Else
                                Col.Header.Caption = "Stufe 5"
                                Col.Width = 30
                                Col.Header.Appearance.TextHAlign = HAlign.Center
                                Col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                Col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                Col.Header.Appearance.BackColor = HeaderFarbe
                                Col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                Col.CellAppearance.TextHAlign = HAlign.Left
                                ' Per-column colours apply only without zebra striping; otherwise
                                ' they would cover the alternating row colours.
                                If ZEBRA_EIN = False Then
                                    Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    Col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                Col.AllowRowFiltering = DefaultableBoolean.False
                                Col.Level = 0
                                Col.TabStop = False
                            End If
                        Case "s4"
                            If G_OZST4 = False Then
                                Col.Hidden = True
                                Col.ExcludeFromColumnChooser = 1
                            Else
                                Col.Header.Caption = "Stufe 4"
                                Col.Width = 30
                                Col.Header.Appearance.TextHAlign = HAlign.Center
                                Col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                Col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                Col.Header.Appearance.BackColor = HeaderFarbe
                                Col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                Col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    Col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                Col.AllowRowFiltering = DefaultableBoolean.False
                                Col.Level = 0
                                Col.TabStop = False
                            End If
                        Case "s3"
                            If G_OZST3 = False Then
                                Col.Hidden = True
                                Col.ExcludeFromColumnChooser = 1
                            Else
                                Col.Header.Caption = "Stufe 3"
                                Col.Width = 30
                                Col.Header.Appearance.TextHAlign = HAlign.Center
                                Col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                Col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                Col.Header.Appearance.BackColor = HeaderFarbe
                                Col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                Col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    Col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                Col.AllowRowFiltering = DefaultableBoolean.False
                                Col.Level = 0
                                Col.TabStop = False
                            End If
                        Case "s2"
                            If G_OZST2 = False Then
                                Col.Hidden = True
                                Col.ExcludeFromColumnChooser = 1
                            Else
                                Col.Header.Caption = "Stufe 2"
                                Col.Width = 30
                                Col.Header.Appearance.TextHAlign = HAlign.Center
                                Col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                Col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                                Col.Header.Appearance.BackColor = HeaderFarbe
                                Col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                Col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                    Col.CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                Col.AllowRowFiltering = DefaultableBoolean.False
                                Col.Level = 0
                                Col.TabStop = False
                            End If
                        Case "s1"
                            Col.Header.Caption = "Stufe 1"
                            Col.Width = 30
                            Col.Header.Appearance.TextHAlign = HAlign.Center
                            Col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            Col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            Col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = DefaultableBoolean.False
                            Col.Level = 0
                            Col.TabStop = False
                        Case "tx"
                            Col.Header.Caption = "Beschreibung"
                            Col.Width = 130
                            Col.Header.Appearance.TextHAlign = HAlign.Left
                            Col.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            Col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = DefaultableBoolean.False
                            Col.Level = 0
                            Col.TabStop = False
                        Case Else
                            Col.Hidden = True
                            Col.ExcludeFromColumnChooser = 1
                    End Select
                Next

                ' Positions run from the highest level to the text: S5 gets 0, S4 1, S3 2, S2 3,
                ' S1 4 and TX 5. Hidden level columns still take their slot, so the visible order
                ' stays S5 to TX whichever G_OZST flags are off.
                Dim Spalte As Integer = 0
                e.Layout.Bands(0).Columns("S5").Header.VisiblePosition = Spalte : Spalte += 1
                e.Layout.Bands(0).Columns("S4").Header.VisiblePosition = Spalte : Spalte += 1
                e.Layout.Bands(0).Columns("S3").Header.VisiblePosition = Spalte : Spalte += 1
                e.Layout.Bands(0).Columns("S2").Header.VisiblePosition = Spalte : Spalte += 1
                e.Layout.Bands(0).Columns("S1").Header.VisiblePosition = Spalte : Spalte += 1
                e.Layout.Bands(0).Columns("TX").Header.VisiblePosition = Spalte : Spalte += 1
            End With
        Catch ex As Exception
            ' The error goes to Fehlermeldung, and the handler returns without the active-row
            ' colours, saved-layout loading, translation or clearing the status text.
            Dim FMObj As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' With zebra striping on, the active-row colours are set on every band so the current row
        ' stands out from the alternating colours.
        If ZEBRA_EIN Then
            Try
                Dim Override As UltraGridOverride
                For Each band As UltraGridBand In OZANZ.DisplayLayout.Bands
                    Override = band.Override

                    Override.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    Override.ActiveRowAppearance.BackColor = AKT_ZEILE_H
                Next band
            Catch ex As Exception
                Dim FMObj As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        ' The saved layout loads after all defaults above, so anything it sets replaces them.
        ' Translation runs last, on the final headers.
        If OZANZ.iBSLayoutVerwalten = True Then
            OZANZ.iBSLayoutLaden()
        End If

        iBSTranslate.iBSTranslateGrid(OZANZ)

        iBS_SetStatusText("") : Me.Refresh()

    End Sub

    ''' <summary>
    ''' The steps must run in this order. The grid is hidden while data loads and is shown only
    ''' after L_OZ_PRUEF and L_OZ_LIST. StartMerker is true during setup and set false before the
    ''' one-second pause.
    ''' </summary>
    Public Sub L_START()
        START_INI()

        Call L_SCHRIST()

        Me.OZANZ.Visible = False

        PALAB(Me)

        StartMerker = True

        ' Both connections open inside one Try. If the first fails, the second is not tried.
        ' DollarStatus -999 is the only sign of the failure, and startup carries on.
        Try
            Me.cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            Me.cnnPGMDBIBS.Open()
            Me.cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            Me.cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        Me.Text = Me_Text

        ' A width of 9999 lets long status texts show in full.
        Call Me.iBS_SetStatusTextWidth(9999)
        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H

        L_HOLE_VG()
        L_HOLE_PR()
        L_HOLE_AR()

        Me.F7.ForeColor = F7_FARBE_V
        Me.F7.BackColor = F7_FARBE_H
        Me.F8.ForeColor = F8_FARBE_V
        Me.F8.BackColor = F8_FARBE_H

        ' F8 starts disabled; here nothing enables it again.
        Me.F8.Enabled = False

        ' All six SW display fields get the same colours and a bold 8-point font, whatever
        ' L_SCHRIST chose.
        SW_5.ForeColor = FARBE_ANZ_V : SW_5.BackColor = FARBE_ANZ_H : SW_5.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
        SW_4.ForeColor = FARBE_ANZ_V : SW_4.BackColor = FARBE_ANZ_H : SW_4.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
        SW_3.ForeColor = FARBE_ANZ_V : SW_3.BackColor = FARBE_ANZ_H : SW_3.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
        SW_2.ForeColor = FARBE_ANZ_V : SW_2.BackColor = FARBE_ANZ_H : SW_2.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
        SW_1.ForeColor = FARBE_ANZ_V : SW_1.BackColor = FARBE_ANZ_H : SW_1.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
        SW_P.ForeColor = FARBE_ANZ_V : SW_P.BackColor = FARBE_ANZ_H : SW_P.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)

        StartMerker = False : System.Threading.Thread.Sleep(1000)

        iBS_SetStatusText("Programmstart aktiv...") : Me.Refresh()

        Call L_OZ_PRUEF()
        Call L_OZ_LIST()
        Me.OZANZ.Visible = True
    End Sub

    ''' <summary>
    ''' Bold wins if SCHRIST is "Bold" or the menu item tsm_SCHRIST is checked. Regular applies only
    ''' when SCHRIST is "Regular" and the menu item is unchecked. Any other value leaves fonts
    ''' unchanged. Only direct children of the form are changed, not controls nested in containers.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then
            For Each CONTI As Control In Me.Controls
                CONTI.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
            Next
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each CONTI As Control In Me.Controls
                CONTI.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each CONTI As Control In Me.Controls
                CONTI.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
            Next
        End If
    End Sub

    ''' <summary>
    ''' keyData includes modifier keys, so for example Shift+F7 does not equal Keys.F7 and goes to
    ''' the base class. Escape acts like F7. Each button gets focus before its click, so focus
    ''' leaves the current control first. Returning True marks the key as handled. The Control and
    ''' End branches do nothing and fall through to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Control Then
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus() : F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus() : F8.PerformClick()
            Return True
        ElseIf keyData = Keys.F11 Then
            F11.Focus() : F11.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Only an Enter with the marked LParam turns into a Tab, moving to the next control, and is
    ''' swallowed. Any other Enter, and every other key, goes to the base class unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            If (CInt(msg.LParam) = 20080415) Then ' Kommt von Barcodescanner
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Always returns True; there is no check that could fail.
    ''' </summary>
    Private Function InitPGM() As Boolean
        InitPGM = True
    End Function

    '- Datenbankfelder an UI´s ---------------------------------------
    Private Sub DB2UCBOInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As iBS.iBSuCombo)
        ' DBNull.ToString returns an empty string, so both DBNull and empty text clear the combo.
        ' Any other value goes through CInt, which throws if the text is not numeric.
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Unlike the Integer and Long helpers, this one shows 0 for an empty or zero field instead of
    ''' Nothing. For example, DBNull shows 0 and 2.5 shows 2.5.
    ''' </summary>
    Private Sub DB2UNEDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)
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
    ''' Zero and empty are treated alike and clear the editor. For example, 0 gives Nothing, so the
    ''' editor is blank, while 12 gives 12.
    ''' </summary>
    Private Sub DB2UNEInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)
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
    ''' Same mapping as DB2UNEInteger, using CLng so values beyond Integer range are kept.
    ''' </summary>
    Private Sub DB2UNELong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)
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

    '- UI´s an Datenbankfelder ---------------------------------------
    Private Sub UCBO2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As iBS.iBSuCombo, ue_DBNull As Boolean, ue_Wert As Integer)
        ' An empty combo writes DBNull when ue_DBNull is True, otherwise ue_Wert. For example, an
        ' empty combo with ue_DBNull False and ue_Wert 0 stores 0.
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull = True Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub
    Private Sub UNE2DBDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Double)
        ' Zero counts as empty. An editor showing 0 with ue_DBNull True stores DBNull, not 0.
        ' Combined with the DB2 helpers, a stored 0 can therefore come back as DBNull after a
        ' round trip.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub
    Private Sub UNE2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Integer)
        ' The zero test uses CDbl, but the stored value uses CInt, which rounds half to even. So
        ' 0.4 passes the test and is stored as 0, and 2.5 is stored as 2.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

End Class
