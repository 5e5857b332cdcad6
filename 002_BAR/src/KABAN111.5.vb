' Shows and stores text modules for this form, sets up the dictionary grid and works out a
' project's file path. L_SPEICHERN asks for confirmation and writes the editor's RTF content into
' GLRTFTEXT under the key "BAR-" plus the entered number with LFDNR 0, inserting or updating. It
' then calls L_HOLE_TX. L_HOLE_TX rebuilds dtTEX with the columns TNR, STI and TEX, reading from
' GLRTFTEXT or KASTEX depending on RTF_AKTIV, and binds it to TXANZ. L_HOLE_BA reads the project
' row from KABPRZ and shows the derived path in BA_ANZ, while the remaining handlers lay out
' WBANZ, switch the visible grid and steer navigation in TXANZ. Each failing data step hands the
' exception and a fresh stack trace to GL.Fehlermeldung and leaves the method.
Option Strict Off
Option Explicit On

IMPORTs System.Data.Odbc
Imports iBS
Imports GL
Partial Friend Class KABAN111
	Inherits CYLARIA.ENTW.iBS.iBSForm

	''' <summary>
	''' Runs when WBANZ builds its layout: it sets colors, leaves only the bez column visible in the
	''' single group T1 and fixes its position. It then loads a stored layout if one is managed and
	''' translates the grid.
	''' </summary>
	Private Sub WBANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles WBANZ.InitializeLayout
		Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim Col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim I As Integer
        Dim tmpcol As Infragistics.Win.UltraWinGrid.ColumnEnumerator
        Dim spalte As String
        Dim Feh As GL.Fehlermeldung
        Dim Farbe As Color
		
        ' With ZEBRA_EIN the four POANZ colors go to iBSuGrid_InitFarben. Otherwise solid cell and
        ' row borders are drawn, and the bez column later gets the OZANZ colors instead.
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(WBANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
        Else
            'Dann keine alternierende Zeilen anzeigen, sondern nur einen Rahmen um die Zeilen herum
            WBANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            WBANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            WBANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            ' Only band 0 is configured here; LevelCount 1 and the one group T1 with hidden group
            ' headers put every column into a single row of a single group.
            Band = e.Layout.Bands(0)
            Band.LevelCount = 1
            Band.Groups.Clear()
            Band.GroupHeadersVisible = False
            Band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            ' ResizeAllColumns scales column widths to the grid's width, so the Width of 400 given
            ' to bez below is adjusted to the available space.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' MaxSelectedRows 1 limits selection to one row at a time, and the row selectors
            ' number rows by their index.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnActiveRowOnly
            WBANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            WBANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            ' Every column first becomes read-only and joins T1. The key is lowercased before the
            ' Select, so "BEZ", "Bez" and "bez" all match the visible case.
            tmpcol = Band.Columns.GetEnumerator()
            While tmpcol.MoveNext
                Col = tmpcol.Current

                Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Col.Group = Band.Groups("T1")
                spalte = Col.Key.ToLower
                Select Case spalte
                    Case "bez"
                        Col.Header.Caption = "Wörterbucheintrag"
                        Col.Width = 400
                        Col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Col.Header.ToolTipText = "Mausklick in einem (nichtleeren) Feld: Der Inhalt wird in die Zwischenablage kopiert!"
                        ' HeaderFarbe is the same color tsm_TX_Click uses for the menu items of
                        ' the hidden views.
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                            Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ' This overrides the NoEdit set at the top of the loop, so bez is the only
                        ' column whose cells can be activated for editing.
                        Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        Col.Level = 0
                    Case Else
                        ' Any other column is hidden and also kept out of the column chooser
                        ' opened from the row selector header, so a user cannot show it again.
                        Col.Hidden = True
                        Col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            End While
            'Reihenfolge der Spalten vorgeben
            I = 0
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = I
            I = I + 1
        Catch ex As Exception
            ' Any exception in this block ends the handler early, which also skips the active-row
            ' colors, the stored layout and the translation below.
            Feh = New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try

        'bei selektierter Zeile (aktuelle Zeile)
        If ZEBRA_EIN = True Then
            Try
                Dim Band1 As Infragistics.Win.UltraWinGrid.UltraGridBand
                ' The active-row colors go on every band's Override, not only band 0, and only in
                ' zebra mode.
                For Each Band1 In WBANZ.DisplayLayout.Bands
                    With Band1.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With

                Next
            Catch ex As Exception
                Feh = New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try

        End If

        ' The stored layout is loaded only when the grid's iBSLayoutVerwalten flag is set;
        ' translation of the grid runs in both cases.
        If WBANZ.iBSLayoutVerwalten = True Then
            WBANZ.iBSLayoutLaden()
        End If
        GL.iBSTranslate.iBSTranslateGrid(WBANZ)
    End Sub
    ''' <summary>
    ''' Saves the RTF editor content as a text module under the key "BAR-" plus the trimmed number
    ''' with LFDNR 0; for example, " 17 " becomes "BAR-17". A blank number shows a message and
    ''' returns focus to the number field without saving. After the confirmation dialog, a
    ''' DollarStatus above 1 cancels.
    ''' </summary>
    Public Sub L_SPEICHERN()
        Dim Feh As GL.Fehlermeldung
        Dim LFDNR As String
        Dim OdbcCommand As OdbcCommand

        ' The check uses the trimmed text, so a number made only of spaces is rejected as well.
        If GL.GLModule.iBSStr(tstb_NUMMER.Text).Trim = "" Then
            ASKText = ""
            ' ASKText is rebuilt from scratch with text slots T0 to T5 and button slots B0 to B5.
            ' Only T0 and B0 carry content here, so the message offers a single OK button.
            PutItemID(ASKText, "T0", "Sie haben keine Textbausteinnummer zum Speichern eingegeben!")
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
            tstb_NUMMER.Focus()
            Exit Sub
        Else
            ASKText = ""
            ' The question quotes the text as typed, with any spaces, while the stored key uses
            ' the trimmed number.
            PutItemID(ASKText, "T0", "Soll der Textbaustein in der Nummer '" & tstb_NUMMER.Text & "' gespeichert werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")

            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Nein")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            ' A DollarStatus of 0 or 1 after ASK continues to the save; anything above 1 leaves
            ' before the database is touched.
            If DollarStatus > 1 Then
                Exit Sub
            End If
        End If

        OdbcCommand = New OdbcCommand
        Try
            With OdbcCommand
                .Connection = cnnPGMDBIBS
                ' The SelectCommand must be assigned before the OdbcCommandBuilder is created,
                ' because the builder derives its INSERT, UPDATE and DELETE statements from this
                ' select.
                .CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-" & GL.GLModule.iBSStr(tstb_NUMMER.Text).Trim
                .Parameters.Add("LFDNR", OdbcType.Int).Value = 0
                .CommandType = CommandType.Text
                daGLRTFTEXT.SelectCommand = OdbcCommand

                ' A new DataTable on every save keeps the table's columns in step with the current
                ' select and drops rows from earlier calls.
                dtGLRTFTEXT = New DataTable
                daGLRTFTEXT.Fill(dtGLRTFTEXT)
                Dim dr As DataRow
                ' An empty result means the module is new and is inserted; otherwise the first row
                ' returned is changed in place.
                If dtGLRTFTEXT.Rows.Count = 0 Then
                    'Einfügen
                    Try
                        ' Passing True makes the generated command parameters use column names. A
                        ' failure here ends the method before any row is touched.
                        cbGLRTFTEXT = New OdbcCommandBuilder(daGLRTFTEXT)
                        daGLRTFTEXT.InsertCommand = cbGLRTFTEXT.GetInsertCommand(True)
                        daGLRTFTEXT.UpdateCommand = cbGLRTFTEXT.GetUpdateCommand(True)
                        daGLRTFTEXT.DeleteCommand = cbGLRTFTEXT.GetDeleteCommand(True)
                    Catch ex As Exception
                        Feh = New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                        Exit Sub
                    Finally
                    End Try
                    'Textbaustein anlegen
                    dr = dtGLRTFTEXT.NewRow
                    ' A new row gets the current user as creator and changer and today's date,
                    ' without time, as both dates. LFDNR is assigned as the string "0".
                    dr("PROGRAMM") = "BAR-" & GL.GLModule.iBSStr(tstb_NUMMER.Text).Trim
                    dr("LFDNR") = "0"
                    dr("RTFTEXT") = RTF_TEXT.Content
                    dr("USER_ANL") = AppVar.BENUTZER
                    dr("USER_AEND") = AppVar.BENUTZER
                    dr("DAT_ANL") = System.DateTime.Today
                    dr("DAT_AEND") = System.DateTime.Today
                    dtGLRTFTEXT.Rows.Add(dr)
                    ' Update sends the added row through the InsertCommand prepared above.
                    daGLRTFTEXT.Update(dtGLRTFTEXT)
                Else
                    'Ändern
                    Try
                        cbGLRTFTEXT = New OdbcCommandBuilder(daGLRTFTEXT)
                        daGLRTFTEXT.InsertCommand = cbGLRTFTEXT.GetInsertCommand(True)
                        daGLRTFTEXT.UpdateCommand = cbGLRTFTEXT.GetUpdateCommand(True)
                        daGLRTFTEXT.DeleteCommand = cbGLRTFTEXT.GetDeleteCommand(True)
                    Catch ex As Exception
                        Feh = New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                        Exit Sub
                    Finally
                    End Try
                    Try
                        'Textbaustein abändern
                        dtGLRTFTEXT.Rows(0).Item("USER_AEND") = AppVar.BENUTZER
                        dtGLRTFTEXT.Rows(0).Item("DAT_AEND") = System.DateTime.Today
                        dtGLRTFTEXT.Rows(0).Item("RTFTEXT") = RTF_TEXT.Content
                        daGLRTFTEXT.Update(dtGLRTFTEXT)
                    Catch ex As Exception
                        Feh = New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                        Exit Sub
                    Finally
                        If Not OdbcCommand Is Nothing Then
                            OdbcCommand.Dispose()
                        End If
                    End Try
                End If

            End With
        Catch ex As Exception
            ' Each error path exits here or earlier, so the reload below runs only after the save
            ' went through.
            Feh = New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not OdbcCommand Is Nothing Then
                OdbcCommand.Dispose()
            End If
        End Try

        'Jetzt Grids neu laden
        L_HOLE_TX()

    End Sub

    ''' <summary>
    ''' Rebuilds the list of text modules in dtTEX and binds it to TXANZ, reading from GLRTFTEXT
    ''' when RTF_AKTIV is true and from KASTEX otherwise. A new table is created on each call, so
    ''' repeated reloads never pile up rows. The status text set at the start is cleared only at the
    ''' normal end; the early exits for an empty source or an error leave it showing.
    ''' </summary>
    Private Sub L_HOLE_TX()
        Dim OdbcCommand As OdbcCommand
        Dim Q_01 As String
        Dim Q_02 As String
        Dim Q_03 As String
        Dim Feh As GL.Fehlermeldung
        Dim I, J As Integer
        Dim owner As String
        Dim sticht As String
        Dim text As String
        Dim dr As DataRow

        iBS_SetStatusText("Einlesen Textbausteine aktiv...")
        Me.Refresh()

        'Texte auslesen
        dtTEX = New DataTable
        ' Both branches fill these three columns in the order TNR, STI, TEX.
        dtTEX.Columns.Add("TNR", GetType(String))
        dtTEX.Columns.Add("STI", GetType(String))
        dtTEX.Columns.Add("TEX", GetType(String))
        If RTF_AKTIV = True Then
            OdbcCommand = New OdbcCommand
            OdbcCommand.Parameters.Clear()
            Try
                With OdbcCommand
                    .Connection = cnnPGMDBIBS
                    ' Range query: PROGRAMM must be strictly greater than "BAR-" and at most
                    ' "BAR-zzzzzzzzzz", which excludes a bare "BAR-" key, and rows come back
                    ' sorted. ODBC binds "?" placeholders by position, so the two same-named
                    ' parameters map to the first and second "?" in order.
                    .CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM > ? AND PROGRAMM <= ? ORDER BY PROGRAMM"
                    .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-"
                    .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-zzzzzzzzzz"
                    .CommandType = CommandType.Text
                    daGLRTFTEXT.SelectCommand = OdbcCommand

                    dtGLRTFTEXT = New DataTable
                    dtGLRTFTEXT.Clear()
                    daGLRTFTEXT.Fill(dtGLRTFTEXT)

                    ' When nothing is found, an OK-only message is shown and the method exits.
                    ' TXANZ keeps whatever it showed before, whereas the KASTEX branch hides it.
                    If dtGLRTFTEXT.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Textbausteine vorhanden!")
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
                        Exit Sub
                    Else
                        'Jetzt Textbausteine in Anzeige-Tabelle umkopieren
                        J = 0
                        For I = 0 To dtGLRTFTEXT.Rows.Count - 1
                            Dim tmp = dtGLRTFTEXT.Rows(I)
                            Dim tmpz = dtGLRTFTEXT.Rows.Count       'Anzahl Datensätze
                            ' Strips the four-character "BAR-" prefix: for "BAR-17" the trimmed
                            ' length is 6, rc is 2, and Substring(4, 2) yields "17" as TNR.
                            Dim rc As Integer = GL.GLModule.iBSStr(dtGLRTFTEXT.Rows(I).Item("PROGRAMM")).Trim.Length - 4
                            sticht = GL.GLModule.iBSStr(dtGLRTFTEXT.Rows(I).Item("PROGRAMM")).Trim.Substring(4, rc)
                            ' STI takes the BEZ column and TEX stays empty in this branch, so the
                            ' RTF content itself is not copied into the list.
                            owner = GL.GLModule.iBSStr(dtGLRTFTEXT.Rows(I).Item("BEZ")).Trim
                            text = ""
                            'Zu BAR übergeben
                            Me.dtTEX.Rows.Add(sticht, owner, text)
                        Next
                        TXANZ.DataSource = Me.dtTEX
                        TXANZ.Show()
                    End If

                End With
            Catch ex As Exception
                Feh = New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally
                If Not OdbcCommand Is Nothing Then
                    OdbcCommand.Dispose()
                End If
            End Try

            'Altes KABAN
        Else

            OdbcCommand = New OdbcCommand
            OdbcCommand.Parameters.Clear()
            Try
                With OdbcCommand
                    ' KASTEX rows are read for FIRMA 0 with NUMMER greater than "0", compared as
                    ' characters and ordered by NUMMER.
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER > ? ORDER BY NUMMER"
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 0
                    .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                    .CommandType = CommandType.Text
                    daKASTEX.SelectCommand = OdbcCommand

                    dtKASTEX = New DataTable
                    dtKASTEX.Clear()
                    daKASTEX.Fill(dtKASTEX)

                    If dtKASTEX.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Textbausteine vorhanden!")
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
                        ' Unlike the GLRTFTEXT branch, an empty KASTEX result also hides TXANZ.
                        TXANZ.Hide()
                        Exit Sub
                    Else
                        'Jetzt KABAN in Anzeige-Tabelle umkopieren
                        J = 0
                        For I = 0 To dtKASTEX.Rows.Count - 1
                            Dim tmp = dtKASTEX.Rows(I)
                            Dim tmpz = dtKASTEX.Rows.Count       'Anzahl Datensätze
                            ' NUMMER, STICH and TEXT are trimmed and copied straight into TNR, STI
                            ' and TEX.
                            Q_01 = GL.GLModule.iBSStr(dtKASTEX.Rows(I).Item("NUMMER")).Trim
                            Q_02 = GL.GLModule.iBSStr(dtKASTEX.Rows(I).Item("STICH")).Trim
                            Q_03 = GL.GLModule.iBSStr(dtKASTEX.Rows(I).Item("TEXT")).Trim
                            'Zu BAR übergeben
                            Me.dtTEX.Rows.Add(Q_01, Q_02, Q_03)
                        Next

                        TXANZ.DataSource = Me.dtTEX
                        TXANZ.Show()
                    End If

                End With
            Catch ex As Exception
                Feh = New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally
                If Not OdbcCommand Is Nothing Then
                    OdbcCommand.Dispose()
                End If
            End Try

        End If

        iBS_SetStatusText("")
        Me.Refresh()


    End Sub
    ''' <summary>
    ''' Derives BAUAKTE_PROJEKT from the BAUAKTE entry inside the DATEN field of the project's
    ''' KABPRZ row, selected by PR_FIRMA and PROJEKT_NR, and shows it in BA_ANZ. Insert, update and
    ''' delete commands are prepared on daKABPRZ, but this method itself writes nothing back.
    ''' </summary>
    Private Sub L_HOLE_BA()
        'Projektdaten aus KABPRZ holen und daraus den Bauakten-Pfad ermitteln
        Dim OdbcCommand As OdbcCommand
        Dim Feh As GL.Fehlermeldung
        Dim dtr As DataRow
        Dim PROJDAT As String
        Dim BAUAKTE_AKTE As String

        'BAUAKTE Korrektur       'Da gab es irgendwo ein "\" zu viel zwischen dem Bauakten-Pfad und der Akte
        OdbcCommand = New OdbcCommand
        OdbcCommand.Parameters.Clear()
        Try
            With OdbcCommand
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .CommandType = CommandType.Text
                daKABPRZ.SelectCommand = OdbcCommand
                dtKABPRZ = New DataTable
                daKABPRZ.Fill(dtKABPRZ)

                'Insert, Update, Delete vorbereiten
                Dim CB As OdbcCommandBuilder
                CB = New OdbcCommandBuilder(daKABPRZ)
                daKABPRZ.InsertCommand = CB.GetInsertCommand(True)
                daKABPRZ.UpdateCommand = CB.GetUpdateCommand(True)
                daKABPRZ.DeleteCommand = CB.GetDeleteCommand(True)

                Dim t As String = ""

                ' Rows(0) is read without a count check. When the project has no row, the access
                ' throws and the Catch ends the method.
                t = dtKABPRZ.Rows(0).Item("DATEN")

                dtr = dtKABPRZ.Rows(0)
                ' BAUAKTE_PROJEKT is cleared first, so a missing or short entry leaves it empty.
                ' BA_ANZ is updated only for an entry longer than four characters; otherwise it
                ' keeps its previous value.
                BAUAKTE_PROJEKT = ""
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE")).Trim <> "" Then
                    BAUAKTE_AKTE = GL.GLModule.iBSStr(GL.UFModule.GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE")).Trim
                    If BAUAKTE_AKTE.Length > 4 Then
                        'Bauakte bereits eingetragen
                        'z.B. D:\000\701\000000060_EFH
                        If GL.GLModule.iBSStr(BAUAKTE_PR).Trim = "" Then
                            'Jetzt noch projektbezogen
                            BAUAKTE_PROJEKT = BAUAKTE & "\" & GL.GLModule.iBSStr(GL.UFModule.GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE")).Trim     ''Bauakte  ENTFERNEN wenn in bestehender Tabelle ausgefüllt

                        Else
                            ' With BAUAKTE "X:\BA", the entry "701\60_EFH" and BAUAKTE_PR "Plan",
                            ' the path becomes "X:\BA\701\60_EFH\Plan"; without BAUAKTE_PR it ends
                            ' at "X:\BA\701\60_EFH".
                            BAUAKTE_PROJEKT = BAUAKTE & "\" & GL.GLModule.iBSStr(GL.UFModule.GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE")).Trim & "\" & BAUAKTE_PR     ''Bauakte  ENTFERNEN wenn in bestehender Tabelle ausgefüllt
                        End If
                        BA_ANZ.Value = BAUAKTE_PROJEKT
                        BA_ANZ.Show()
                    End If
                End If
            End With

        Catch ex As Exception
            Feh = New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not OdbcCommand Is Nothing Then
                OdbcCommand.Dispose()
            End If
        End Try


    End Sub


    ''' <summary>
    ''' Switches to the text-module view only when tsm_TX is unchecked, so clicking it while checked
    ''' does nothing and it cannot be unchecked here. AGANZ and WBANZ are hidden and their menu
    ''' items are unchecked and recolored with HeaderFarbe, while tsm_TX is marked Aquamarine and
    ''' TXANZ fills the form.
    ''' </summary>
    Private Sub tsm_TX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_TX.Click
        If tsm_TX.Checked = False Then
            TXANZ.Visible = True
            tsm_TX.Checked = True
            tsm_TX.BackColor = Color.Aquamarine
            TXANZ.Dock = DockStyle.Fill

            AGANZ.Visible = False
            tsm_AG.BackColor = HeaderFarbe
            tsm_AG.Checked = False

            WBANZ.Visible = False
            tsm_WB.BackColor = HeaderFarbe
            tsm_WB.Checked = False
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' While StartMerker is true the handler returns without touching e, so the grid handles every
    ''' key itself.
    ''' </summary>
    Private Sub TXANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles TXANZ.KeyDown
        'Während StartMerker gesetzt ist, spielen KeyDown und KeyPress hier keine Rolle
        If StartMerker = True Then
            Exit Sub
        End If

        ' Each navigation key is mapped to an UltraGrid action and marked Handled, so the grid's
        ' own handling of that key is suppressed. Left and Right move from cell to cell as Tab
        ' would. Enter matches an empty case and stays unhandled, as do all unlisted keys.
        Select Case e.KeyValue
            Case Keys.Up
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRow, False, False)
                e.Handled = True
            Case Keys.Down
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, False, False)
                e.Handled = True
            Case Keys.Right
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
            Case Keys.Left
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True
            Case Keys.PageDown
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case Keys.PageUp
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpRow, False, False)
                e.Handled = True
            Case Keys.Home
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
                e.Handled = True
            Case Keys.End
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowInGrid, False, False)
                e.Handled = True
            Case Keys.Enter
        End Select

    End Sub

    ''' <summary>
    ''' A double click advances the active cell the same way the Right arrow does in TXANZ_KeyDown.
    ''' </summary>
    Private Sub TXANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles TXANZ.MouseDoubleClick
        TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
    End Sub

End Class
