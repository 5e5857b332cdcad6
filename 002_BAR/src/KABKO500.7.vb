' Runs the KABKO500 form's startup and sets up its KAANZ grid, and converts values between DataRow
' fields and iBS combo and numeric editors. The Load handler calls L_START, which checks access
' first and closes the form on a denial. It then opens the DBIBS and KAIBS ODBC connections and
' hides the four grids. After that it runs the L_HOLE_* loads and prepares the KABKOS adapter
' through L_KAB_INI. L_KAB_INI falls back to L_KABKOS, which creates the table when the probe
' query fails. The form-level fields cnnPGMKAIBS, daKABKOS, dtKABKOS and cbKABKOS are shared
' between those two methods and must be set in that order.
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABKO500
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when KAANZ builds its layout and leaves only the KNR and BEZ columns visible, in the
    ''' single group T1, read-only and with at most one selected row. An exception in either Try
    ''' block is reported through Fehlermeldung and ends the handler, so the saved layout and the
    ''' translation are then skipped.
    ''' </summary>
    Private Sub KAANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KAANZ.InitializeLayout
        '++ Initialisiere die Farben!
        If ZEBRA_EIN Then
            ' In zebra mode the grid colours come from iBSuGrid_InitFarben. Otherwise solid
            ' borders are set here, and each visible column gets the TLANZ colours in the Not
            ' ZEBRA_EIN branches below.
            Call iBSuGrid_InitFarben(KAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            KAANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            KAANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            KAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            ' Only band 0 is configured in this block; the second Try block below touches every
            ' band.
            Dim band = e.Layout.Bands(0)

            '++ Layouteigenschaften
            band.LevelCount = 1
            ' Groups and group-by columns are cleared first, so each layout pass starts empty and
            ' T1 is the only group.
            band.Groups.Clear()
            band.ClearGroupByColumns()

            band.GroupHeadersVisible = False
            band.Groups.Add("T1")   ' Tabreiter für Anwesenheitsdaten

            e.Layout.GroupByBox.Hidden = True
            '++ Dockliste automatisch vergroessern
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            '++ anzeige von leeren fehlenden Zeilen
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            ' Clicking any cell selects the whole row. Together with the Disabled activation below
            ' and MaxSelectedRows = 1, no cell can be edited and at most one row is selected.
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = (DefaultableBoolean.[True])
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            '++ Anzeigen des Inkbutton auf den Zeilenselektoren um Zeilen per Tablet-PC zu markieren.
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnRowSelectors
            '++ Auswahl im Grid Farbe (blaue Schrift-nicht Fokus)
            KAANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            ' ActiveCellBorderThickness is a form-wide setting and is reused here for the
            ' selection overlay border.
            KAANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            KAANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            KAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            KAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            ' Each column is disabled and placed in group T1. Keys are compared in lower case, so
            ' "KNR" in the data matches the case "knr".
            For Each col As UltraGridColumn In band.Columns

                '++ ****  Eigenschaften der Spalten festlegen  ****
                col.CellActivation = Activation.Disabled
                col.Group = band.Groups("T1")
                Select Case col.Key.ToLower
                    Case "knr"
                        ' Kostenartennummer
                        col.Header.Caption = "Nummer"
                        col.Width = 40
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[False]
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If

                    Case "bez"
                        ' Bezeichnung
                        col.Header.Caption = "Kostenart"
                        col.Width = 190
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[False]
                        col.Level = 0
                        col.Level = 0
                        If Not ZEBRA_EIN Then
                            col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If

                    ' Any column other than knr and bez is hidden, so new query columns stay
                    ' invisible unless a case is added for them.
                    Case Else
                        ' alle anderen
                        col.Hidden = True
                End Select


            Next

            ' spn counts visible positions, giving KNR position 0 and BEZ position 1. If either
            ' column is missing, the lookup throws and the catch below ends the handler.
            Dim spn As Integer = 0
            e.Layout.Bands(0).Columns("KNR").Header.VisiblePosition = spn : spn += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = spn : spn += 1

        Catch ex As Exception

            ' The error is reported without a message text. Exit Sub skips the active-row colours,
            ' the layout load and the translation.
            Dim stFehler As New StackTrace()
            Dim fm As New Fehlermeldung(stFehler, ex, False, "")
            Exit Sub

        End Try


        '++ Eigenschaften von allen Bands setzen
        '   wie kann man einfach die Farbe von nicht selektierten Zeilen ändern ?
        Try
            ' The active-row colours are applied to every band in the layout, not just band 0.
            For Each band As Infragistics.Win.UltraWinGrid.UltraGridBand In KAANZ.DisplayLayout.Bands
                With band.Override
                    '++ Farbe der Auswahlzeile
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next
        Catch ex As Exception

            Dim stFehler As New StackTrace()
            Dim fm As New Fehlermeldung(stFehler, ex, False, "")
            Exit Sub

        End Try

        '++ Neue Grideinstellungen laden?
        If KAANZ.iBSLayoutVerwalten Then KAANZ.iBSLayoutLaden()
        ' The saved layout is loaded after the defaults above, so its settings win. Translation of
        ' the headers comes last and overwrites captions such as "Nummer" and "Kostenart".
        Call iBSTranslate.iBSTranslateGrid(KAANZ)
    End Sub

    ''' <summary>
    ''' Called from the Load handler. The two access gates each show a message, close the form and
    ''' leave before any connection is opened. After that, the order is: setup, connections, grid
    ''' hiding, status strip, data loads, then showing the panel.
    ''' </summary>
    Sub L_START()

        ' When "500" is found in VerboteneVarianten, this program variant is blocked for the user.
        If VerboteneVarianten.IndexOf("500") >= 0 Then
            ' The dialog text is built as keyed items: T0 to T5 are text lines, B0 to B5 are
            ' buttons and BI is the icon. The unused keys are set explicitly to empty.
            ' DollarStatus is reset to 0 before ASK shows the dialog.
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

            ' Closing here and leaving means no connection or data load is attempted.
            Me.Close()
            Exit Sub
        End If

        ' Takes characters 6–9, 3–4 and 0–1 of today's default date string. With a "dd.MM.yyyy …"
        ' layout this yields yyyyMMdd, but it depends on the current culture's date format.
        Dim BerechtigungVor As String = System.DateTime.Today.ToString.Substring(6, 4) & _
                                        System.DateTime.Today.ToString.Substring(3, 2) & _
                                        System.DateTime.Today.ToString.Substring(0, 2)

        ' This one user name skips the company check. For everyone else the lower-cased company
        ' name must contain one of three fragments. The nesting means access is denied only when
        ' all three are absent.
        If AppVar.BENUTZER = "xy" Then
            ' die dürfen rein

        Else

            If AppVar.BEZ_FIRMA.ToLower.IndexOf("bririvo") < 0 Then
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") < 0 Then
                    If AppVar.BEZ_FIRMA.ToLower.IndexOf("valnolio") < 0 Then

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Sie haben für dieses Programm 'Kostenerfassung' keine Berechtigung oder die Berechtigung ist abgelaufen!")
                        PutItemID(ASKText, "T1", "Wenden Sie sich bitte an Ihren Softwareberater!")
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
                        Me.Close()
                        Exit Sub

                    End If
                End If
            End If
        End If


        ' StartMerker is True from here until the loads finish and Panel1 is shown again.
        Call KASOUT.START_INI()

        Call L_SCHRIST()
        '++ Panele ausblenden
        Call PALAB(Me)
        StartMerker = True
        Panel1.Hide()
        UPB.Hide()
        ' UPB is hidden and given a fixed width of 250 before it is used.
        UPB.Width = 250
        GB_EINZEL.Hide()
        '++ Backcolor der ToolStrip's setzen
        tst_VON.BackColor = HeaderFarbe
        tst_BIS.BackColor = HeaderFarbe

        '++ Verbindung zur DBIBS öffnen
        Try
            ' An open failure is reported, sets DollarStatus to -999 and closes the form before
            ' any of the loads below run.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            ' Both connections stay open on the form's fields. cnnPGMKAIBS is the one L_KAB_INI
            ' and L_KABKOS use for KABKOS.
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception

            DollarStatus = -999
            Dim stFehler As New StackTrace()
            Dim fm As New Fehlermeldung(stFehler, ex, False, "")
            Me.Close()
            Exit Sub
        End Try

        '++ Grids ausblenden
        PRANZ.Hide()
        PRANZ.Dock = DockStyle.Fill
        MAANZ.Hide()
        MAANZ.Dock = DockStyle.Fill
        KAANZ.Hide()
        KAANZ.Dock = DockStyle.Fill
        KOANZ.Hide()
        KOANZ.Dock = DockStyle.Fill

        '++ Statusleiste einrichten
        Text = Me_Text

        Me.AutoScroll = True
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        ' When SCREEN_VER is below 1024, the form is made 50 pixels shorter than the screen
        ' height. Panel1 is anchored left, top and right so it stretches with the form width.
        If SCREEN_VER < 1024 Then
            Me.Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            Height = SCREEN_VER - 50
        End If

        ' The loads run in a fixed order: VG, PR, MA, KA, then the KABKOS adapter, then the KO
        ' display.
        L_PB_ANZ("AUS", 0)
        Call L_HOLE_VG()
        Call L_HOLE_PR()
        Call L_HOLE_MA()
        Call L_HOLE_KA()
        Call L_KAB_INI()
        L_KO_ANZ()

        Panel1.Show()
        StartMerker = False
        ' The date is set to today only after StartMerker is cleared, and then focus goes to KST.
        H_DAT.Value = Date.Today
        KST.Focus()


    End Sub

    ''' <summary>
    ''' Bold is used when SCHRIST is "Bold" or the tsm_SCHRIST menu item is checked. Regular is used
    ''' only when SCHRIST is "Regular" and the item is unchecked. Any other value leaves fonts
    ''' unchanged. Only the form's direct child controls get a new Font object.
    ''' </summary>
    Private Sub L_SCHRIST()
        ' Hier wird die Schriftart gesetzt.
        If SCHRIST = "Bold" Then
            For Each ctl As System.Windows.Forms.Control In Me.Controls
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        Else
            If Me.tsm_SCHRIST.Checked Then
                For Each ctl As System.Windows.Forms.Control In Me.Controls
                    ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                Next
            Else
                If SCHRIST = "Regular" Then
                    For Each ctl As System.Windows.Forms.Control In Me.Controls
                        ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The query selects rows with FIRMA = -1 so that dtKABKOS receives the KABKOS columns. Any
    ''' exception is treated as a missing table, and L_KABKOS then creates it and fills dtKABKOS
    ''' again.
    ''' </summary>
    Private Sub L_KAB_INI()

        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()
        Try
            With cmd
                .Connection = cnnPGMKAIBS  ' AppVar.cnnStrgKAIBS = DBKSIBS
                .CommandText = "SELECT * FROM KABKOS WHERE FIRMA = -1"
                .CommandType = CommandType.Text
                daKABKOS.SelectCommand = cmd
                dtKABKOS = New DataTable
                daKABKOS.Fill(dtKABKOS)
            End With
        Catch ex As Exception                                                      '++ fangen wir uns einen Fehler, können wir davon ausgehen 
            '   dass die Tabelle nicht existiert und wir sie anlegen sollten.
            Call L_KABKOS()
        Finally
        End Try

        '*******************************************************************************
        '++ mit Hilfe des CommandBuilders generieren wir die Insert-, Update- und Deletecommands,
        '   geht wesentlich schneller und geht lpötsch ab.
        Try
            ' The builder derives the insert, update and delete commands from the select command
            ' and the table's key, here KABKOSP1 on FIRMA, PROJEKT and IDENT. Passing True uses
            ' column names as parameter names.
            cbKABKOS = New OdbcCommandBuilder(daKABKOS)
            daKABKOS.InsertCommand = cbKABKOS.GetInsertCommand(True)
            daKABKOS.UpdateCommand = cbKABKOS.GetUpdateCommand(True)
            daKABKOS.DeleteCommand = cbKABKOS.GetDeleteCommand(True)
        Catch ex As Exception

            ' If the commands cannot be built, the error is reported and daKABKOS keeps only its
            ' select command.
            Dim stFehler As New StackTrace()
            Dim fm As New Fehlermeldung(stFehler, ex, False, "")
            Exit Sub

        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Creates KABKOS, tells the user, then repeats the probe select. If CREATE fails, the error is
    ''' reported and the method leaves without the message or the refill. dtKABKOS then remains the
    ''' empty DataTable that L_KAB_INI created before its failed Fill.
    ''' </summary>
    Private Sub L_KABKOS()

        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()
        Try
            With cmd
                .Connection = cnnPGMKAIBS          '++ Verbindung zur KAI Datenbank öffnen     
                ' The composite primary key on FIRMA, PROJEKT and IDENT is what lets the command
                ' builder produce update and delete commands. MENGE keeps 3 decimals and PREIS
                ' keeps 2.
                .CommandText = "CREATE TABLE KABKOS " & _
                    "(FIRMA NUMBER(3) NOT NULL, PROJEKT CHAR(10) NOT NULL, IDENT NUMBER(10) NOT NULL," & _
                    "KA CHAR(10), ARNR CHAR(15), LINR CHAR(20), LIEFERANT NUMBER(10)," & _
                    "	DATUM DATE, MENGE NUMBER(11,3), PREIS NUMBER(11,2), ME CHAR(4), BEZ CHAR(80)," & _
                    " SAKO NUMBER(10), OZ CHAR(32), BLATT CHAR(10), KOMMENTAR CHAR(80)," & _
                    " P01 CHAR(1), P02 CHAR(1), P03 CHAR(1), P04 CHAR(1), P05 CHAR(1), U_VERSION CHAR(1)," & _
                    " CONSTRAINT KABKOSP1 PRIMARY KEY (FIRMA, PROJEKT, IDENT))"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With

        Catch ex As Exception

            Dim stFehler As New StackTrace()
            Dim fm As New Fehlermeldung(stFehler, ex, False, "")
            Exit Sub

        Finally
        End Try

        ASKText = ""
        PutItemID(ASKText, "T0", "Die Tabelle 'KABKOS' wurde neu angelegt!")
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

        ' The same probe query as in L_KAB_INI refills dtKABKOS with the new table's columns. Any
        ' error here is ignored without a message.
        cmd.Parameters.Clear()
        Try
            With cmd
                .Connection = cnnPGMKAIBS  ' AppVar.cnnStrgKAIBS = DBKSIBS
                .CommandText = "SELECT * FROM KABKOS WHERE FIRMA = -1"
                .CommandType = CommandType.Text
                daKABKOS.SelectCommand = cmd
                dtKABKOS = New DataTable
                daKABKOS.Fill(dtKABKOS)
            End With
        Catch ex As Exception
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' F3 maps to the F3 button, F7 and Escape both map to F7, and F8 maps to F8. Each button gets
    ''' focus before PerformClick, as with a mouse click, and True marks the key as handled. All
    ''' other keys go to the base implementation.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Control Then
        End If

        '++ Funktionstasen
        If keyData = Keys.F3 Then
            F3.Focus() : F3.PerformClick()
            Return True
        End If
        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus() : F7.PerformClick()
            Return True
        End If
        If keyData = Keys.F8 Then
            F8.Focus() : F8.PerformClick()
            Return True
        End If

        If keyData = Keys.End Then
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, _
                                               ByVal keyData As System.Windows.Forms.Keys) As Boolean

    End Function

    Private Function InitPGM() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' A field whose text is empty (DBNull gives "") clears the combo to Nothing. Otherwise the
    ''' value is converted with CInt.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, _
                                ByVal ue_FeldName As String, _
                                ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub


    ''' <summary>
    ''' Empty and zero fields both set the editor to 0. The Integer and Long variants below set
    ''' Nothing instead. AndAlso keeps CDbl from running on an empty field.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, _
                             ByVal ue_FeldName As String, _
                             ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Empty or zero fields clear the editor to Nothing, so a stored 0 shows as empty.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, _
                              ByVal ue_FeldName As String, _
                              ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    Private Sub DB2UNELong(ByVal ue_dr As DataRow, _
                           ByVal ue_FeldName As String, _
                           ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' A combo value is written as an Integer. With no value, the field gets DBNull when ue_DBNull
    ''' is True and ue_Wert otherwise.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, _
                               ByVal ue_FeldName As String, _
                               ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, _
                               ByVal ue_DBNull As Boolean, _
                               ByVal ue_Wert As Integer)

        If ue_UCBO.Value IsNot Nothing Then

            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)

        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub


    ''' <summary>
    ''' A zero in the editor is treated like an empty one. For example, with the editor at 0,
    ''' ue_DBNull False and ue_Wert 5, the field becomes 5.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, _
                            ByVal ue_FeldName As String, _
                            ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                            ByVal ue_DBNull As Boolean, _
                            ByVal ue_Wert As Double)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" Then
            If CDbl(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
            Else
                If ue_DBNull = True Then
                    ue_dr(ue_FeldName) = System.DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If

        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, _
                               ByVal ue_FeldName As String, _
                               ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                               ByVal ue_DBNull As Boolean, _
                               ByVal ue_Wert As Integer)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" Then
            ' The zero test uses CDbl but the write uses CInt, which rounds to even. A value of
            ' 0.4 passes the test and is written as 0, and 2.5 is written as 2.
            If CDbl(ue_UNE.Value) <> 0 Then                             '++ Integerproblematik in der Regressionstestdatenbank         
                ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
            Else
                If ue_DBNull = True Then
                    ue_dr(ue_FeldName) = System.DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, _
                          ByVal ue_FeldName As String, _
                          ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                          ByVal ue_DBNull As Boolean, _
                          ByVal ue_Wert As Long)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" Then
            ' CLng is used for both the test and the write, so a fraction such as 0.4 already
            ' rounds to 0 in the test and falls to the empty handling.
            If CLng(ue_UNE.Value) <> 0 Then                             '++ Integerproblematik in der Regressionstestdatenbank         
                ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
            Else
                If ue_DBNull = True Then
                    ue_dr(ue_FeldName) = System.DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' Translation runs after L_START returns, including when L_START has already called Close.
    ''' </summary>
    Private Sub KABKO500_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        L_START()
        iBSTranslate.iBSTranslateControl(Me)
    End Sub

End Class
