' Sets up a form's read-only grid of text entries and handles its menu, toolbar and function-key
' actions. The grid layout handler styles the grid, shows three columns in a fixed order, and then
' applies a saved layout and translation. Other handlers open an info window from a settings row
' read over ODBC, run a modal dialog that may trigger F7 afterwards, switch to an RTF editor, load
' and save RTF files, and print by writing a temp file and opening it in WordPad. Messages go
' through the shared ASKText and DollarStatus with ASK, and DollarStatus carries the user's choice
' back. RTF_AKTIV gates printing and the switch to the RTF editor, and HoverFont caches one bold
' font for the function-key labels.
Imports System.Data.Odbc
Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports GL
Imports GL.iBSTranslate
Imports CYLARIA.ENTW.iBS
Partial Friend Class KASTX009
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when DRANZ gets its layout. Any exception inside the Try exits the handler early, for
    ''' example when sender is not an iBSuGrid or a column key is missing. In that case the saved
    ''' layout is not loaded and the grid is not translated.
    ''' </summary>
    Private Sub DRANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout

        '//Subs
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(DRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            DRANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If


        Try

            Dim Grid As iBSuGrid = Nothing

            ' The implicit conversion throws if sender is not an iBSuGrid, and the Catch below
            ' turns that into a silent exit.
            Grid = sender

            With Grid.DisplayLayout.Bands(0)
                .ColHeadersVisible = True

                .Layout.Appearance.ForeColor = TLANZ_FARBE_V
                .Layout.Appearance.BackColor = TLANZ_FARBE_H

                'ANZEIGEFARBE UND SCHRIFT = TLANZ_FARBE_V
                'FARBE = TLANZ_FARBE_H

                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
                ' These Silver border colours are overwritten further down by TLANZ_FARBE_H,
                ' because the later assignment wins.
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                e.Layout.Override.AllowAddNew = AllowAddNew.No
                e.Layout.Override.AllowDelete = DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
                e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                e.Layout.Override.SelectTypeCell = SelectType.Single
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.Single
                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand

                e.Layout.GroupByBox.Hidden = True
                ' These lines replace the Silver borders set above, so rows and cells end up with
                ' the band background colour as their border.
                e.Layout.Override.RowAppearance.BorderColor = TLANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = TLANZ_FARBE_H

                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
                e.Layout.Override.MaxSelectedRows = 0
                e.Layout.Override.RowLayoutCellNavigationVertical = Infragistics.Win.UltraWinGrid.RowLayoutCellNavigation.Adjacent
                e.Layout.Bands(0).Override.HeaderPlacement = HeaderPlacement.FixedOnTop

                DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                DRANZ.DisplayLayout.Override.DefaultRowHeight = 25

                ' The first checked item wins, in the order 9, 10, 11, 12. If tsm_10 and tsm_12
                ' are both checked, the size is 10. If none is checked, it falls back to 8 points.
                If tsm_09.Checked = True Then
                    DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
                ElseIf tsm_10.Checked = True Then
                    DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
                ElseIf tsm_11.Checked = True Then
                    DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
                ElseIf tsm_12.Checked = True Then
                    DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
                Else
                    DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
                End If


                DRANZ.AllowDrop = False

                ' Every column starts disabled. Only the keys tnr, sti and tex become
                ' ActivateOnly, and every other column is hidden. Keys are lower-cased first, so
                ' "TNR" matches "tnr".
                For Each Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                    Spalte.CellActivation = Activation.Disabled

                    Select Case Spalte.Key.ToLower
                        Case "tnr"
                            Spalte.Header.Caption = "Nummer"
                            Spalte.Width = 100

                            Spalte.CellAppearance.TextHAlign = HAlign.Left

                            Spalte.Header.Appearance.TextHAlign = HAlign.Left
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.CellActivation = Activation.ActivateOnly
                            Spalte.CellClickAction = CellClickAction.EditAndSelectText
                            Spalte.AllowRowFiltering = DefaultableBoolean.False

                        Case "sti"
                            Spalte.Header.Caption = "Stichworg"
                            Spalte.Header.ToolTipText = ""
                            Spalte.Header.Appearance.TextHAlign = HAlign.Left
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 100
                            Spalte.SortIndicator = SortIndicator.Disabled
                            Spalte.CellActivation = Activation.ActivateOnly
                            Spalte.CellClickAction = CellClickAction.EditAndSelectText
                            Spalte.CellAppearance.TextHAlign = HAlign.Left
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0

                            Spalte.SortIndicator = SortIndicator.Disabled

                        Case "tex"
                            Spalte.Header.Caption = "Text"
                            Spalte.Header.ToolTipText = ""
                            Spalte.Header.Appearance.TextHAlign = HAlign.Left
                            Spalte.Header.Appearance.BackColor = HeaderFarbe
                            Spalte.Width = 200
                            Spalte.SortIndicator = SortIndicator.Disabled
                            Spalte.CellActivation = Activation.ActivateOnly
                            Spalte.CellClickAction = CellClickAction.EditAndSelectText
                            Spalte.CellAppearance.TextHAlign = HAlign.Left
                            Spalte.AllowRowFiltering = DefaultableBoolean.False
                            Spalte.Level = 0

                            Spalte.SortIndicator = SortIndicator.Disabled


                        Case Else

                            Spalte.Hidden = True

                    End Select

                Next

                ' This forces the display order TNR, STI, TEX at positions 0, 1 and 2. These
                ' lookups use the upper-case keys.
                Dim pos As Int32 = 0

                .Columns("TNR").Header.VisiblePosition = pos : pos += 1
                .Columns("STI").Header.VisiblePosition = pos : pos += 1
                .Columns("TEX").Header.VisiblePosition = pos : pos += 1

            End With

        Catch ex As Exception

            Exit Sub

        End Try


        '//Subs
        If DRANZ.iBSLayoutVerwalten = True Then
            DRANZ.iBSLayoutLaden()
        End If

        ' Translation runs last, whether or not a saved layout was loaded, so it acts on the
        ' captions set above.
        iBSTranslateGrid(DRANZ)

    End Sub


    ''' <summary>
    ''' Reopens the options menu and its export submenu, so the menu stays open after the item is
    ''' clicked.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EXART_PDF.Click

        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()

    End Sub

    ''' <summary>
    ''' The tooltip component follows the item's checked state.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As System.Object, e As System.EventArgs) Handles tsm_TT.Click

        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else

            UTOOLTIP.Enabled = False

        End If

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Reads the global settings row to find the info directory, stores it in PROGRAMM_INFO, and
    ''' only then opens the info window. If the settings are missing or reading fails, the handler
    ''' ends without opening any window.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As System.Object, e As System.EventArgs) Handles tsm_INFO.Click

        '//DRVOR auslesen
        Dim cmdDRVOR As New OdbcCommand

        cmdDRVOR.Parameters.Clear()

        Try

            cmdDRVOR.Connection = cnnPGMKAIBS
            cmdDRVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            ' Both parameters are positional and fill the two ? placeholders in order: program
            ' "GLOBAL", user "ALLE".
            cmdDRVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdDRVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

            cmdDRVOR.CommandType = CommandType.Text

            ' The shared adapter takes this command. dtKAVOR is cleared before Fill, so rows from
            ' earlier reads do not pile up.
            daKAVOR.SelectCommand = cmdDRVOR

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim DRVOR As String = ""

            ' With no matching row, the user is told the info directory is missing and the handler
            ' ends. The Finally block still disposes the command.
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

                PutItemID(ASKText, "BI", "F")

                DollarStatus = 0

                ASK()

                Exit Sub

            End If

            ' Only the first row is read. A null DRVOR makes CStr throw, and that lands in the
            ' Catch below, which reports it.
            DRVOR = CStr(dtKAVOR.Rows(0)("DRVOR"))

            ' GetItemID picks the INFO entry out of DRVOR. It is trimmed and "\009 Textbausteine"
            ' is appended, so an entry of "C:\Info " gives "C:\Info\009 Textbausteine".
            PROGRAMM_INFO = GLModule.iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\009 Textbausteine"

        Catch ex As Exception

            ' Reporting happens through the Fehlermeldung constructor with the current stack
            ' trace, and the exception is not rethrown.
            Dim st As New StackTrace()
            Dim ex1 As New Fehlermeldung(st, ex, False, "")

            Exit Sub

        Finally

            ' The Finally block runs on every path, including both Exit Sub statements inside the
            ' Try, so the command is always disposed.
            If Not cmdDRVOR Is Nothing Then

                cmdDRVOR.Dispose()

            End If

        End Try

        ' This line is only reached when the settings were read without error.
        Dim FRMANZINFO As New ANZINFO
        ' An owned form stays above this form and is minimized and closed along with it. Show is
        ' non-modal, so this handler returns while the window stays open.
        AddOwnedForm(FRMANZINFO)
        FRMANZINFO.ShowInTaskbar = True
        FRMANZINFO.Text = "Textbausteine"

        Try

            FRMANZINFO.Show()
            FRMANZINFO.Activate()

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim ex1 As New Fehlermeldung(st, ex, False, "")

            Exit Sub

        Finally

        End Try

    End Sub

    Private Sub tsb_EDITOR_Click(sender As System.Object, e As System.EventArgs) Handles tsb_EDITOR.Click

        EDITOR()

    End Sub

    Private Sub tsm_FAVI_Click(sender As System.Object, e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_EXART_EXCEL_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EXART_EXCEL.Click

        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()

    End Sub

    Private Sub tsm_QUER_Click(sender As System.Object, e As System.EventArgs) Handles tsm_QUER.Click

        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()

    End Sub

    ''' <summary>
    ''' The toolbar button delegates to the menu item, so both run the same handler.
    ''' </summary>
    Private Sub tsb_QUICKY_Click(sender As System.Object, e As System.EventArgs) Handles tsb_QUICKY.Click

        tsm_QUICKY.PerformClick()

    End Sub

    ''' <summary>
    ''' Shows the QUICKY dialog modally with this form's name and a title. If FolgeProgramm is not
    ''' empty afterwards, the handler clicks F7.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(sender As System.Object, e As System.EventArgs) Handles tsm_QUICKY.Click

        Dim FQNA As New QUICKY

        FQNA.QUICKY_NAM = Me.Name
        FQNA.QUICKY_BEZ = "009" & vbCrLf & "T e x t b a u s t e i n e"

        FQNA.ShowInTaskbar = False

        Try

            ' This form is disabled while the dialog is open. The Finally block re-enables it,
            ' even when ShowDialog or Dispose throws.
            Me.Enabled = False

            FQNA.AutoScroll = True
            FQNA.ShowInTaskbar = False
            FQNA.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            FQNA.Dispose()

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim ex1 As New Fehlermeldung(st, ex, False, "")

            ' On an error the handler ends here, after Finally re-enables the form, and F7 is not
            ' clicked.
            Exit Sub

        Finally

            Me.Enabled = True

        End Try

        If FolgeProgramm = "" Then

            Exit Sub

        End If

        F7.PerformClick()

    End Sub

    ''' <summary>
    ''' The print button goes through F11, which leads to L_DRUCKEN.
    ''' </summary>
    Private Sub tsb_DRUCKEN_Click(sender As System.Object, e As System.EventArgs) Handles tsb_DRUCKEN.Click

        F11.PerformClick()

    End Sub

    Private Sub F11_Click(sender As System.Object, e As System.EventArgs) Handles F11.Click

        L_DRUCKEN()

    End Sub

    ''' <summary>
    ''' Printing only works in RTF mode and otherwise shows a warning. The RTF content passes
    ''' through the RichTextBox to be written to disk. The file name depends on the user, so user
    ''' "MUELLER" gets TMPDIR\AT111_MUELLER.RTF, and it is overwritten on each print.
    ''' </summary>
    Private Sub L_DRUCKEN()
        If Not RTF_AKTIV = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es können nur RTF Texte übergeben werden!")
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
        Else

            Dim Pfad As String = TMPDIR & "\" & "AT111_" & AppVar.BENUTZER & ".RTF"
            RichTextBox.Rtf = RTF_TEXT.Content
            RichTextBox.SaveFile(Pfad)
            ' The path is wrapped in quotes so WordPad gets it as one argument, even when it
            ' contains spaces.
            System.Diagnostics.Process.Start("WordPad", """" & Pfad & """")
        End If
    End Sub

    Private Sub F1_Click(sender As System.Object, e As System.EventArgs) Handles F1.Click

        ASKText = ""
        PutItemID(ASKText, "T0", "Geben Sie eine neue 'Textbausteinnummer' ein.")
        PutItemID(ASKText, "T1", "Lösen Sie dann mit 'Enter' aus und geben Sie die entsprechenden Daten ein.")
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

        ' ASK is called first, and focus moves to the number field once it returns.
        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' When sound was turned off at login, a notice is shown. KASOUT.SOUND is still called in both
    ''' cases, and the options menu is reopened afterwards.
    ''' </summary>
    Private Sub tsm_TON_Click(sender As System.Object, e As System.EventArgs) Handles tsm_TON.Click
        If SoundOnOff = False Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben die Tonausgabe im Login deaktiviert!")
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

        KASOUT.SOUND(TonProgrammEnde, 1000)

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Only applies when the form is shown modally. Minimizing is undone: a message appears and the
    ''' window is set back to Normal. That raises this event again, but with Normal it passes
    ''' straight through.
    ''' </summary>
    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

        If Me.Modal = False Then

            Exit Sub

        End If

        '//bei minus abfangen
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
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

            '//wiederherstellen
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal

        End If


    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

        ' StartMerker stops L_SCHRIST from running for check changes made while StartMerker is
        ' True.
        If StartMerker = True Then

            Exit Sub

        End If

        L_SCHRIST()

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Switches the view to the RTF editor once. Unchecking the item while RTF is already active
    ''' does nothing, and this handler has no path back to the plain text view.
    ''' </summary>
    Private Sub tsm_RTF_Click(sender As System.Object, e As System.EventArgs) Handles tsm_RTF.Click
        If tsm_RTF.Checked = False And RTF_AKTIV = True Then
            Exit Sub
        End If

        If Not RTF_AKTIV = True Then
            RTF_AKTIV = True
            TEBAU.Hide()
            RTF_TEXT.Show()
            ' RTF_TEXT first takes TEBAU's size and is then docked to fill its container.
            ' L_HOLE_TX runs after the switch.
            RTF_TEXT.Height = TEBAU.Height
            RTF_TEXT.Width = TEBAU.Width
            B_FONT.Hide()
            RTF_TEXT.Dock = DockStyle.Fill
            L_HOLE_TX()
        End If
    End Sub

    Private Sub tsm_RTF_R_Click(sender As System.Object, e As System.EventArgs) Handles tsm_RTF_R.Click
        ' FileName is cleared before the dialog opens, so no previous path is preset.
        OFD.FileName = ""
        If OFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                ' The whole file is read as text and given to the editor as its content. A read
                ' error is reported, and the content stays as it was.
                RTF_TEXT.Content = System.IO.File.ReadAllText(OFD.FileName)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim ex1 As New Fehlermeldung(st, ex, False, "")
            End Try


        End If
    End Sub

    ''' <summary>
    ''' Warns that images are not saved and asks for confirmation. ASK returns the choice in
    ''' DollarStatus, and a value of 1 ends the handler before the save dialog.
    ''' </summary>
    Private Sub tsm_RTF_W_Click(sender As System.Object, e As System.EventArgs) Handles tsm_RTF_W.Click
        ASKText = ""
        PutItemID(ASKText, "T0", "Hinweis: Beim Speichern der RTF Datei werden Bilder 'nicht' gespeichert!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Abbrechen")
        PutItemID(ASKText, "B1", "OK")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()

        If DollarStatus = 1 Then Exit Sub

        ' The save dialog starts with the name of the last file opened through OFD.
        SFD.FileName = OFD.FileName

        If SFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            '//Save File
            Try
                ' The same RichTextBox round trip as printing writes the editor content as an RTF
                ' file. Errors are reported, not rethrown.
                RichTextBox.Rtf = RTF_TEXT.Content
                RichTextBox.SaveFile(SFD.FileName)
            Catch ex As Exception
                Dim st As StackTrace = New StackTrace()
                Dim ex1 As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            End Try

        End If


    End Sub
    Private Sub F1_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F1.MouseEnter

        ' Hovering highlights the function-key label and gives it focus. One bold font is made
        ' once and reused on each entry, and leaving restores the shared FTAf0.
        F1.ForeColor = FTAbs
        F1.Font = L_HOVERFONT()
        F1.Focus()

    End Sub

    Private Sub F1_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F1.MouseLeave

        F1.ForeColor = FTAbi
        F1.Font = FTAf0

    End Sub

    ''' <summary>
    ''' Same hover handling as F1: highlight colour, the cached bold font, and focus. MouseLeave
    ''' restores FTAbi and FTAf0.
    ''' </summary>
    Private Sub F5_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F5.MouseEnter

        F5.ForeColor = FTAbs
        F5.Font = L_HOVERFONT()
        F5.Focus()

    End Sub

    Private Sub F5_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F5.MouseLeave

        F5.ForeColor = FTAbi
        F5.Font = FTAf0

    End Sub

    Private Sub F6_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F6.MouseEnter

        F6.ForeColor = FTAbs
        F6.Font = L_HOVERFONT()
        F6.Focus()

    End Sub

    Private Sub F6_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F6.MouseLeave

        F6.ForeColor = FTAbi
        F6.Font = FTAf0

    End Sub

    Private Sub F7_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F7.MouseEnter

        F7.ForeColor = FTAbs
        F7.Font = L_HOVERFONT()
        F7.Focus()

    End Sub

    Private Sub F7_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F7.MouseLeave

        F7.ForeColor = FTAbi
        F7.Font = FTAf0

    End Sub

    Private Sub F8_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F8.MouseEnter

        F8.ForeColor = FTAbs
        F8.Font = L_HOVERFONT()
        F8.Focus()

    End Sub

    Private Sub F8_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F8.MouseLeave

        F8.ForeColor = FTAbi
        F8.Font = FTAf0

    End Sub

    ''' <summary>
    ''' Created on first hover and then shared by the labels F1 and F5 to F8.
    ''' </summary>
    Private HoverFont As Font

    Private Function L_HOVERFONT() As Font

        ' The font is built from FTAfx at 8 points in bold. Because it is cached, a later change
        ' to FTAfx does not affect the hover font.
        If HoverFont Is Nothing Then HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        Return HoverFont

    End Function

End Class
