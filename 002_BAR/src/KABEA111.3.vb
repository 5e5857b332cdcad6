' Part of a form class that shows a read-only grid of cost types (KAANZ) and lets the user copy
' the clicked row's number into whichever entry field AKT_FELD names. L_START runs the startup: it
' reads INI settings, sets fonts, opens two ODBC connections, sets the grid's layout-store
' properties and hides the grid, loads lookup data, and prepares the KABPRO and KABPRZ data
' adapters with generated write commands before calling L_ANZ. KAANZ_InitializeLayout formats the
' grid, loads any saved layout and then shows it. Key overrides map F7/Escape and F8 to their
' buttons. The wrapper helpers copy values between DataRow fields and editor controls, mapping
' blank or zero to Nothing, zero, DBNull or a caller-given default.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinToolTip
Imports CYLARIA.ENTW
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports GL

Partial Friend Class KABEA111

    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Erweiterungen 230312"


    ''' <summary>
    ''' Copies the trimmed NUMMER cell of the active row into the output field whose name AKT_FELD
    ''' holds (EPAUF_KA1 to EPAUF_KA6 or EPAUF_VER). If AKT_FELD names none of them, an ASK dialog
    ''' tells the user to activate a target field first. In either case the row is then deactivated,
    ''' and focus returns to the named field if there is one.
    ''' </summary>
    Private Sub KAANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles KAANZ.MouseClick

        ' A click that leaves no active row, such as on a header or on empty space, transfers
        ' nothing and skips the deactivation below.
        If KAANZ.ActiveRow Is Nothing Then Exit Sub

        If AKT_FELD = "EPAUF_KA1" Then
            EPAUF_KA1.Value = iBSStr(KAANZ.ActiveRow.Cells("NUMMER").Value).Trim
        ElseIf AKT_FELD = "EPAUF_KA2" Then
            EPAUF_KA2.Value = iBSStr(KAANZ.ActiveRow.Cells("NUMMER").Value).Trim
        ElseIf AKT_FELD = "EPAUF_KA3" Then
            EPAUF_KA3.Value = iBSStr(KAANZ.ActiveRow.Cells("NUMMER").Value).Trim
        ElseIf AKT_FELD = "EPAUF_KA4" Then
            EPAUF_KA4.Value = iBSStr(KAANZ.ActiveRow.Cells("NUMMER").Value).Trim
        ElseIf AKT_FELD = "EPAUF_KA5" Then
            EPAUF_KA5.Value = iBSStr(KAANZ.ActiveRow.Cells("NUMMER").Value).Trim
        ElseIf AKT_FELD = "EPAUF_KA6" Then
            EPAUF_KA6.Value = iBSStr(KAANZ.ActiveRow.Cells("NUMMER").Value).Trim
        ElseIf AKT_FELD = "EPAUF_VER" Then
            EPAUF_VER.Value = iBSStr(KAANZ.ActiveRow.Cells("NUMMER").Value).Trim
        Else
            ' ASKText is rebuilt from empty so no entries from an earlier dialog remain. Only T0,
            ' B0 and BI get non-empty values, so the dialog shows one message line and a single OK
            ' button.
            ASKText = ""
            PutItemID(ASKText, "T0", "Aktivieren Sie eine der max. 6 möglichen Ausgabefelder dorthin zu übertragen!")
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
        ' In the fallback branch AKT_FELD matches none of the cases below, so no field receives
        ' focus.
        KAANZ.ActiveRow.Activated = False
        If AKT_FELD = "EPAUF_KA1" Then
            EPAUF_KA1.Focus()
        ElseIf AKT_FELD = "EPAUF_KA2" Then
            EPAUF_KA2.Focus()
        ElseIf AKT_FELD = "EPAUF_KA3" Then
            EPAUF_KA3.Focus()
        ElseIf AKT_FELD = "EPAUF_KA4" Then
            EPAUF_KA4.Focus()
        ElseIf AKT_FELD = "EPAUF_KA5" Then
            EPAUF_KA5.Focus()
        ElseIf AKT_FELD = "EPAUF_KA6" Then
            EPAUF_KA6.Focus()
        ElseIf AKT_FELD = "EPAUF_VER" Then
            EPAUF_VER.Focus()

        End If

    End Sub

#End Region







