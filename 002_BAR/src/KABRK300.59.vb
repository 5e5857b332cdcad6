' Sets up the RBANZ grid when its layout is built, keeps the Options menu open after its items are
' clicked, and opens info or change-notice text files in Notepad. The layout handler applies
' either zebra colors or dotted borders depending on ZEBRA_EIN. It then shows six known columns in
' a fixed order, hides all others, loads any saved layout and translates the grid. L_INFO reads
' the info directory from the KAVOR settings table or downloads a notice file into TMPDIR. It
' points the shared PROGRAMM_INFO at the chosen file, starts Notepad on it and then restores
' PROGRAMM_INFO. Message boxes are built by filling keyed entries into ASKText before calling ASK.
Imports System.IO
Imports Infragistics
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports GL.iBSVariable.GLDLLVar

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Called by the grid whenever it initializes its layout. All band settings are applied inside
    ''' one Try. Any failure there is reported through Fehlermeldung and ends the handler early,
    ''' including a key missing in the visible-position block. In that case the active-row colors,
    ''' the status reset, layout loading, Show and translation below are all skipped.
    ''' </summary>
    Private Sub RBANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles RBANZ.InitializeLayout

        ' auf Zeilengrafik oder normal schalten
        ' ------------------------------------

        If ZEBRA_EIN Then
            ' Zebra mode hands row coloring to iBSuGrid_InitFarben. Each column further down
            ' checks ZEBRA_EIN = False before setting its own fore and back colors, so those
            ' colors stay unset in this branch.
            iBSuGrid_InitFarben(RBANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)

        Else
            ' Without zebra colors, cells and rows get dotted borders and vertically centered text
            ' instead.
            RBANZ.DisplayLayout.Override.BorderStyleCell = Win.UIElementBorderStyle.Dotted
            RBANZ.DisplayLayout.Override.BorderStyleRow = Win.UIElementBorderStyle.Dotted
            RBANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Win.VAlign.Middle

        End If


        ' Spaltenköpfe,-breiten,etc. definieren
        ' --------------------------------------------------------------------------------------------------

        Try


            ' Only the first band is configured: every visible column is placed in the single
            ' group T1 on level 0.
            With e.Layout.Bands(0)


                ' Gruppen aufbauen
                ' ------------------

                .LevelCount = 1

                ' ggf. bisherige Gruppen löschen
                .Groups.Clear()

                ' The groups were cleared just above, so a repeated initialization adds T1 only
                ' once. Group headers stay hidden, so T1 only serves to hold the columns.
                .GroupHeadersVisible = False

                ' Gruppen anlegen
                .Groups.Add("T1")


                ' Gruppentrennung darf nicht gezeigt werden
                e.Layout.GroupByBox.Hidden = True
                ' The last visible column is stretched to fill the remaining grid width; after the
                ' reordering below, that column is KNR.
                e.Layout.AutoFitStyle = Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

                e.Layout.EmptyRowSettings.ShowEmptyRows = True


                RBANZ.AllowDrop = True

                ' Row selectors show each row's index number. Their header becomes the column
                ' chooser button with the docs_32 image. Columns hidden by Case Else below are
                ' kept out of that chooser.
                e.Layout.Override.RowSelectors = Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                ' max. selectierbare Zeilen
                e.Layout.Override.MaxSelectedRows = 100

                e.Layout.Override.ShowInkButton = Win.ShowInkButton.WhenInkAvailable

                ' Farbe bei QBE und Format-Funktion
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue


                ' Zellenselektion
                RBANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                ' The active-cell border and the selection overlay share the same thickness value,
                ' so both outlines match.
                RBANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                RBANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                ' über alle Zellen selektieren
                RBANZ.DisplayLayout.Override.AllowMultiCellOperations = AllowMultiCellOperation.All

                ' neu 12012018 eingebaut
                RBANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                RBANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Every row gets a fixed default height of 25.
                RBANZ.DisplayLayout.Override.DefaultRowHeight = 25


                ' Suche in Grid
                If AppVar.SuchzeileInGrid = True Then
                    ' With the search row enabled, the filter row defaults to a Contains match.
                    ' Every visible column below sets AllowRowFiltering to False, which turns
                    ' filtering off for those columns.
                    RBANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
                    RBANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Contains

                Else
                    RBANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
                    RBANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Default

                End If


                ' Each column is first made editable and put into group T1; the Select Case then
                ' overrides activation for some of the known columns. Keys are compared in lower
                ' case, so RNR and rnr match alike.
                For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                    ' alle Spalten auf editierbar setzen
                    column.CellActivation = Activation.AllowEdit

                    ' alle Gruppen
                    column.Group = .Groups("T1")

                    ' Each known key gets its own caption, width, alignment and colors. For
                    ' example, RNR gets the caption Nummer, a width of 50, centered text and input
                    ' limited to 15 characters.
                    Select Case column.Key.ToLower
                        Case "rnr"
                            column.Header.Caption = "Nummer"
                            column.Header.ToolTipText = ""
                            column.Width = 50
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.CellActivation = Activation.AllowEdit

                            ' Outside zebra mode, each visible column takes OZANZ_FARBE_V as its
                            ' fore color and OZANZ_FARBE_H as its back color.
                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H

                            End If

                            column.AllowRowFiltering = Win.DefaultableBoolean.False

                            column.Level = 0

                            column.MaxLength = 15

                        ' BT1 and SUM are read-only (NoEdit), multi-line and untrimmed, and they
                        ' use the RD_TEXT editor component. Their header tooltips point to the
                        ' right-click column chooser.
                        Case "bt1"
                            column.Header.Caption = "Betreff"
                            column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                            column.Width = 300
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.CellMultiLine = Win.DefaultableBoolean.True
                            column.VertScrollBar = True
                            column.CellAppearance.TextTrimming = Win.TextTrimming.None
                            column.CellActivation = Activation.NoEdit

                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H

                            End If

                            column.AllowRowFiltering = Win.DefaultableBoolean.False
                            column.Level = 0

                            ' multiline neu 05012016
                            column.EditorComponent = RD_TEXT

                        Case "agn"
                            column.Header.Caption = "An"
                            column.Header.ToolTipText = ""
                            column.Width = 100
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.CellActivation = Activation.AllowEdit

                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H

                            End If

                            column.AllowRowFiltering = Win.DefaultableBoolean.False
                            column.Level = 0


                            column.MaxLength = 15

                        Case "sum"
                            ' The caption appends Kürzel_WE to "Summe ", and the cell values are
                            ' right-aligned.
                            column.Header.Caption = "Summe " & Kürzel_WE
                            column.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                            column.Width = 100
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            column.CellMultiLine = Win.DefaultableBoolean.True
                            column.VertScrollBar = True
                            column.CellAppearance.TextTrimming = Win.TextTrimming.None
                            column.CellActivation = Activation.NoEdit

                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H

                            End If

                            column.AllowRowFiltering = Win.DefaultableBoolean.False
                            column.Level = 0

                            ' multiline neu 05012016
                            column.EditorComponent = RD_TEXT


                        ' DAT and KNR stay editable and centered, with no MaxLength limit, unlike
                        ' RNR and AGN.
                        Case "dat"
                            column.Header.Caption = "Datum"
                            column.Header.ToolTipText = ""
                            column.Width = 100
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.CellActivation = Activation.AllowEdit

                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H

                            End If

                            column.AllowRowFiltering = Win.DefaultableBoolean.False
                            column.Level = 0

                        Case "knr"
                            column.Header.Caption = "Kst-Nr"
                            column.Header.ToolTipText = ""
                            column.Width = 100
                            column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.Header.Appearance.BackColor = HeaderFarbe
                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            column.CellActivation = Activation.AllowEdit

                            If ZEBRA_EIN = False Then
                                column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                column.CellAppearance.BackColor = OZANZ_FARBE_H

                            End If

                            column.AllowRowFiltering = Win.DefaultableBoolean.False
                            column.Level = 0


                        ' Any column not listed above is hidden and left out of the column
                        ' chooser, so the user cannot show it again from the row selector header.
                        Case Else
                            ' sonstige Spalten
                            column.Hidden = True
                            column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                    End Select


                Next column

                ' SPALTE counts the visible positions: RNR 0, BT1 1, AGN 2, SUM 3, DAT 4, KNR 5.
                ' If the band lacks one of these keys, the lookup throws and the Catch below ends
                ' the handler.
                Dim SPALTE As Integer = 0

                ' VisiblePositions neu berechnen nach Aktivieren der erforderlichen Spalten

                e.Layout.Bands(0).Columns("RNR").Header.VisiblePosition = SPALTE
                SPALTE = SPALTE + 1

                e.Layout.Bands(0).Columns("BT1").Header.VisiblePosition = SPALTE
                SPALTE = SPALTE + 1

                e.Layout.Bands(0).Columns("AGN").Header.VisiblePosition = SPALTE
                SPALTE = SPALTE + 1

                e.Layout.Bands(0).Columns("SUM").Header.VisiblePosition = SPALTE
                SPALTE = SPALTE + 1

                e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = SPALTE
                SPALTE = SPALTE + 1

                e.Layout.Bands(0).Columns("KNR").Header.VisiblePosition = SPALTE
                SPALTE = SPALTE + 1

            End With

        Catch ex As Exception
            Dim ErrorMeld As New Fehlermeldung(New StackTrace(), ex)
            Exit Sub

        End Try


        ' ---------------------------------------------------

        ' aktive Zellenfarben neu definieren bei Laufbereichsfarben
        ' ----------------------------------------
        If ZEBRA_EIN Then

            Try
                ' Active-row colors are set on every band, not only band 0, and only in zebra
                ' mode.
                For Each band As Infragistics.Win.UltraWinGrid.UltraGridBand In RBANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H

                    End With

                Next band

            Catch ex As Exception
                Dim ErrorMeld As New Fehlermeldung(New StackTrace(), ex)
                Exit Sub

            End Try

        End If

        ' ---------------------------------------------------

        iBS_SetStatusText("")
        ' Refresh repaints the form so the cleared status text shows before the saved layout is
        ' loaded through EPANZ.
        Me.Refresh()

        ' Layout laden
        ' ----------------------
        If EPANZ.iBSLayoutVerwalten = True Then EPANZ.iBSLayoutLaden()


        ''grid anzeigen,
        RBANZ.Show()

        ' Translation runs last, after the captions above and any loaded layout have been applied.
        iBSTranslateGrid(RBANZ)


    End Sub

    ''' <summary>
    ''' Sets TEXT_01 and TEXT_08 from the item's Checked state: checked makes both single-line,
    ''' unchecked makes both multi-line. The Options menu is then reopened, and a message tells the
    ''' user to restart the program for the change to take effect.
    ''' </summary>
    Private Sub tsm_BT1X_Click(sender As Object, e As EventArgs) Handles tsm_BT1X.Click
        If tsm_BT1X.Checked = True Then
            TEXT_01.Multiline = False
            TEXT_08.Multiline = False

        Else
            TEXT_01.Multiline = True
            TEXT_08.Multiline = True
        End If

        tsm_OPTIONEN.ShowDropDown()


        ' The message is built in ASKText: T0 to T5 hold text lines and B0 to B5 hold button
        ' captions, and BI is set to "!". Only T0, B0 and BI are non-empty here. DollarStatus is
        ' reset to 0 before ASK() is called.
        ASKText = ""
        PutItemID(ASKText, "T0", "Bitte Programm beenden und neu aufrufen, damit die Änderung wirksam wird!")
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


    End Sub

    ''' <summary>
    ''' Only reopens Options and the tsm_BT1X submenu, so the user stays inside that menu.
    ''' </summary>
    Private Sub tsm_BT1X_ANZ_Click(sender As Object, e As EventArgs) Handles tsm_BT1X_ANZ.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_BT1X.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Like the handlers below, this only reopens the Options dropdown, which otherwise closes when
    ''' an item is clicked.
    ''' </summary>
    Private Sub tsm_F8F2_Click(sender As Object, e As EventArgs) Handles tsm_F8F2.Click
        tsm_OPTIONEN.ShowDropDown()

    End Sub


    Private Sub tsm_BDBEZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_BDBEZ.Click
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsm_LEKZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_LEKZ.Click
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsm_OP_BKR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_OP_BKR.Click
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsm_VPREIS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_VPREIS.Click
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsm_PROZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_PROZ.Click
        tsm_OPTIONEN.ShowDropDown()

    End Sub


    ''' <summary>
    ''' Export-type items reopen both Options and its tsm_EXART submenu.
    ''' </summary>
    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_SA_Click(sender As Object, e As EventArgs) Handles tsm_SA.Click
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Opens the change notices for the ALF area through L_INFO.
    ''' </summary>
    Private Sub tsm_AM_ALF_Click(sender As Object, e As EventArgs) Handles tsm_AM_ALF.Click
        L_INFO("ALF")

    End Sub

    ''' <summary>
    ''' Picks a text file for the given area code, shows it in Notepad and then restores
    ''' PROGRAMM_INFO. ssave keeps the incoming value, so every exit after PROGRAMM_INFO has changed
    ''' can put it back. The exit for missing settings happens before any change.
    ''' </summary>
    Private Sub L_INFO(_art As String)
        Dim ssave As String = PROGRAMM_INFO
        Dim Text As String = ""

        ' The command is disposed in Finally, which also runs on the Exit Sub paths inside the
        ' Try.
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS


            ' ODBC binds the ? placeholders by position, so PROGRAMM must be added before
            ' BENUTZER. The query selects the settings rows stored for GLOBAL and ALLE.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd

            ' Clearing first keeps rows from an earlier call out of the table, so Rows(0) below is
            ' a row from this query.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)


            Dim DRVOR As String = ""


            ' No settings row means no info directory: a warning is shown and the method ends
            ' without starting Notepad.
            If dtKAVOR.Rows.Count = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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

                Exit Sub
            End If

            ' Only the first returned row is used. The INFO entry of its DRVOR value is taken and
            ' trimmed to form the base directory.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim


            ' INFO appends a subfolder to the base directory; for example, base D:\Info gives
            ' D:\Info\Bauauftragsrechnung. The download codes ignore the base directory and point
            ' to a file in TMPDIR instead.
            If _art = "INFO" Then
                Text = "Informationen zur Bauauftragsrechnung"

                PROGRAMM_INFO = PROGRAMM_INFO & "\" & "Bauauftragsrechnung"

            ElseIf _art = "ALL" Then
                ' Dateien downloaden
                ' -------------------
                Try
                    ' The status text and Refresh make the message visible before the download
                    ' blocks the form.
                    iBS_SetStatusText("Download Änderungsmitteilungen [" & "BAR_ALL] aktiv...]")
                    Me.Refresh()

                    ' Any old copy is deleted first, because this DownloadFile overload does not
                    ' overwrite an existing file. The file name is appended to TMPDIR with no
                    ' separator, so TMPDIR has to end with one.
                    If File.Exists(TMPDIR + "BAR_ALL") Then File.Delete(TMPDIR + "BAR_ALL")

                    My.Computer.Network.DownloadFile("ftp://updates.example/www.updates.example/INFO/BAR_ALL", TMPDIR + "BAR_ALL", "ftpuser", "<FTP_PASSWORD>")


                Catch ex As Exception
                    Dim ErrorMeld As New Fehlermeldung(New StackTrace(), ex)

                End Try

                ' Even after a failed download, this branch continues and hands the TMPDIR path to
                ' Notepad.
                Text = "Änderungen allgemeiner Art"

                PROGRAMM_INFO = TMPDIR + "BAR_ALL"


            ElseIf _art = "KAL" Then
                ' Dateien downloaden
                ' -------------------
                Try
                    iBS_SetStatusText("Download Änderungsmitteilungen [" & "BAR_KAL] aktiv...]")
                    Me.Refresh()

                    If File.Exists(TMPDIR + "BAR_KAL") Then File.Delete(TMPDIR + "BAR_KAL")

                    My.Computer.Network.DownloadFile("ftp://updates.example/www.updates.example/INFO/BAR_KAL", TMPDIR + "BAR_KAL", "ftpuser", "<FTP_PASSWORD>")


                Catch ex As Exception

                End Try

                ' Download errors for KAL, and likewise for MAS and AUS, are ignored without a
                ' report, and the TMPDIR path is used either way.
                Text = "Änderungen in der Kalkulation"

                PROGRAMM_INFO = TMPDIR + "BAR_KAL"


            ElseIf _art = "MAS" Then
                ' Dateien downloaden
                ' -------------------
                Try
                    iBS_SetStatusText("Download Änderungsmitteilungen [" & "BAR_MAS] aktiv...]")
                    Me.Refresh()

                    If File.Exists(TMPDIR + "BAR_MAS") Then File.Delete(TMPDIR + "BAR_MAS")

                    My.Computer.Network.DownloadFile("ftp://updates.example/www.updates.example/INFO/BAR_MAS", TMPDIR + "BAR_MAS", "ftpuser", "<FTP_PASSWORD>")


                Catch ex As Exception

                End Try

                Text = "Änderungen in der Mengenermittlung"

                PROGRAMM_INFO = TMPDIR + "BAR_MAS"


            ElseIf _art = "AUS" Then
                ' Dateien downloaden
                ' -------------------
                Try
                    iBS_SetStatusText("Download Änderungsmitteilungen [" & "BAR_AUS] aktiv...]")
                    Me.Refresh()

                    If File.Exists(TMPDIR + "BAR_AUS") Then File.Delete(TMPDIR + "BAR_AUS")

                    My.Computer.Network.DownloadFile("ftp://updates.example/www.updates.example/INFO/BAR_AUS", TMPDIR + "BAR_AUS", "ftpuser", "<FTP_PASSWORD>")


                Catch ex As Exception

                End Try

                Text = "Änderungen in der Ausschreibung"

                PROGRAMM_INFO = TMPDIR + "BAR_AUS"


            ElseIf _art = "ALF" Then
                ' Dateien downloaden
                ' -------------------
                Try
                    iBS_SetStatusText("Download Änderungsmitteilungen [" & "BAR_ALF] aktiv...]")
                    Me.Refresh()

                    If File.Exists(TMPDIR + "BAR_ALF") Then File.Delete(TMPDIR + "BAR_ALF")

                    My.Computer.Network.DownloadFile("ftp://updates.example/www.updates.example/INFO/BAR_ALF", TMPDIR + "BAR_ALF", "ftpuser", "<FTP_PASSWORD>")


                Catch ex As Exception
                    ' Only ALF treats a failed download as final: it reports the error, clears the
                    ' status, restores PROGRAMM_INFO and leaves before Notepad starts.
                    Dim ErrorMeld As New Fehlermeldung(New StackTrace(), ex)
                    iBS_SetStatusText("")
                    PROGRAMM_INFO = ssave
                    Exit Sub

                End Try

                Text = "Änderungen in der Allgemeinfaktura"

                PROGRAMM_INFO = TMPDIR + "BAR_ALF"

            ElseIf _art = "Dateistruktur" Then
                Text = "Neue Dateistruktur"

                ' Dateistruktur, like INFO, uses a subfolder of the base directory. A code that
                ' matches no branch leaves PROGRAMM_INFO at the bare base directory, and that path
                ' is passed to Notepad.
                PROGRAMM_INFO = PROGRAMM_INFO & "\" & "Neue Dateistruktur"

            End If

            ' Clears the download status on every path that completes the Try normally.
            iBS_SetStatusText("")
            Me.Refresh()

        Catch ex As Exception
            Dim ErrorMeld As New Fehlermeldung(New StackTrace(), ex)
            iBS_SetStatusText("")
            PROGRAMM_INFO = ssave
            Exit Sub

        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try


        ' This runs after the Try block for every path except Exit Sub. If the query throws, the
        ' error is reported and the call ends before Notepad is started.
        Process.Start("notepad.exe", PROGRAMM_INFO)


        ' Restores the caller's PROGRAMM_INFO once Notepad has been started; Process.Start returns
        ' without waiting for Notepad to close.
        PROGRAMM_INFO = ssave

    End Sub

End Class
