' Lists a project's subprojects in a checkbox grid so they can be marked for printing, lays out
' and styles that grid, opens the List & Label designer on a template, and loads project master
' data and a document folder path. L_HOLE_PR reads the project row into dtKABPRO, takes
' per-project settings and the form title from it, and sets Hauptprojekt. L_HOLE_UP replaces
' dtKABPRO with a new table of subprojects, adds a MARK column and binds it to UPANZ. The grid's
' event handlers then style it, show it and toggle MARK. Because L_HOLE_UP creates a new table and
' L_HOLE_PR fills the existing one, calling L_HOLE_UP after L_HOLE_PR discards the project row
' from dtKABPRO. Errors are reported through Fehlermeldung with a stack trace rather than passed
' to the caller.
Imports GL
Imports GL.iBSVariable
Imports GL.iBSTranslate

Partial Public Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Loads the subprojects of PROJEKT_NR into a new dtKABPRO, marks them and binds them to UPANZ,
    ''' while a wait cursor and status text show that the query is running.
    ''' </summary>
    Private Sub L_HOLE_UP()
        iBS_SetStatusText("Datenbankabfrage aktiv...")
        Me.Refresh()
        Cursor.Current = Cursors.WaitCursor
        ' The grid is unbound and hidden first; it is shown again only at the end of
        ' UPANZ_InitializeLayout, so with no subprojects it stays empty and hidden.
        UPANZ.DataSource = Nothing
        UPANZ.Hide()
        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            ' Selects rows whose UPROVON equals the current project number, in NUMMER order; ODBC
            ' binds the ? placeholders by position, so the parameters must be added in the same
            ' order as they appear here.
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND UPROVON = ? ORDER BY NUMMER ASC"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("UPROVON", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

            'KEINE UNTERPROJEKTE VORHABDEN
            '*****************************
            If dtKABPRO.Rows.Count = 0 Then
                ' Exiting inside the Try still runs Finally, so the command is disposed, but
                ' nothing is bound to the grid.
                Exit Sub
            End If


            'SPALTE FÜR MARKIEREUNG ANLEGEN
            '******************************
            dtKABPRO.Columns.Add("MARK", GetType(System.Boolean))

            'AUSWERTUNG 
            '**********
            For i As Integer = 0 To dtKABPRO.Rows.Count - 1
                ' Every subproject starts out marked; NUMMER and KUBEZ1 are trimmed in the table
                ' itself so the grid shows them without padding and later comparisons with
                ' PROJEKT_NR can match.
                Dim myRow As DataRow = dtKABPRO.Rows(i)
                myRow("MARK") = True
                myRow("NUMMER") = iBSStr(dtKABPRO.Rows(i)("NUMMER")).Trim
                myRow("KUBEZ1") = iBSStr(dtKABPRO.Rows(i)("KUBEZ1")).Trim
            Next

            ' Binding the table raises UPANZ's InitializeLayout, which styles the MARK, NUMMER and
            ' KUBEZ1 columns and makes the grid visible again.
            UPANZ.DataSource = dtKABPRO
            iBS_SetStatusText("Fertig")
            Me.Refresh()

            'IST DAS CHECKBOX NICHT AKTIV, NUR DEN AKTUELLEN PE MIT MARKIEREN
            '****************************************************************
            If CB_MIT_PE.Checked = False Then
                ' With the checkbox unchecked, only rows whose trimmed NUMMER equals PROJEKT_NR
                ' keep their mark; for example, with PROJEKT_NR "100", a row "100" stays checked
                ' and a row "100A" is cleared.
                If UPANZ.Rows.Count > 0 Then
                    For i As Integer = 0 To UPANZ.Rows.Count - 1
                        Try
                            If iBSStr(UPANZ.Rows(i).Cells("NUMMER").Value).Trim <> PROJEKT_NR Then
                                UPANZ.Rows(i).Cells("MARK").Value = False
                            End If
                        Catch ex As Exception
                            ' On the first failing row the loop stops, so that row and all rows
                            ' after it stay marked.
                            Exit For
                        End Try
                    Next
                End If

            End If


        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim neu As New Fehlermeldung(ST, ex, False, "")
        Finally
            cmd.Dispose()
        End Try
        Cursor.Current = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Lets the space key (KeyValue 32) toggle MARK on the active row, then moves on, so a user can
    ''' work down the list from the keyboard.
    ''' </summary>
    Private Sub UPANZ_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles UPANZ.KeyDown
        Select Case e.KeyValue
            Case 32                             'LEER PRESSING
                'SELEKTIEREN
                If UPANZ.ActiveRow IsNot Nothing AndAlso Not UPANZ.ActiveRow.IsFilterRow Then
                    ' The value is compared in its string form, so any value other than "True"
                    ' counts as unmarked and becomes True.
                    If iBSStr(UPANZ.ActiveRow.Cells("MARK").Value) = "True" Then
                        UPANZ.ActiveRow.Cells("MARK").Value = False
                    Else
                        UPANZ.ActiveRow.Cells("MARK").Value = True
                    End If
                End If

                ' After toggling, the grid moves to the next row as Tab would; even on the filter
                ' row the space press is consumed and focus moves on.
                UPANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRowByTab, False, False)
                e.Handled = True
            ' Other keys are not handled and keep the grid's default behaviour.
            Case Else

        End Select


    End Sub
    ''' <summary>
    ''' Toggles MARK on the active row for a click on any cell, not only the MARK column; this is
    ''' the only mouse path because MARK cells are set to NoEdit.
    ''' </summary>
    Private Sub UPANZ_ClickCell(sender As System.Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles UPANZ.ClickCell
        ' Any exception, for example when there is no active row, is swallowed so a click never
        ' reports an error.
        Try
            'SELEKTIEREN
            If UPANZ.ActiveRow.Cells("MARK").Value = True Then
                UPANZ.ActiveRow.Cells("MARK").Value = False
            Else
                UPANZ.ActiveRow.Cells("MARK").Value = True
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Styles UPANZ after binding: colours, a single group and level, filter row, the three visible
    ''' columns and their order; it then restores a saved layout, shows the grid and translates it.
    ''' </summary>
    Private Sub UPANZ_InitializeLayout(sender As System.Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles UPANZ.InitializeLayout
        Dim Column As Infragistics.Win.UltraWinGrid.UltraGridColumn

        'GRID FORMATIEREN
        If ZEBRA_EIN Then
            'AUSGABE IN ZEBRA
            iBSuGrid_InitFarben(UPANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            ' Without zebra colouring, dotted cell and row borders with vertically centred text
            ' are used instead.
            UPANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
            UPANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
            UPANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If


        Try

            ' All columns are placed in one group "T1" with one level, so they form a single line
            ' per row and the group header stays hidden.
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            band.LevelCount = 1
            band.Groups.Clear()
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")

            'GroupBox und Zählerleiste ausblenden
            e.Layout.GroupByBox.Hidden = True

            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            With e.Layout.Override
                .RowSelectors = Infragistics.Win.DefaultableBoolean.True
                .RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                .RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
                .RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                .RowSelectorAppearance.BackColor = Color.Silver
                ' Clicking selects a single cell and at most one row can be selected at a time.
                .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                .MaxSelectedRows = 1
                .ShowInkButton = Infragistics.Win.ShowInkButton.OnCellInEdit

            End With

            'MIT FARBEN HINTERLEGEN
            UPANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            UPANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            UPANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            'Aktivzelle Standardfarben
            UPANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            UPANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            'SICHERHEITSABFRAGE FÜR SPALTENFILTERMÖGLICHKEIT
            UPANZ.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True

            'CHECKEN OB DIE SPALTENFILTERZEILE WIRKLICH ANGEZEIGT WERDEN SOLL
            '****************************************************************
            If GLDLLVar.SuchzeileInGrid Then
                ' With the global search-row setting on, a filter row is shown whose operator
                ' defaults to Contains, so typing part of a value filters the rows.
                UPANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
                UPANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Contains
            Else
                UPANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
                UPANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Default
            End If

            Dim ACOLOR As New Color
            ACOLOR = Color.Black

            ' Kept in its own Try so that a band without MARK does not stop the column loop below.
            Try
                band.Columns("MARK").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                band.Columns("MARK").Group = band.Groups("T1")
                band.Columns("MARK").Level = 0
            Catch ex As Exception

            End Try

            ' Every column is first made editable and put in group T1; the Select then overrides
            ' this per column, and columns other than MARK, NUMMER and KUBEZ1 are hidden and
            ' removed from the column chooser.
            For Each Column In band.Columns

                'LEGEN DES AKTIVEN BEREICHS AUF DAS AKTUELLE GROUB
                Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                Column.Group = band.Groups("T1")

                ' Keys are compared in lower case, so the letter case of the database column names
                ' does not matter.
                Select Case Column.Key.ToLower
                    Case "mark"
                        Column.Header.Caption = ""
                        Column.Header.Appearance.Image = My.Resources.print_16
                        Column.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.Header.ToolTipText = "Markieren | Demarkieren aller Unterprojekte zum Drucken."
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        Column.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        Column.Width = 20
                        ' MARK cells cannot be edited directly; the mark changes only through
                        ' UPANZ_ClickCell and the space key in UPANZ_KeyDown.
                        Column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Level = 0
                        Column.TabStop = True

                    Case "nummer"
                        Column.Header.Caption = "Nr."
                        Column.Width = 50
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.CellAppearance.ForeColor = ACOLOR
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Level = 0

                    Case "kubez1"
                        Column.Header.Caption = "Bezeichnung"
                        Column.Width = 200
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.CellAppearance.ForeColor = ACOLOR
                        Column.Level = 0

                    Case Else
                        Column.Hidden = True
                        Column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.Always

                End Select
            Next

            'SPALTEN POSITIONIEREN
            '*********************
            Dim cnt As Int32 = 0

            ' Fixes the visible order as MARK 0, NUMMER 1, KUBEZ1 2; if any of these columns is
            ' missing, the lookup throws, the error is reported and the method exits before the
            ' grid is shown.
            e.Layout.Bands(0).Columns("MARK").Header.VisiblePosition = cnt
            cnt = cnt + 1


            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = cnt
            cnt = cnt + 1

            e.Layout.Bands(0).Columns("KUBEZ1").Header.VisiblePosition = cnt
            cnt = cnt + 1

        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim neu As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        End Try

        'SETZEN DER ZEBRAFARBEINSTELLUNGEN
        '*********************************
        If ZEBRA_EIN Then

            Try
                ' With zebra colouring, every band's active row gets the global active-row
                ' colours.
                For Each band As Infragistics.Win.UltraWinGrid.UltraGridBand In UPANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next

            Catch ex As Exception
                Dim ST As New StackTrace(True)
                Dim neu As New Fehlermeldung(ST, ex, False, "")
                Exit Sub
            End Try
        End If

        'GRID RESTAURIEREN
        '*****************
        If UPANZ.iBSLayoutVerwalten Then
            ' A saved layout is loaded after all defaults above are set, so its settings take
            ' precedence over them.
            UPANZ.iBSLayoutLaden()
        End If

        iBS_SetStatusText("")
        Me.Refresh()
        ' This shows the grid that L_HOLE_UP hid before loading.
        UPANZ.Show()

        'SPRACHE LADEN
        '*************
        iBSTranslateGrid(UPANZ)
    End Sub

    ''' <summary>
    ''' Opens the List &amp; Label designer for the template _vorlage as a single-table list project
    ''' fed from LLDRUCK's KOPF member; the component is disposed on every path once it has been
    ''' created.
    ''' </summary>
    Private Sub L_LLDESIGNER(ue_WOHER As String, _vorlage As String)
        Dim myLL As combit.Reporting.ListLabel = Nothing

        Try

            ' If creating or licensing the component fails, the error is reported and the designer
            ' is not opened.
            myLL = New combit.Reporting.ListLabel
            myLL.LicensingInfo = GLDLLVar.LL_LicensingInfo

        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim neu As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        End Try

        Try
            myLL.CompressStorage = True     'Kompression aktivieren

            myLL.DataSource = LLDRUCK          'Datenquelle setzen
            myLL.DataMember = "KOPF"           'Rev 01.10

            myLL.AutoMasterMode = combit.Reporting.LlAutoMasterMode.SingleTable
            myLL.AutoDialogTitle = "Vorlagen-Name: KAL373..."
            myLL.AutoProjectType = combit.Reporting.LlProject.List
            myLL.AutoProjectFile = _vorlage
            ' The template name is given directly, so the file selection dialog is skipped.
            myLL.AutoShowSelectFile = False

            'List & Label anzeigen
            myLL.Design()

        Catch ex As Exception
            ' Designer errors are shown to the user through ASK, which is driven by the ASKText
            ' item list: T0 holds the message with the exception text, B0 holds the only button
            ' "OK", and all other text and button slots are blank.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Designer. [" & ex.Message & "]")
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
        Finally
            If myLL IsNot Nothing Then
                'MEMORY WIEDER FREIGEBEN DURCH LLDISPOSE
                myLL.Dispose()
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Builds the document folder path BAUAKTE_PROJEKT from the base path BAUAKTE, a key stored
    ''' with the project in KABPRZ, and the optional subfolder BAUAKTE_PR.
    ''' </summary>
    Private Sub L_HOLE_BA()

        'LEERE BAUAKTENNERMER NICHT WEITERVERARBEITEN
        '********************************************
        If BAUAKTE = "" Then
            ' With an empty base path the method returns before the reset below, so
            ' BAUAKTE_PROJEKT keeps its previous value.
            Exit Sub
        End If


        ' Cleared here so that every later early exit, such as no KABPRZ row or a short key,
        ' leaves the path empty.
        BAUAKTE_PROJEKT = ""
        Dim UKEY1 As String = ""

        'ERMITTELN WELCHER SCHLÜSSEL FÜR ABLAGE ANGESETZT WIRD
        '*****************************************************
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmd
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            'ES GIBT KEINE ZUSATZDATEN FÜR DIESES PROJEKT
            '********************************************
            If dtKABPRZ.Rows.Count = 0 Then Exit Sub

            ' Only the first KABPRZ row is used; the key is read from its DATEN field under the
            ' item ID "BAUAKTE", and keys shorter than 4 characters produce no path.
            UKEY1 = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE"))
            If UKEY1.Length < 4 Then Exit Sub


            'DER UNTERORDNER IST LEER SODASS HAUPTPROJEKTNUMMER GENUTZT WIRD
            '***************************************************************
            If iBSStr(BAUAKTE_PR).Trim = "" Then

                'ZUSAMMENSTELLEN DES LINKS -> HAUPTPROJEKTNUMMER
                '***********************************************
                BAUAKTE_PROJEKT = String.Concat(BAUAKTE, "\", UKEY1)
            Else
                'ZUSAMMENSTELLEN DES LINKS -> BAU/HAUPTPROJEKTNUMMER/UNTERPROJEKTNUMMER
                '*********************************************************************
                BAUAKTE_PROJEKT = String.Concat(BAUAKTE, "\", UKEY1, "\", BAUAKTE_PR)
            End If
        Catch ex As Exception
            ' For example, BAUAKTE "base" and key "AB12" give "base\AB12" when BAUAKTE_PR is
            ' blank, and "base\AB12\07" when BAUAKTE_PR is "07".
            Dim ST As New StackTrace(True)
            Dim neu As New Fehlermeldung(ST, ex, False, "")
        Finally
            cmd.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Loads the current project's master row, copies its per-project settings into globals, puts
    ''' the number and name in the form title and sets Hauptprojekt.
    ''' </summary>
    Private Sub L_HOLE_PR()
        'PROJEKTFELD
        '***********
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd
            ' Fills the existing dtKABPRO without creating a new table, so rows already in it
            ' stay; this is why the title loop below searches for the matching NUMMER.
            daKABPRO.Fill(dtKABPRO)

            If dtKABPRO.Rows.Count = 0 Then

                ASKText = ""
                ' The missing-project message takes its project text from the first row of
                ' dtKAUSER, not from PROJEKT_NR.
                PutItemID(ASKText, "T0", "Das Projekt '" & iBSStr(dtKAUSER.Rows(0)("PROJEKT")) & "' ist nicht vorhanden!?")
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()

                'EXIT WEIL FEHLER IM PROJEKTSTAMM
                L_ENDE()
                Exit Sub
            End If

            'OBJEKTZIFFERN WERDEN PROJEKTBEZOGEN GEMANAGED
            '*********************************************
            G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))

            Dim CPROJEKT As String = ""
            Dim CKUBEZ1 As String = ""
            Dim CKUBEZ2 As String = ""
            Dim CKUBEZ3 As String = ""

            ' The first row whose trimmed NUMMER equals PROJEKT_NR sets the title; for example,
            ' Me_Text "Kalkulation" with NUMMER "4711" and KUBEZ1 "Neubau" gives "Kalkulation
            ' [4711 / Neubau]".
            For i As Integer = 0 To dtKABPRO.Rows.Count - 1
                If iBSStr(dtKABPRO.Rows(i)("NUMMER")).Trim = PROJEKT_NR Then
                    CPROJEKT = iBSStr(dtKABPRO.Rows(i)("NUMMER")).Trim
                    CKUBEZ1 = iBSStr(dtKABPRO.Rows(i)("KUBEZ1")).Trim
                    CKUBEZ2 = iBSStr(dtKABPRO.Rows(i)("KUBEZ2")).Trim
                    CKUBEZ3 = iBSStr(dtKABPRO.Rows(i)("KUBEZ3")).Trim
                    Me.Text = Me_Text & " [" & CPROJEKT & " / " & CKUBEZ1 & "]"
                    Exit For
                End If
            Next


        Catch ex As Exception
            Dim ST As New StackTrace(True)
            Dim neu As New Fehlermeldung(ST, ex, False, "")
            ' After an exception the error is reported and the form is ended, yet execution still
            ' continues to set Hauptprojekt below.
            L_ENDE()
        Finally
            cmd.Dispose()
        End Try
        ' Runs after normal completion and after a caught exception, but not after the
        ' project-not-found exit.
        Hauptprojekt = PROJEKT_NR

    End Sub



End Class
