' Handles the part of the form where the digit count of each level of an order number is entered.
' It highlights and range-checks the level fields, shows a small grid of example layouts that fill
' those fields, and runs the form start-up. L_START opens the two ODBC connections and prepares
' the KABPRO and KABPRN adapters with generated commands. It then builds the example table that
' OMANZ binds to and ends with L_ANZ_PRO. Activating a row in OMANZ writes preset digit counts
' into the OZ_*_STELLEN fields, and function keys are routed to the F7 and F8 buttons.
Imports System.Data.Odbc
Imports GL
Imports GL.iBSTranslate
Imports GL.GLModule
Imports GL.UFModule
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Class KABOZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Declarations

  

#Region "KAB.OZ-TEIL"


    ''' <summary>
    ''' Restores the display colours and clears the status text, then checks the entered digit
    ''' count; an empty value is first replaced by "0" so a blank field passes the check.
    ''' </summary>
    Private Sub OZ_S4_STELLEN_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OZ_S4_STELLEN.Leave
        OZ_S4_STELLEN.Appearance.ForeColor = FARBE_ANZ_V
        OZ_S4_STELLEN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        If OZ_S4_STELLEN.Value = Nothing Then OZ_S4_STELLEN.Value = "0"
        ' The accepted range is 0 to 3; anything outside it shows a one-button message through ASK
        ' and puts focus back in the field, so leaving it again repeats the check.
        If OZ_S4_STELLEN.Value < "0" Or OZ_S4_STELLEN.Value > "3" Then
            ASKText = ""
            ' ASKText is rebuilt from empty by item id: T0 holds the message, B0 the only button
            ' caption, BI is set to F, and the remaining T and B slots are written empty.
            PutItemID(ASKText, "T0", "Die Stellenanzahl für die Stufe ist falsch [nur 0...3 Stellen]!")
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
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            OZ_S4_STELLEN.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Switches the field to the active colours and shows the allowed range in the status strip;
    ''' the Leave handler switches back to the display colours.
    ''' </summary>
    Private Sub OZ_S5_STELLEN_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OZ_S5_STELLEN.Enter
        OZ_S5_STELLEN.Appearance.ForeColor = FARBE_AKT_V
        OZ_S5_STELLEN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe [Titel...] 0-3 Stellen.")
        Refresh()
    End Sub
    ''' <summary>
    ''' Key values are raw codes: Up (38) moves back to S4, Down (40) and Enter (13) keep focus on
    ''' S5, Delete (127) clicks F7, and the other listed keys do nothing here.
    ''' </summary>
    Private Sub OZ_S5_STELLEN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OZ_S5_STELLEN.KeyDown

        Select Case e.KeyValue
            Case 38   'UP
                OZ_S4_STELLEN.Focus()
            Case 40   'DOWN
                OZ_S5_STELLEN.Focus()
            Case 39   'RIGHT
            Case 37   'LEFT
            Case 34   'PAGEDN
            Case 36   'POS1
            Case 13   'ENTER
                OZ_S5_STELLEN.Focus()
            Case 127   'ENTFERNEN
                F7.PerformClick()
            Case 35   'End
        End Select
    End Sub
    ''' <summary>
    ''' Same check as the S4 Leave handler: an empty value becomes "0", and a value outside 0 to 3
    ''' shows the message and returns focus to S5.
    ''' </summary>
    Private Sub OZ_S5_STELLEN_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OZ_S5_STELLEN.Leave
        OZ_S5_STELLEN.Appearance.ForeColor = FARBE_ANZ_V
        OZ_S5_STELLEN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        If OZ_S5_STELLEN.Value = Nothing Then OZ_S5_STELLEN.Value = "0"
        If OZ_S5_STELLEN.Value < "0" Or OZ_S5_STELLEN.Value > "3" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stellenanzahl für die Stufe ist falsch [nur 0...3 Stellen]!")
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
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            OZ_S5_STELLEN.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Start-up runs in a fixed order: settings, fonts, connections, form layout, the two adapters,
    ''' the example grid, tooltips and finally L_ANZ_PRO.
    ''' </summary>
    Private Sub L_START()
        KASOUT.START_INI()
        L_SCHRIST()
        PALAB(Me)
        StartMerker = True
        ' A failure to open either connection only sets DollarStatus to -999; start-up carries on
        ' with the remaining steps.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch excReg As Exception
            DollarStatus = -999
        End Try
        '2. ----------TITELZEILE ANPASSEN ---------------------
        Me.Text = Me_Text
        Me.AutoScroll = True
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        L_HOLE_VG()
        'Daten vorbereitern

        Dim AccessKAB As OdbcCommand
        Dim BefehlsText As String

        'Anlegen Command
        AccessKAB = New OdbcCommand
        AccessKAB.Parameters.Clear()
        Try
            AccessKAB.Connection = cnnPGMKAIBS
            ' The filter FIRMA = -1 makes the fill give dtKABPRO the columns of KABPRO, together
            ' with any rows that have FIRMA -1.
            BefehlsText = "SELECT * FROM KABPRO WHERE FIRMA = -1"
            AccessKAB.CommandText = BefehlsText
            AccessKAB.CommandType = CommandType.Text
            ' The select command has to be on the adapter before the command builder below derives
            ' insert, update and delete commands from it.
            daKABPRO.SelectCommand = AccessKAB

            'Anlegen und Fill des Datasets
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

        Catch excKABPRO As Exception
            ' On error a Fehlermeldung is built from the stack trace and the exception, and
            ' L_START exits, so none of the later steps, including the example grid and L_ANZ_PRO,
            ' run.
            Dim st As New StackTrace
            Dim Error1 As New Fehlermeldung(st, excKABPRO, False, "")
            Exit Sub
        Finally
        End Try

        'Anlegen CommandBuilder
        Try
            ' Passing True names the generated parameters after the columns; if the table has no
            ' primary key, the update and delete commands cannot be generated and the catch ends
            ' L_START.
            cbKABPRO = New OdbcCommandBuilder(daKABPRO)
            daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
            daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
            daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)
        Catch excKABPRO As Exception
            Dim st As New StackTrace
            Dim Error1 As New Fehlermeldung(st, excKABPRO, False, "")
            Exit Sub
        Finally
        End Try

        'Anlegen Command
        Dim AccessKAN As OdbcCommand
        AccessKAN = New OdbcCommand
        AccessKAN.Parameters.Clear()
        Try
            AccessKAN.Connection = cnnPGMKAIBS
            ' KABPRN is prepared exactly like KABPRO, on the same connection and with the same
            ' FIRMA = -1 filter.
            BefehlsText = "SELECT * FROM KABPRN WHERE FIRMA = -1"
            AccessKAN.CommandText = BefehlsText
            AccessKAN.CommandType = CommandType.Text
            daKABPRN.SelectCommand = AccessKAN

            'Anlegen und Fill des Datasets
            dtKABPRN = New DataTable
            daKABPRN.Fill(dtKABPRN)

        Catch excKABPRN As Exception
            Dim st As New StackTrace
            Dim Error1 As New Fehlermeldung(st, excKABPRN, False, "")
            Exit Sub
        Finally
        End Try

        'Anlegen CommandBuilder
        Try
            cbKABPRN = New OdbcCommandBuilder(daKABPRN)
            daKABPRN.InsertCommand = cbKABPRN.GetInsertCommand(True)
            daKABPRN.UpdateCommand = cbKABPRN.GetUpdateCommand(True)
            daKABPRN.DeleteCommand = cbKABPRN.GetDeleteCommand(True)
        Catch excKABPRN As Exception
            Dim st As New StackTrace
            Dim Error1 As New Fehlermeldung(st, excKABPRN, False, "")
            Exit Sub
        Finally
        End Try

        ' ------------- Beispiele OZM aufbau ------------
        Try
            ' Builds an in-memory table "ozm" of ART codes and display texts;
            ' OMANZ_AfterRowActivate matches the ART code to decide which digit counts to fill in.
            Dim MyDataSet As New DataSet()
            Dim MyDataTable As New DataTable()
            MyDataTable.TableName = "ozm"
            ' A
            MyDataTable.Columns.Add("ART", GetType(System.String))
            ' B
            MyDataTable.Columns.Add("OZM", GetType(System.String))
            MyDataSet.Tables.Add(MyDataTable)
            ' Example: ART 000224 shows "01.01.0010", whose segments of 2, 2 and 4 digits match
            ' the S2, S1 and PO values set for that code.
            MyDataTable.Rows.Add(New Object() {"000224", "01.01.0010 -->[GAEB+DA11 kompatibel]"})
            MyDataTable.Rows.Add(New Object() {"000023", "01.010     -->[GAEB+DA11 kompatibel]"})
            MyDataTable.Rows.Add(New Object() {"000004", "0010       -->[GAEB+DA11 kompatibel]"})
            MyDataTable.Rows.Add(New Object() {"001232", "1.01.001.01-->[GAEB      kompatibel]"})

            ' Binding the data set lets OMANZ_InitializeLayout lay out the columns; ART is hidden
            ' there, so only the OZM text is visible.
            OMANZ.DataSource = MyDataSet
        Catch excOZM As Exception
            Dim st As New StackTrace
            Dim Error1 As New Fehlermeldung(st, excOZM, False, "")
            Exit Sub
        Finally

        End Try
        ' Tooltips end up enabled only when TOOLTIP_EIN is True and the tsm_TT menu item is
        ' checked; with TOOLTIP_EIN False the menu item is unchecked as well.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If
        ' Reached only when every Try block above finished without exiting.
        L_ANZ_PRO()


    End Sub
    ''' <summary>
    ''' Bold is used if SCHRIST is "Bold" or tsm_SCHRIST is checked; regular only for SCHRIST
    ''' "Regular" with the item unchecked, and any other value leaves fonts unchanged. Only direct
    ''' children of the form get the new font, not controls nested inside containers.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each ctrScan As Control In Me.Controls '1. Methoden- Font
                ctrScan.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each ctrScan As Control In Me.Controls '1. Methoden- Font
                ctrScan.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each ctrScan As Control In Me.Controls '1. Methoden- Font
                ctrScan.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The first activation while anzanz is 0 is swallowed: the flag is set to 1 and the row
    ''' deactivated, so no preset is applied for it.
    ''' </summary>
    Private Sub OMANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles OMANZ.AfterRowActivate
        If anzanz = 0 Then
            anzanz = 1
            OMANZ.ActiveRow.Activated = False
            Exit Sub
        End If

        ' Each known ART code writes a fixed count to every field from S5 down to IX, and an
        ' unknown code changes nothing. These assignments do not pass through the Leave range
        ' check.
        If iBSStr(OMANZ.ActiveRow.Cells("ART").Value).Trim = "000224" Then
            OZ_S5_STELLEN.Value = 0
            OZ_S4_STELLEN.Value = 0
            OZ_S3_STELLEN.Value = 0
            OZ_S2_STELLEN.Value = 2
            OZ_S1_STELLEN.Value = 2
            OZ_PO_STELLEN.Value = 4
            OZ_IX_STELLEN.Value = 1
        ElseIf iBSStr(OMANZ.ActiveRow.Cells("ART").Value).Trim = "000023" Then
            OZ_S5_STELLEN.Value = 0
            OZ_S4_STELLEN.Value = 0
            OZ_S3_STELLEN.Value = 0
            OZ_S2_STELLEN.Value = 0
            OZ_S1_STELLEN.Value = 2
            OZ_PO_STELLEN.Value = 3
            OZ_IX_STELLEN.Value = 0
        ElseIf iBSStr(OMANZ.ActiveRow.Cells("ART").Value).Trim = "000004" Then
            OZ_S5_STELLEN.Value = 0
            OZ_S4_STELLEN.Value = 0
            OZ_S3_STELLEN.Value = 0
            OZ_S2_STELLEN.Value = 0
            OZ_S1_STELLEN.Value = 0
            OZ_PO_STELLEN.Value = 4
            OZ_IX_STELLEN.Value = 0
        ElseIf iBSStr(OMANZ.ActiveRow.Cells("ART").Value).Trim = "001232" Then
            OZ_S5_STELLEN.Value = 0
            OZ_S4_STELLEN.Value = 0
            OZ_S3_STELLEN.Value = 1
            OZ_S2_STELLEN.Value = 2
            OZ_S1_STELLEN.Value = 3
            OZ_PO_STELLEN.Value = 3
            OZ_IX_STELLEN.Value = 0
        End If

        'TITEL0010      0010   
        'POSNR. 1.01.001.01 001.01.01
        'Z000000000 00000000000
        OMANZ.ActiveRow.Activated = False

    End Sub
    ''' <summary>
    ''' Places every column in the group T1 and disables it, then re-enables only OZM as an
    ''' activate-only button cell; ART and any other column are hidden and excluded from the column
    ''' chooser.
    ''' </summary>
    Private Sub OMANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OMANZ.InitializeLayout
        Dim NewBand As UltraGridBand
        Dim iCol As Integer

        Try
            NewBand = e.Layout.Bands(0)
            NewBand.LevelCount = 1
            NewBand.GroupHeadersVisible = False
            NewBand.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            ' Initially show empty rows.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
            e.Layout.Override.HeaderClickAction = HeaderClickAction.ExternalSortMulti
            NewBand.Columns("OZM").Style = ColumnStyle.Button
            NewBand.Columns("OZM").Group = NewBand.Groups("T1")
            NewBand.Columns("OZM").Level = 0
            e.Layout.Override.RowSelectors = DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' At most one row can be selected at a time.
            e.Layout.Override.MaxSelectedRows = 1
            '301109
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never
            e.Layout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Rounded3
            '-----------
            OMANZ.DisplayLayout.Bands.Item(0).Columns("OZM").Style = ColumnStyle.Button
            Me.OMANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.OMANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            For Each ColScan As UltraGridColumn In NewBand.Columns
                ColScan.CellActivation = Activation.Disabled
                ColScan.Group = NewBand.Groups("T1")
                Select Case ColScan.Key.ToLower
                    Case "ozm"
                        ColScan.Header.Caption = "Beispiele für Ordnungszahlaufbau"
                        ColScan.Header.ToolTipText = ""
                        ColScan.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ColScan.Header.Appearance.BackColor = HeaderFarbe
                        ColScan.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                        ColScan.Width = 60
                        ColScan.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        ColScan.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ColScan.CellAppearance.ForeColor = Color.Blue
                        ColScan.CellAppearance.BackColor = Color.Beige
                        ColScan.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        ColScan.AllowRowFiltering = DefaultableBoolean.False
                        ColScan.Level = 0
                        ColScan.TabStop = True
                    Case Else
                        ColScan.Hidden = True
                        ColScan.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Next
            ' OZM is put at visible position 0; iCol then holds 1 for a next column.
            iCol = 0
            e.Layout.Bands(0).Columns("OZM").Header.VisiblePosition = iCol : iCol = iCol + 1
        Catch excKOPFBAND As Exception
            Dim st As New StackTrace
            Dim Error1 As New Fehlermeldung(st, excKOPFBAND, False, "")
            Exit Sub
        Finally
        End Try


        Try
            ' Active-row colours are set on every band, even though the bound data set holds a
            ' single table.
            For Each vBands As UltraGridBand In OMANZ.DisplayLayout.Bands
                With vBands.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next
        Catch excCOLOR As Exception
            Dim st As New StackTrace
            Dim Error1 As New Fehlermeldung(st, excCOLOR, False, "")
            Exit Sub
        End Try

        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Tomato
        ' The grid is passed to the translation after all captions and appearances above are set.
        GL.iBSTranslate.iBSTranslateGrid(OMANZ)

    End Sub
#End Region

    ''' <summary>
    ''' F7 or Escape and F8 focus the matching button and click it, returning True so the key goes
    ''' no further; Ctrl+F, Return, End and every other key go on to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = (Keys.F Or Keys.Control) Then
            ' Handle special case.
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.Return Then
            Dim x As Integer = 0
        ElseIf keyData = Keys.End Then
        End If
        Return MyBase.ProcessDialogKey(keyData)


    End Function


    ''' <summary>
    ''' An Enter whose message LParam equals 20080415 is turned into a Tab keystroke and consumed;
    ''' any other Enter or key goes to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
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

    ''' <summary>
    ''' Empty text, which includes a DBNull field, clears the combo to Nothing; otherwise the value
    ''' is converted with CInt, so "12" becomes 12 and a non-numeric value throws.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Empty text, including DBNull, gives 0. Otherwise the value is converted with CDbl; comparing
    ''' with Nothing compares against 0, so 2.5 is written as 2.5 while 0 takes the else branch and
    ''' is still written as 0.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr.Item(ue_FeldName)) <> Nothing Then
                ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If
    End Sub

End Class
