' Sets up and runs a form that, on start, opens two ODBC connections, binds four fixed-choice
' dropdowns and prepares a data adapter with generated insert, update and delete commands for the
' KASSDA table. L_START does this work in a fixed order and ends by calling L_ANZ; the four
' InitializeLayout handlers then style each dropdown as a single visible, read-only text column.
' ProcessDialogKey and ProcessCmdKey route function keys and Enter to buttons and focus moves. The
' DB2… and …2DB helpers copy single DataRow fields into editor controls and back, with their own
' rules for empty and zero values.
Imports GL
Imports Infragistics.Win

Partial Friend Class KASSA012
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_START()

        ' Checked before anything is initialised. If VerboteneVarianten contains "012", the user
        ' gets a one-button message and the form closes at once, so no connection is opened and no
        ' dropdown is bound.
        If (VerboteneVarianten.IndexOf("012") >= 0) Then

            ' ASKText is cleared first, so the message is built only from the items written below.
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

            ' DollarStatus is reset before ASK, so any status read afterwards comes from this
            ' dialog and not from an earlier step.
            DollarStatus = 0
            ASK()

            Me.Close()

            Exit Sub

        End If

        ' START_INI and L_SCHRIST run before PALAB and before the connections open, so the fonts
        ' are already set when the rest of startup runs.
        START_INI()

        L_SCHRIST()

        PALAB(Me)

        StartMerker = True

        'Datenbankverbindungen öffnen
        Try
            ' A failure in either Open is swallowed here. Only DollarStatus is set to -999 and
            ' startup continues, so the Fill below can still fail later and is reported there.
            cnnPGMDBIBS.ConnectionString = cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        SAANZ.Hide()

        Me.Text = "[" & SD_FIRMA & "] · " & Me_Text
        Me.AutoScroll = True

        Me.iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi

        L_HOLE_VG()
        L_HOLE_KA()
        L_HOLE_SA()

        ' Each dropdown gets a two-column table. KEY is the stored value (ValueMember) and DAT is
        ' the text shown (DisplayMember), so choosing "Gerät" stores "G".
        Dim dtTAB As New DataTable
        dtTAB.Columns.Add("KEY", GetType(System.String))
        dtTAB.Columns.Add("DAT", GetType(System.String))
        dtTAB.Rows.Add("M", "Material")
        dtTAB.Rows.Add("G", "Gerät")
        dtTAB.Rows.Add("L", "Lohn")

        DD_TAB.DataSource = dtTAB
        DD_TAB.DisplayMember = "DAT"
        DD_TAB.ValueMember = "KEY"

        ' These are separate DataTable instances with the same three rows as dtTAB, one for each
        ' dropdown.
        Dim dtGER_LOHN As New DataTable
        dtGER_LOHN.Columns.Add("KEY", GetType(System.String))
        dtGER_LOHN.Columns.Add("DAT", GetType(System.String))
        dtGER_LOHN.Rows.Add("M", "Material")
        dtGER_LOHN.Rows.Add("G", "Gerät")
        dtGER_LOHN.Rows.Add("L", "Lohn")

        DD_GER_LOHN.DataSource = dtGER_LOHN
        DD_GER_LOHN.DisplayMember = "DAT"
        DD_GER_LOHN.ValueMember = "KEY"

        Dim dtGER_BETR As New DataTable
        dtGER_BETR.Columns.Add("KEY", GetType(System.String))
        dtGER_BETR.Columns.Add("DAT", GetType(System.String))
        dtGER_BETR.Rows.Add("M", "Material")
        dtGER_BETR.Rows.Add("G", "Gerät")
        dtGER_BETR.Rows.Add("L", "Lohn")

        DD_GER_BETR.DataSource = dtGER_BETR
        DD_GER_BETR.DisplayMember = "DAT"
        DD_GER_BETR.ValueMember = "KEY"

        ' The RART list uses its own key set, L, V, S, M and B. "M" here means "Menge x Preis",
        ' not "Material" as in the three tables above.
        Dim dtRART As New DataTable
        dtRART.Columns.Add("KEY", GetType(System.String))
        dtRART.Columns.Add("DAT", GetType(System.String))
        dtRART.Rows.Add("L", "Leistungsgerät")
        dtRART.Rows.Add("V", "Vorhaltegerät")
        dtRART.Rows.Add("S", "Stundeneingabe")
        dtRART.Rows.Add("M", "Menge x Preis")
        dtRART.Rows.Add("B", "Betriebsstoff")

        DD_RART.DataSource = dtRART
        DD_RART.DisplayMember = "DAT"
        DD_RART.ValueMember = "KEY"

        Dim cmd As New System.Data.Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS

            ' The OdbcCommandBuilder below builds its insert, update and delete statements from
            ' this SelectCommand. Because of that, the adapter must be given this command, and
            ' Fill must succeed, before the builder is created. Only rows with FIRMA = -1 are
            ' loaded into dtKASSDA.
            cmd.CommandText = "SELECT * FROM KASSDA WHERE FIRMA = -1"
            cmd.CommandType = CommandType.Text
            daKASSDA.SelectCommand = cmd
            dtKASSDA = New DataTable
            daKASSDA.Fill(dtKASSDA)
        Catch ex As Exception
            ' On a failed Fill the error is reported and L_START stops here, so the command
            ' builder, H_NUMMER, the tooltips and L_ANZ are never set up.
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try


        Try
            cbKASSDA = New System.Data.Odbc.OdbcCommandBuilder(daKASSDA)

            ' Passing True makes the builder name parameters after the KASSDA columns rather than
            ' using positional placeholders.
            daKASSDA.InsertCommand = cbKASSDA.GetInsertCommand(True)
            daKASSDA.UpdateCommand = cbKASSDA.GetUpdateCommand(True)
            daKASSDA.DeleteCommand = cbKASSDA.GetDeleteCommand(True)
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        H_NUMMER.Value = ma_1

        UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' The global switch takes priority. When TOOLTIP_EIN is off, the menu check is cleared and
        ' tooltips stay off. When it is on, tooltips stay enabled only if tsm_TT is still checked.
        If Not TOOLTIP_EIN Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If Not tsm_TT.Checked Then
                UTOOLTIP.Enabled = False
            End If
        End If

        ' L_ANZ runs last, after all bindings, the adapter and the tooltip state are in place.
        L_ANZ()

    End Sub

    ''' <summary>
    ''' Applies one font to the form's direct child controls. The branches are tested in order.
    ''' SCHRIST = "Bold" gives bold 8 pt, with H_NUMMER at bold 9 pt. Otherwise a checked
    ''' tsm_SCHRIST gives bold 8 pt and leaves H_NUMMER at that same font. Otherwise "Regular" gives
    ''' regular 8 pt, with H_NUMMER kept bold. Any other SCHRIST value, with the menu item
    ''' unchecked, changes no font.
    ''' </summary>
    Private Sub L_SCHRIST()

        Dim ct As Control

        If BAR_Global.SCHRIST = "Bold" Then
            ' Me.Controls holds only the form's direct children. Controls nested inside containers
            ' keep their own fonts unless they inherit them from the container.
            For Each ct In Me.Controls
                ct.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            H_NUMMER.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        ElseIf (tsm_SCHRIST.Checked = True) Then
            For Each ct In Me.Controls
                ct.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf BAR_Global.SCHRIST = "Regular" Then
            For Each ct In Me.Controls
                ct.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
            H_NUMMER.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        End If

    End Sub

    ''' <summary>
    ''' Shows only the DAT column, read-only, in one group "T1" with hidden group headers and no
    ''' group-by box. The KEY column is hidden from view but still serves as the ValueMember. Any
    ''' exception is reported through Fehlermeldung and not rethrown, so the form stays open with
    ''' whatever layout was applied up to that point.
    ''' </summary>
    Private Sub DD_TAB_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_TAB.InitializeLayout
        Try

            'Band selektieren
            Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            ' Change the appearance of hot tracked cell.
            DD_TAB.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_TAB.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' Hide all but the first level.
            band1.LevelCount = 1

            ' Dont show group header.
            band1.GroupHeadersVisible = False

            'Groups add
            band1.Groups.Add("T1")

            ' Hide the Group By box.
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            Dim lngC As Integer
            Dim eColumn As Infragistics.Win.UltraWinGrid.ColumnEnumerator
            eColumn = band1.Columns.GetEnumerator()
            While eColumn.MoveNext()
                Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn = eColumn.Current

                'Spaltengruppe
                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                column.Group = band1.Groups("T1")

                ' Keys are compared in lower case, so "DAT" matches the "dat" case. Every other
                ' column, here only KEY, falls through to Case Else and is hidden.
                Select Case column.Key.ToLower

                    Case "dat"

                        ' This is the only one of the four dropdowns whose DAT column gets a
                        ' header caption and tooltip. The other three set them to empty strings.
                        column.Header.Caption = "Tabelle"
                        column.Header.ToolTipText = "Tabelle"
                        column.Width = 140

                        'Spaltenüberschrift ausrichten
                        column.Header.Appearance.TextHAlign = HAlign.Left

                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0

                    Case Else
                        column.Hidden = True


                End Select

            End While

            lngC = 0
            ' Looks up the column by its exact key "DAT" and moves it to visible position 0.
            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = lngC : lngC += 1

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as DD_TAB_InitializeLayout. The only difference is the empty caption and tooltip
    ''' on the DAT column.
    ''' </summary>
    Private Sub DD_GER_LOHN_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_GER_LOHN.InitializeLayout
        Try

            'Band selektieren
            Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            ' Change the appearance of hot tracked cell.
            DD_GER_LOHN.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_GER_LOHN.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' Hide all but the first level.
            band1.LevelCount = 1

            ' Dont show group header.
            band1.GroupHeadersVisible = False

            'Groups add
            band1.Groups.Add("T1")

            ' Hide the Group By box.
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            Dim lngC As Integer
            Dim eColumn As Infragistics.Win.UltraWinGrid.ColumnEnumerator
            eColumn = band1.Columns.GetEnumerator()
            While eColumn.MoveNext()
                Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn = eColumn.Current

                'Spaltengruppe
                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                column.Group = band1.Groups("T1")

                Select Case column.Key.ToLower

                    Case "dat"

                        column.Header.Caption = ""
                        column.Header.ToolTipText = ""
                        column.Width = 140

                        'Spaltenüberschrift ausrichten
                        column.Header.Appearance.TextHAlign = HAlign.Left

                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0

                    Case Else
                        column.Hidden = True


                End Select

            End While

            lngC = 0
            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = lngC : lngC += 1

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as DD_GER_LOHN_InitializeLayout, applied to DD_GER_BETR.
    ''' </summary>
    Private Sub DD_GER_BETR_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_GER_BETR.InitializeLayout
        Try

            'Band selektieren
            Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            ' Change the appearance of hot tracked cell.
            DD_GER_BETR.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_GER_BETR.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' Hide all but the first level.
            band1.LevelCount = 1

            ' Dont show group header.
            band1.GroupHeadersVisible = False

            'Groups add
            band1.Groups.Add("T1")

            ' Hide the Group By box.
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            Dim lngC As Integer
            Dim eColumn As Infragistics.Win.UltraWinGrid.ColumnEnumerator
            eColumn = band1.Columns.GetEnumerator()
            While eColumn.MoveNext()
                Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn = eColumn.Current

                'Spaltengruppe
                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                column.Group = band1.Groups("T1")

                Select Case column.Key.ToLower

                    Case "dat"

                        column.Header.Caption = ""
                        column.Header.ToolTipText = ""
                        column.Width = 140

                        'Spaltenüberschrift ausrichten
                        column.Header.Appearance.TextHAlign = HAlign.Left

                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0

                    Case Else
                        column.Hidden = True


                End Select

            End While

            lngC = 0
            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = lngC : lngC += 1

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same layout again, applied to DD_RART, whose five rows come from dtRART in L_START.
    ''' </summary>
    Private Sub DD_RART_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_RART.InitializeLayout
        Try

            'Band selektieren
            Dim band1 As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            ' Change the appearance of hot tracked cell.
            DD_RART.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_RART.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' Hide all but the first level.
            band1.LevelCount = 1

            ' Dont show group header.
            band1.GroupHeadersVisible = False

            'Groups add
            band1.Groups.Add("T1")

            ' Hide the Group By box.
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            Dim lngC As Integer
            Dim eColumn As Infragistics.Win.UltraWinGrid.ColumnEnumerator
            eColumn = band1.Columns.GetEnumerator()
            While eColumn.MoveNext()
                Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn = eColumn.Current

                'Spaltengruppe
                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                column.Group = band1.Groups("T1")

                Select Case column.Key.ToLower

                    Case "dat"

                        column.Header.Caption = ""
                        column.Header.ToolTipText = ""
                        column.Width = 140

                        'Spaltenüberschrift ausrichten
                        column.Header.Appearance.TextHAlign = HAlign.Left

                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0

                    Case Else
                        column.Hidden = True


                End Select

            End While

            lngC = 0
            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = lngC : lngC += 1

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' The notice is shown only when tsm_SW is checked after the click. Unchecking the item shows
    ''' nothing.
    ''' </summary>
    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click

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
        ' A ToolStrip menu closes when one of its items is clicked, so the options menu is
        ' reopened here and the user stays in it.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Maps function keys to the buttons of the same name. keyData includes modifier keys, so for
    ''' example Shift+F1 does not equal Keys.F1 and goes on to the base class. Escape triggers F7,
    ''' the same as pressing F7. Ctrl+F and End match branches that do nothing and also reach the
    ''' base call.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        If keyData = (Keys.F Or Keys.Control) Then

        End If

        If keyData = Windows.Forms.Keys.F1 Then
            ' Focus moves to the button before PerformClick. This lets the control being edited
            ' raise its Leave and Validating events before the button's click handler runs.
            F1.Focus()
            ' Returning True marks the key as handled, so the base class never sees a mapped key.
            F1.PerformClick() : Return True
        ElseIf keyData = Windows.Forms.Keys.F5 Then
            F5.Focus()
            F5.PerformClick() : Return True
        ElseIf keyData = Windows.Forms.Keys.F6 Then
            F6.Focus()
            F6.PerformClick() : Return True
        ElseIf keyData = Windows.Forms.Keys.F7 Then
            'Verlassen ohne Speichern
            F7.Focus()
            F7.PerformClick() : Return True
        ElseIf keyData = Windows.Forms.Keys.F8 Then
            F8.Focus()
            F8.PerformClick() : Return True
        ElseIf keyData = Windows.Forms.Keys.F11 Then
            F11.Focus()
            F11.PerformClick() : Return True
        ElseIf keyData = Windows.Forms.Keys.F12 Then
            F12.Focus()
            F12.PerformClick() : Return True
        ElseIf keyData = Windows.Forms.Keys.Escape Then
            'Verlassen ohne Speichern
            F7.Focus()
            F7.PerformClick() : Return True
        ElseIf keyData = Windows.Forms.Keys.End Then

        End If


        ' Every key not handled above, plus Ctrl+F and End, gets the default dialog-key handling.
        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, _
        ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Enter Then

            ' Enter becomes a Tab only when the message's LParam equals exactly 20080415.
            ' Returning True then swallows the Enter. Any other Enter, including one typed on the
            ' keyboard with a different LParam, passes to the base class unchanged.
            If msg.LParam = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If

        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Performs no checks and returns True in every case.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' An empty field, including DBNull, whose ToString is "", clears the combo to Nothing. Any
    ''' other value goes through CInt. For example, "7" gives 7, while non-numeric text throws an
    ''' InvalidCastException that is not caught here.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Empty and zero both show as 0, never as an empty editor. For example, "2,5" gives 2.5, and
    ''' both "0" and DBNull give 0. This differs from the Integer and Long versions below.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr.Item(ue_FeldName)) <> 0 Then ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName)) Else ue_UNE.Value = 0
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Zero and empty both leave the editor empty (Nothing). A stored 0 therefore looks the same as
    ''' a missing value. For example, "12" gives 12, while "0" or DBNull gives Nothing.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr.Item(ue_FeldName)) <> 0 Then ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName)) Else ue_UNE.Value = Nothing
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Same rule as DB2UNEInteger, but uses CLng, so values beyond the Integer range load without
    ''' overflow.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr.Item(ue_FeldName)) <> 0 Then ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName)) Else ue_UNE.Value = Nothing
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' This is one single-line If with a nested Else If. A non-Nothing combo value is written with
    ''' CInt. Otherwise the field gets DBNull when ue_DBNull is True, or else ue_Wert. For example,
    ''' an empty combo with (False, 0) writes 0.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If Not ue_UCBO.Value Is Nothing Then ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value) Else If ue_DBNull Then ue_dr.Item(ue_FeldName) = DBNull.Value Else ue_dr.Item(ue_FeldName) = ue_Wert

    End Sub

    ''' <summary>
    ''' Nothing, an empty string and 0 all count as empty. For example, an editor showing 0 writes
    ''' DBNull when ue_DBNull is True, and ue_Wert otherwise. Combined with DB2UNEDouble, which
    ''' loads DBNull as 0, a null field loaded and saved with ue_DBNull True is written back as
    ''' DBNull.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value) Else If ue_DBNull Then ue_dr.Item(ue_FeldName) = DBNull.Value Else ue_dr.Item(ue_FeldName) = ue_Wert

    End Sub

End Class
