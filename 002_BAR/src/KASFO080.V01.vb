' Runs a form that picks a special control mode for a formula, searches records and edits rows of
' the KASFOR table through an ODBC data adapter. KASFO080_Load calls L_START, which checks access
' and sets up the fonts and colours. It then opens the two database connections, loads data
' through L_HOLE_VG and L_HOLE_FO, fills the DD_P01 dropdown and builds the adapter's insert,
' update and delete commands before L_ANZ runs. Event handlers share the StartMerker flag, the
' ebene level and AKT_FELD, and ProcessDialogKey routes the function keys to the like-named
' buttons. Helper routines copy values between DataRow fields and the combo and numeric editors,
' mapping empty, zero and DBNull values by fixed rules.
Imports CYLARIA.ENTW
Imports GL
Partial Friend Class KASFO080
    Inherits iBS.iBSForm

    '#############################################################################################################################################################
    '#############################################################################################################################################################
    '#############################################################################################################################################################
    Private Sub DD_P01_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_P01.Enter

        ' The first time focus enters the dropdown while ebene is 1, the level moves to 2 and
        ' L_SCHALTEN re-evaluates the form; later entries at level 2 skip this step.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' AKT_FELD records which field is active, and the active colour pair set here is swapped
        ' back to the display pair in DD_P01_Leave.
        AKT_FELD = "DD_P01"
        DD_P01.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        DD_P01.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Sondersteuerung für diese Formel.")
        Me.Refresh()
    End Sub
    Private Sub DD_P01_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_P01.KeyDown
        ' Navigation keys return without action so the dropdown keeps its own handling. Enter
        ' moves focus on to the F8 button, and key value 127 clicks F7, the same button that F7
        ' and Escape reach through ProcessDialogKey.
        Select Case e.KeyValue
            Case Keys.Up : Exit Sub
            Case Keys.Down : Exit Sub
            Case Keys.Right : Exit Sub
            Case Keys.Left : Exit Sub
            Case Keys.PageDown : Exit Sub
            Case Keys.Home : Exit Sub

            Case Keys.Enter : F8.Focus()
            Case 127 : F7.PerformClick()
            Case Keys.End : Exit Sub
        End Select
    End Sub
    Private Sub DD_P01_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_P01.Leave
        ' Undoes what DD_P01_Enter set: display colours come back and the status text is cleared.
        DD_P01.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_P01.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    '#############################################################################################################################################################
    '#############################################################################################################################################################
    '#############################################################################################################################################################
    Private Sub B_SUCH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_SUCH.Click
        ' While StartMerker is True the search does nothing; L_START sets it before loading, so
        ' search triggers raised during startup do not reload.
        If StartMerker = True Then Exit Sub

        Dim s_S As String
        ' The current text is added to the box's item list only when no existing item has the same
        ' string, so each term is kept once; searching "abc" twice adds it a single time.
        s_S = Me.SUEIN.Value
        Dim x_X As Boolean
        x_X = False
        Dim anz As Integer
        anz = SUEIN.Items.Count - 1
        For i As Integer = 0 To anz
            If SUEIN.Items.All(i).ToString = s_S Then
                x_X = True
                Exit For
            End If
        Next
        If x_X = False Then Me.SUEIN.Items.Add(s_S)

        StartMerker = False
        ' L_HOLE_FO reloads the records using the text now in SUEIN.
        L_HOLE_FO()
    End Sub

    Private Sub SUEIN_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.TextChanged
        ' Live search runs only when SUEIN_AKTIV is set and the text is at least SUEIN_AB
        ' characters long; with SUEIN_AB = 3, "ab" exits here (3 > 2) while "abc" triggers the
        ' search (3 > 3 is false).
        If Not BAR_Global.SUEIN_AKTIV = True Then Exit Sub

        Dim anz As Integer
        anz = SUEIN.TextLength
        If BAR_Global.SUEIN_AB > anz Then Exit Sub
        B_SUCH.PerformClick()
        ' Focus comes back to the box and the caret goes to the end, so typing continues where it
        ' stopped after each search.
        Me.SUEIN.Focus()
        Me.SUEIN.SelectionStart = Me.SUEIN.TextLength
    End Sub
    Private Sub SUEIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Enter
        ' The back colour shows whether live search is on (wheat) or off (white smoke); both
        ' branches force lower-case input, so the terms added to the history are lower case.
        If BAR_Global.SUEIN_AKTIV = True Then
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.Wheat
            SUEIN.CharacterCasing = CharacterCasing.Lower
        Else
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.WhiteSmoke
            SUEIN.CharacterCasing = CharacterCasing.Lower
        End If
    End Sub
    Private Sub SUEIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SUEIN.KeyDown
        If StartMerker = True Then Exit Sub

        ' Enter clicks the search button, which is the only way to search when live search is off
        ' or the text is shorter than SUEIN_AB.
        Select Case e.KeyValue
            Case Keys.Up : Exit Sub
            Case Keys.Down : Exit Sub
            Case Keys.Right : Exit Sub
            Case Keys.Left : Exit Sub
            Case Keys.PageDown : Exit Sub
            Case Keys.PageUp : Exit Sub
            Case Keys.Home : Exit Sub
            Case Keys.Enter : Me.B_SUCH.PerformClick()
            Case Keys.End : Exit Sub
        End Select
    End Sub
    Private Sub SUEIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Leave
        ' Leaving the search box always hands focus to the search button.
        B_SUCH.Focus()
    End Sub
    '#############################################################################################################################################################
    '#############################################################################################################################################################
    '#############################################################################################################################################################
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        ' "AUS" hides the progress bar and shows F1 again; any other ART resets the bar to 0 with
        ' maximum V_MAX and step 1, and hides F1 while progress is shown.
        If ART = "AUS" Then
            Me.F1.Visible = True
            UPB.Hide()
        Else
            Me.UPB.Value = 0
            Me.UPB.Show()
            Me.UPB.Width = 200
            Me.F1.Visible = False
            UPB.Maximum = V_MAX
            ' UPB_WiN chooses the themed fill; otherwise the themed alpha is made transparent and
            ' the global fore and back colours draw the bar.
            If BAR_Global.UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = 0
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
                UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
            End If
            UPB.Step = 1
        End If
    End Sub
    '#############################################################################################################################################################
    '#############################################################################################################################################################
    '#############################################################################################################################################################
    Private Sub L_START()

        ' If "080" is among the forbidden variants, a one-button message is shown and the form
        ' closes without opening any connection.
        If BAR_Global.VerboteneVarianten.IndexOf("080") >= 0 Then
            ' The message for BAR_Subs.ASK is assembled in ASKText as items keyed T0–T5 for text
            ' lines and B0–B5 for button captions, plus a BI item; DollarStatus is reset to 0
            ' before the call.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "!")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Me.Close()
        Else
            ' Setup runs in this order: INI, fonts, PALAB, and then StartMerker, which blocks the
            ' search handlers during the loads below.
            KASOUT.START_INI()

            L_SCHRIST()
            BAR_Subs.PALAB(Me)
            StartMerker = True
            ' A failed connect only sets DollarStatus to -999 and does not stop startup; the loads
            ' and the KASFOR query below still run.
            Try
                cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
                cnnPGMDBIBS.Open()
                cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
                cnnPGMKAIBS.Open()
            Catch ex As Exception
                BAR_Global.DollarStatus = -999
            End Try

            Me.FOANZ.Hide()

            Me.Text = Me_Text
            Me.AutoScroll = True
            iBS_SetStatusTextWidth(9999)
            iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
            iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi

            ' Data is loaded before the dropdown source is set.
            L_HOLE_VG()
            L_HOLE_FO()
            ' In the dropdown table, KEY is the stored value and DAT the shown text; an empty key
            ' means no special control, and K, M, L and 3 select the other modes.
            Dim dt As DataTable
            dt = New DataTable()
            dt.Columns.Add("KEY", GetType(System.String))         'Eindeutiger Schlüssel
            dt.Columns.Add("DAT", GetType(System.String))
            dt.Rows.Add(New Object() {"", "Ohne Steuerung"})
            dt.Rows.Add(New Object() {"K", "Bezeichnung als Kommentar speichern"})
            dt.Rows.Add(New Object() {"M", "Masskettenverarbeitung"})
            dt.Rows.Add(New Object() {"L", "Laufbahnberechnung"})
            dt.Rows.Add(New Object() {"3", "Dreieck über die 3 Seiten"})
            Me.DD_P01.DataSource = dt
            Me.DD_P01.DisplayMember = "DAT"
            Me.DD_P01.ValueMember = "KEY"

            ' The query with NUMMER = "-1" gives dtKASFOR the KASFOR columns and fills the
            ' adapter's SelectCommand; rows appear only if one has that number.
            Dim cmdPGMKAIBS As New Odbc.OdbcCommand
            cmdPGMKAIBS.Parameters.Clear()
            Try
                cmdPGMKAIBS.Connection = cnnPGMKAIBS
                cmdPGMKAIBS.CommandText = "SELECT * FROM KASFOR WHERE NUMMER = ?"
                cmdPGMKAIBS.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "-1"

                cmdPGMKAIBS.CommandType = System.Data.CommandType.Text
                daKASFOR.SelectCommand = cmdPGMKAIBS

                dtKASFOR = New DataTable
                daKASFOR.Fill(dtKASFOR)

            Catch ex As Exception
                ' On failure Fehlermeldung receives the stack trace and the exception, and startup
                ' stops here, skipping the command builder, H_NUMMER and L_ANZ.
                Dim st As New StackTrace()
                Dim r As New Fehlermeldung(st, ex, False, "")

                Exit Sub
            Finally

            End Try

            Try
                ' The command builder derives insert, update and delete from
                ' daKASFOR.SelectCommand, so it needs the select set up above; passing True uses
                ' column names as parameter names.
                cbKASFOR = New Odbc.OdbcCommandBuilder(daKASFOR)
                daKASFOR.InsertCommand = cbKASFOR.GetInsertCommand(True)
                daKASFOR.UpdateCommand = cbKASFOR.GetUpdateCommand(True)
                daKASFOR.DeleteCommand = cbKASFOR.GetDeleteCommand(True)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim r As New Fehlermeldung(st, ex, False, "")

                Exit Sub
            Finally

            End Try

            '--------------------------- Programm spezifisch -------------------------------
            H_NUMMER.Value = ma_1
            '--------------------------------------------------------------------------------
            UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
            ' Tooltips stay on only if the global TOOLTIP_EIN is set and the tsm_TT menu item is
            ' checked; when the global is off, the menu item is unchecked as well.
            UTOOLTIP.InitialDelay = BAR_Global.TT_DELAY
            If BAR_Global.TOOLTIP_EIN = False Then
                tsm_TT.Checked = False
                UTOOLTIP.Enabled = False
            Else
                If tsm_TT.Checked = False Then
                    UTOOLTIP.Enabled = False
                End If
            End If
            ' L_ANZ runs last, after the adapter commands exist and H_NUMMER holds ma_1.
            L_ANZ()
        End If
    End Sub
    '#############################################################################################################################################################
    '#############################################################################################################################################################
    '#############################################################################################################################################################
    Private Sub L_SCHRIST()
        Dim sc As Control
        ' "Bold" makes the direct child controls bold 8 pt with H_NUMMER at 9 pt. Otherwise, a
        ' checked tsm_SCHRIST makes them bold 8 pt and leaves H_NUMMER alone, and "Regular" gives
        ' regular 8 pt with H_NUMMER bold. Any other case leaves the fonts unchanged.
        If BAR_Global.SCHRIST = "Bold" Then
            For Each sc In Me.Controls
                sc.Font = New Font("Microsoft Sans Serif", 8.0, FontStyle.Bold)
            Next
            Me.H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0, FontStyle.Bold)

        ElseIf tsm_SCHRIST.Checked = True Then
            For Each sc In Me.Controls
                sc.Font = New Font("Microsoft Sans Serif", 8.0, FontStyle.Bold)
            Next
        ElseIf BAR_Global.SCHRIST = "Regular" Then
            For Each sc In Me.Controls
                sc.Font = New Font("Microsoft Sans Serif", 8.0, FontStyle.Regular)
            Next
            Me.H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0, FontStyle.Bold)

        End If
    End Sub
    '#############################################################################################################################################################
    '#############################################################################################################################################################
    '#############################################################################################################################################################

    Private Sub DD_P01_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_P01.InitializeLayout
        Try
            ' Every column is made read-only and placed in group T1, but only DAT stays visible,
            ' captioned "Tabelle" and not filterable; KEY is hidden yet still serves as the
            ' ValueMember.
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_P01.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_P01.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.LevelCount = 1
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            Dim Col As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each Col In band.Columns
                Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit ' Wert nicht editierbar
                Col.Group = band.Groups("T1")
                Select Case Col.Key.ToLower
                    Case "dat"
                        Col.Header.Caption = "Tabelle"
                        Col.Header.ToolTipText = "Tabelle"
                        Col.Width = 140
                        Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Col.Level = 0

                    Case Else
                        Col.Hidden = True
                End Select
            Next
            Dim k As Integer
            k = 0

            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = k
            k = k + 1

        Catch ex As Exception
            ' Layout errors are reported and not rethrown, so the dropdown keeps whatever layout
            ' was applied before the failure.
            Dim st As New StackTrace()
            Dim r As New Fehlermeldung(st, ex, False, "")

        End Try
    End Sub

    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click
        ' The notice appears only when the option becomes checked, and unchecking is silent;
        ' reopening the options dropdown keeps the menu visible after the click.
        If tsm_SW.Checked Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Ctrl+F goes straight to the base handling. Each function key focuses its button before
        ' clicking it, so the current field's Leave handler runs first; returning True marks the
        ' key as handled.
        If keyData = (Keys.F Or Keys.Control) Then
            Return MyBase.ProcessDialogKey(keyData)
        End If

        If keyData = Keys.F1 Then
            Me.F1.Focus()
            Me.F1.PerformClick()
            Return True
        End If
        If keyData = Keys.F5 Then
            Me.F5.Focus()
            Me.F5.PerformClick()
            Return True
        End If
        If keyData = Keys.F6 Then
            Me.F6.Focus()
            Me.F6.PerformClick()
            Return True
        End If
        ' Escape shares the F7 button.
        If keyData = Keys.F7 Or keyData = Keys.Escape Then
            Me.F7.Focus()
            Me.F7.PerformClick()
            Return True
        End If
        If keyData = Keys.F8 Then
            Me.F8.Focus()
            Me.F8.PerformClick()
            Return True
        End If
        If keyData = Keys.F11 Then
            Me.F11.Focus()
            Me.F11.PerformClick()
            Return True
        End If
        If keyData = Keys.F12 Then
            Me.F12.Focus()
            Me.F12.PerformClick()
            Return True
        End If

        ' All other keys get the normal dialog handling.
        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Only an Enter whose LParam equals this exact value becomes a Tab and is consumed; an
            ' ordinary Enter goes to the base handling.
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    Private Function InitPGM() As Boolean

        ' Always returns True.
        InitPGM = True

    End Function

    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        ' An empty or DBNull field (DBNull's ToString is "") clears the combo; any other value is
        ' converted to Integer.
        If ue_dr.Item(ue_FeldName).ToString = "" Then
            ue_UCBO.Value = Nothing
        Else
            ue_UCBO.Value = CType(ue_dr.Item(ue_FeldName), Integer)
        End If
    End Sub

    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        ' Both empty and zero values put 0 in the editor.
        If ue_dr.Item(ue_FeldName).ToString = "" Then
            ue_UNE.Value = 0
        Else
            If CType(ue_dr.Item(ue_FeldName), Double) = 0 Then
                ue_UNE.Value = 0
            Else
                ue_UNE.Value = CType(ue_dr.Item(ue_FeldName), Double)
            End If
        End If
    End Sub
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        ' Empty and zero both give Nothing, so a stored 0 shows as a blank editor; DB2UNELong
        ' follows the same rule.
        If ue_dr.Item(ue_FeldName).ToString = "" Then
            ue_UNE.Value = Nothing
        Else
            If CType(ue_dr.Item(ue_FeldName), Integer) = 0 Then
                ue_UNE.Value = Nothing
            Else
                ue_UNE.Value = CType(ue_dr.Item(ue_FeldName), Integer)
            End If
        End If
    End Sub
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString = "" Then
            ue_UNE.Value = Nothing
        Else
            If CType(ue_dr.Item(ue_FeldName), Long) = 0 Then
                ue_UNE.Value = Nothing
            Else
                ue_UNE.Value = CType(ue_dr.Item(ue_FeldName), Long)
            End If
        End If
    End Sub

    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        ' A combo value that is not Nothing is stored as an Integer; otherwise the field gets
        ' DBNull when ue_DBNull is True, or ue_Wert.
        If ue_UCBO.Value Is Nothing = False Then
            ue_dr.Item(ue_FeldName) = CType(ue_UCBO.Value, Integer)
        ElseIf ue_DBNull = True Then
            ue_dr.Item(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        ' The editor value counts only if it is not Nothing, its text is not empty and it is not
        ' zero; a value of 0 with ue_DBNull False and ue_Wert 5 stores 5.
        If ue_UNE.Value Is Nothing = False AndAlso ue_UNE.Value.ToString <> "" AndAlso CType(ue_UNE.Value, Double) <> 0 Then
            ue_dr.Item(ue_FeldName) = CType(ue_UNE.Value, Double)
        ElseIf ue_DBNull = True Then
            ue_dr.Item(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        ' The nonzero test is made on the Double before the Integer conversion, so 0.4 passes the
        ' test but is stored as 0.
        If ue_UNE.Value Is Nothing = False AndAlso ue_UNE.Value.ToString <> "" AndAlso CType(ue_UNE.Value, Double) <> 0 Then
            ue_dr.Item(ue_FeldName) = CType(ue_UNE.Value, Integer)
        ElseIf ue_DBNull = True Then
            ue_dr.Item(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        ' Here the test is made after conversion to Long, so 0.4 counts as zero and falls back to
        ' DBNull or ue_Wert.
        If ue_UNE.Value Is Nothing = False AndAlso ue_UNE.Value.ToString <> "" AndAlso CType(ue_UNE.Value, Long) <> 0 Then
            ue_dr.Item(ue_FeldName) = CType(ue_UNE.Value, Long)
        ElseIf ue_DBNull = True Then
            ue_dr.Item(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub
    Private Sub KASFO080_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Translation runs after L_START, so it covers the texts that L_START sets, such as the
        ' form title.
        L_START()
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub
End Class