#Region "KABEA111"

    ''' <summary>
    ''' Runs when the grid builds its layout. Colours come either from the zebra scheme via
    ''' iBSuGrid_InitFarben or from fixed solid borders with per-column colours. Only NUMMER, BEZ
    ''' and KA_SUM stay visible, every cell is made non-editable, and a saved layout may override
    ''' all of it at the end.
    ''' </summary>
    Private Sub KAANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KAANZ.InitializeLayout

        iBS_SetStatusText("Aufbereiten Projektkostenartenanzeige...")
        Refresh()

        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(KAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            KAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            KAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            KAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            With e.Layout.Bands(0)
                ' A single level with one group, T1, whose header is hidden, holds every column,
                ' so the grid looks like a plain flat list.
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False

                .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True

                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' At most one row can be selected, which matches the single value that
                ' KAANZ_MouseClick transfers.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable

                KAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                KAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                Dim i As Integer

                For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                    ' Cells cannot be edited, so the grid only serves to pick a row.
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                    col.Group = .Groups("T1")

                    Select Case col.Key.ToLower
                        Case "nummer"

                            ' The header shows the row count of dtKABKOA at layout time; for
                            ' example, 42 rows give "Nr. [42]". The caption is not updated if
                            ' dtKABKOA changes later unless the layout is initialised again.
                            col.Header.Caption = "Nr. [" & CStr(dtKABKOA.Rows.Count) & "]"
                            col.Width = 50

                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0

                        Case "bez"
                            col.Header.Caption = "Bezeichnung"
                            col.Width = 200

                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0


                        Case "ka_sum"
                            col.Header.Caption = "HKA"
                            col.Width = 20

                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0


                        ' Every other column of the data source is hidden and also left out of the
                        ' column chooser, so the user cannot bring it back.
                        Case Else
                            col.Hidden = True
                            col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next col

                ' Fixes the visible order as Nr, Bezeichnung, HKA whatever the column order of the
                ' data source. If one of these keys is missing, the lookup throws and the Catch
                ' reports it via Fehlermeldung. The handler then exits before the saved layout,
                ' translation and Show are reached, so the grid stays hidden.
                i = 0

                e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = i
                i = i + 1
                e.Layout.Bands(0).Columns("KA_SUM").Header.VisiblePosition = i
                i = i + 1

            End With
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' In zebra mode the active-row colours are set on every band, not just band 0.
        If ZEBRA_EIN Then
            Try
                For Each ub As Infragistics.Win.UltraWinGrid.UltraGridBand In KAANZ.DisplayLayout.Bands
                    With ub.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If

        ' The saved layout is loaded only after the default formatting has been applied, so a user
        ' layout overrides it. KAANZ.Show then undoes the Hide in L_START.
        If KAANZ.iBSLayoutVerwalten Then KAANZ.iBSLayoutLaden()

        GL.iBSTranslate.iBSTranslateGrid(KAANZ)

        KAANZ.Show()

    End Sub

    ''' <summary>
    ''' Startup order matters: INI settings must be read before fonts and PALAB use them. The
    ''' layout-store properties must be set before the grid initialises its layout. The lookups run
    ''' before the adapters are built, and L_ANZ comes last. Any failing adapter step ends the
    ''' method early, so L_ANZ is then never called.
    ''' </summary>
    Private Sub L_START()

        START_INI()                                                                                                 ' Objektnamen, Bemaßung, Schriften .. aus INI-File

        L_SCHRIST()

        PALAB(Me)

        StartMerker = True

        ' A failed open only sets DollarStatus to -999 and startup continues; fills over
        ' cnnPGMKAIBS then fail in their own Try blocks and end L_START.
        Try
            cnnPGMDBIBS.ConnectionString = cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            DollarStatus = -999
        End Try

        ' Identify the stored grid layout by company, program, user and the name STANDARD;
        ' iBSLayoutLaden in KAANZ_InitializeLayout depends on these values.
        KAANZ.iBSFirma = FIRMA
        KAANZ.iBSProgramm = Me.Name
        KAANZ.iBSBenutzer = BENUTZER
        KAANZ.iBSLayoutName = "STANDARD"
        KAANZ.iBSConnectionString = cnnStrgDBIBS

        KAANZ.iBSLayoutVerwalten = LayoutVerwalten

        ' Stays hidden until KAANZ_InitializeLayout has finished formatting it.
        KAANZ.Hide()

        Me.Text = Me_Text

        Me.AutoScroll = True

        Me.iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = AutoScaleMode.Dpi                                                                           ' Trick wegen Skalierung ME.NORMAL, ME.MAXIMIZE !!

        L_HOLE_VG()

        L_HOLE_PR()

        L_HOLE_KA()

        '*** Dataadapter-Verbindungen ***

        Dim cmdKABPRO As New OdbcCommand
        cmdKABPRO.Parameters.Clear()

        Try
            '*** Dataadapter 1 ***

            cmdKABPRO.Connection = cnnPGMKAIBS
            ' The Fill creates dtKABPRO's columns from the result set; the only rows it holds are
            ' those with FIRMA = -1.
            cmdKABPRO.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = -1"
            cmdKABPRO.CommandType = CommandType.Text

            daKABPRO.SelectCommand = cmdKABPRO

            dtKABPRO = New DataTable

            daKABPRO.Fill(dtKABPRO)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        Try
            ' The command builder derives INSERT, UPDATE and DELETE statements from the
            ' single-table SELECT. Passing True names the parameters after the columns. An
            ' exception here, such as for a table the builder cannot handle, is reported and ends
            ' startup.
            cbKABPRO = New OdbcCommandBuilder(daKABPRO)

            daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
            daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
            daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        '*** Dataadapter-Verbindungen ***

        Dim cmdKABPRZ As New OdbcCommand
        cmdKABPRZ.Parameters.Clear()

        Try
            '*** Dataadapter 2 ***

            cmdKABPRZ.Connection = cnnPGMKAIBS
            ' Same pattern as KABPRO: the columns come from the result set, and only rows with
            ' FIRMA = -1 are loaded.
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
            cmdKABPRZ.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = cmdKABPRZ
            dtKABPRZ = New DataTable

            daKABPRZ.Fill(dtKABPRZ)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            ' Write commands for KABPRZ are generated the same way as for KABPRO; a failure ends
            ' startup before the tooltips are set and L_ANZ runs.
            cbKABPRZ = New OdbcCommandBuilder(daKABPRZ)

            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' Tooltips stay active only when both the global TOOLTIP_EIN and the tsm_TT menu item are
        ' on. If tooltips are off globally, the menu item is also unchecked.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        If Not TOOLTIP_EIN Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If Not tsm_TT.Checked Then
                UTOOLTIP.Enabled = False
            End If
        End If

        L_ANZ()

    End Sub

    ''' <summary>
    ''' SCHRIST "Bold" or a checked tsm_SCHRIST gives bold. "Regular" applies only when the menu
    ''' item is unchecked. Any other value with the item unchecked leaves fonts unchanged. Only the
    ''' form's direct Controls are assigned.
    ''' </summary>
    Private Sub L_SCHRIST()

        ' CheckBox <Schrift> steuert alle Steuerelemente auf der Form:

        If SCHRIST = "Bold" Then

            For Each ctl As Control In Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)                        ' Nur Bold/Regular
            Next

        ElseIf tsm_SCHRIST.Checked Then

            For Each ctl As Control In Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)                        ' Nur Bold/Regular
            Next

        ElseIf SCHRIST = "Regular" Then

            For Each ctl As Control In Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)                     ' Nur Bold/Regular
            Next

        End If

    End Sub

    ''' <summary>
    ''' F7 or Escape clicks the F7 button, and F8 clicks the F8 button; each moves focus to its
    ''' button before clicking, as a mouse click would. Ctrl+F, End and all other keys go to the
    ''' base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If keyData = (Keys.Control Or Keys.F) Then

        ElseIf keyData = Keys.F7 Or keyData = Keys.Escape Then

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

    ''' <summary>
    ''' Return becomes a Tab only when the message's LParam equals 20080415; any other Return press
    ''' takes the normal path.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Return Then

            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True

            End If

        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function
#End Region

#Region "CheckBoxes"

    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Return True

    End Function

#End Region


#Region "Wrapper"

    ''' <summary>
    ''' A DBNull or empty field, whose ToString is "", clears the combo to Nothing; any other value
    ''' goes through CInt, which throws on non-numeric text.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBS.iBSuCombo)

        If Not ue_dr(ue_FeldName).ToString = "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Blank and zero both show as 0, so the editor never becomes empty; for example, 3.5 shows as
    ''' 3.5.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)

        If Not ue_dr(ue_FeldName).ToString = "" Then
            If CDbl(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If

    End Sub


    ''' <summary>
    ''' Blank and zero both clear the editor to Nothing, so a stored 0 appears empty. CInt throws on
    ''' non-numeric text and is not caught here.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)

        If Not ue_dr(ue_FeldName).ToString = "" Then
            If CInt(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Same as DB2UNEInteger but converts with CLng for values beyond the Integer range.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)

        If Not ue_dr(ue_FeldName).ToString = "" Then
            If CLng(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CLng(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' A combo value other than Nothing is written via CInt. Otherwise ue_DBNull chooses between
    ''' DBNull and ue_Wert; for example, False with ue_Wert 0 writes 0.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If Not ue_UCBO.Value Is Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' Nothing, an empty string and zero all count as having no value and write DBNull or ue_Wert;
    ''' so zero can only be stored by passing ue_Wert 0 with ue_DBNull False.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" Then
            If CDbl(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
            Else
                If ue_DBNull Then
                    ue_dr(ue_FeldName) = DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' The zero test uses CDbl and the write uses CInt. A value of 0.4 therefore passes the test
    ''' but CInt rounds it and writes 0, while 2.5 is written as 2 because CInt rounds to even.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" Then
            If CDbl(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
            Else
                If ue_DBNull Then
                    ue_dr(ue_FeldName) = DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

#End Region



End Class
