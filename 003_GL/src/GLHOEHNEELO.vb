' Windows form that fills in missing document-management attributes for bookings and creates
' folders from a spreadsheet. The key of the active utcPGM tab (DIVERS, OBJXDATE or XLS2ORDNER)
' decides what the shared save button does. On load it opens one ODBC connection, builds the
' in-memory tables behind the grids and fills the mask combo, and only then clears KeineEvents so
' the combo's change handler starts working. DIVERS queries FIBUCH rows whose TEXT2 starts with
' 'DMS-', reads the chosen attribute for each row through the Elo helpers and on save writes it
' back only where it is missing. OBJXDATE searches hits for a mask's first checked field and saves
' them; XLS2ORDNER reads accounts from an Excel sheet and creates one folder per row.
Imports System.Data.Odbc

Partial Public Class GLHOEHNEELO
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opened in Load and closed in FormClosing; btnDIVERSsuchen borrows it for its query, so the
    ''' DIVERS search only works while the form is open.
    ''' </summary>
    Private cnnPGM As New OdbcConnection
    ''' <summary>
    ''' Fields of the selected mask, one row per field, with AttribNo numbered from 0 in list order
    ''' and an XAW check box; columns are added in InitPGM, rows by the mask combo's ValueChanged
    ''' handler.
    ''' </summary>
    Private dtMaskenFelder As New DataTable

    ''' <summary>
    ''' Hits found by btnobjXDateSuchen and handed to EloSetzeobjXDate on save; it is emptied
    ''' whenever the field selection changes or a save finishes, so stale hits are never saved
    ''' against another field.
    ''' </summary>
    Private dtobjXDateTreffer As New DataTable

    ''' <summary>
    ''' Accounts read from the spreadsheet (KTOA, KTO, NAME1); the file button refills it and the
    ''' XLS2ORDNER save walks its grid rows.
    ''' </summary>
    Private dtXLS2ORDNER As New DataTable

    ''' <summary>
    ''' Starts True so the mask combo's ValueChanged does nothing during InitPGM; there the combo is
    ''' bound before dtMaskenFelder has its columns, so adding rows at that point would fail. Load
    ''' sets it to False as its last step.
    ''' </summary>
    Private KeineEvents As Boolean = True

    ''' <summary>
    ''' Form-wide function keys: F1 opens help for this form's name, and F7 or Esc go through
    ''' btnEnde so closing runs the same path as the button. F8 has an empty branch and falls
    ''' through to the base handling like every other key.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            Dim myGlobal As New telleRioGlobal
            ' Help is looked up by the procedure from the global settings plus Me.Name, so
            ' renaming the form changes which help page opens.
            myGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            ''==>esc-Taste oder F7-Taste == Programm beenden
            Me.btnEnde.Focus()
            Me.btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
        End If
        ' Returning True above stops further processing of those keys; everything else keeps the
        ' normal dialog behaviour.
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Enter that works exactly like Tab
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Only an Enter whose message LParam equals the fixed value below is turned into a Tab; an
        ' Enter with any other LParam goes to the base handling unchanged.
        Try

            If keyData = Keys.Enter AndAlso CInt(msg.LParam) = 18612225 Then
                ' SendKeys queues a Tab key, so focus moves in the normal tab order; returning
                ' True keeps the Enter itself from reaching the control.
                SendKeys.Send("{TAB}")
                Return True
            End If

            Return MyBase.ProcessCmdKey(msg, keyData)

        Catch ex As Exception
            ' On an exception the error is reported and the function ends without a return value,
            ' so the key counts as unhandled (False).
            Dim myFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

    End Function

    ''' <summary>
    ''' Reads the file named in uteXLS2ORDNER from the first worksheet and appends its rows to
    ''' dtXLS2ORDNER, which the caller has already cleared. Row 0 is never read: reading starts at
    ''' row 1. Column 0 becomes KTOA, column 1 KTO and column 2 NAME1.
    ''' </summary>
    Private Sub EinlesenXLS2ORDNER()

        Dim myXLSNavigation As [Infragistics].Documents.Excel.Workbook = Nothing
        Dim myXLS2ORDNER As [Infragistics].Documents.Excel.Worksheet = Nothing
        Dim iRowsCount As Integer = 0
        ' Worksheet row index, starting at 1 so the top row of the sheet is skipped.
        Dim iCounter As Integer = 1

        Try

            myXLSNavigation = New [Infragistics].Documents.Excel.Workbook
            ' Load replaces the workbook created on the line above; an unreadable or missing file
            ' throws and is reported by the Catch, leaving the table empty.
            myXLSNavigation = [Infragistics].Documents.Excel.Workbook.Load(uteXLS2ORDNER.Text)
            myXLS2ORDNER = myXLSNavigation.Worksheets(0)

            Do
                ' A blank column 0 ends the read; a blank column 2 only skips that row. Example:
                ' rows 1–3 filled, row 2 with no name and row 4 blank gives two table rows (1 and
                ' 3) and stops at row 4.
                If iBSStr(myXLS2ORDNER.Rows(iCounter).Cells(0).Value).Trim <> "" Then
                    If iBSStr(myXLS2ORDNER.Rows(iCounter).Cells(2).Value).Trim <> "" Then
                        Dim myDataRowdtXLSNAV As DataRow = dtXLS2ORDNER.NewRow
                        myDataRowdtXLSNAV("KTOA") = iBSStr(myXLS2ORDNER.Rows(iCounter).Cells(0).Value).TrimEnd
                        myDataRowdtXLSNAV("KTO") = iBSLng(myXLS2ORDNER.Rows(iCounter).Cells(1).Value)
                        ' NAME1 keeps at most the first 35 characters of column 2 after trailing
                        ' spaces are trimmed; leading spaces are kept.
                        myDataRowdtXLSNAV("NAME1") = Mid(iBSStr(myXLS2ORDNER.Rows(iCounter).Cells(2).Value).TrimEnd, 1, 35)
                        dtXLS2ORDNER.Rows.Add(myDataRowdtXLSNAV)
                    End If
                    ' Counts every row with a filled column 0, whether or not it was added; the
                    ' count is not used afterwards.
                    iRowsCount += 1
                Else
                    Exit Do
                End If
                iCounter += 1
            Loop Until iBSStr(myXLS2ORDNER.Rows(iCounter).Cells(0).Value).Trim = "" OrElse iCounter = 65000

        Catch ex As Exception
            Dim myFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            ' Only the local references are dropped; the workbook object itself is not disposed
            ' here.
            myXLS2ORDNER = Nothing
            myXLSNavigation = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Initialisieren der Tabellen und der Maskenauswahl
    ''' </summary>
    ''' <returns>
    ''' Rückgabe Funktion
    ''' 
    ''' true = alles ok
    ''' 
    ''' false = Fehler
    ''' 
    ''' </returns>
    Private Function InitPGM() As Boolean

        Dim dtcombo As New DataTable
        Dim sMaskenListe As String = ""

        Try
            ' Makes the tab control's themed background transparent while the client area uses its
            ' alpha level.
            utcPGM.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel

            dtcombo.Columns.Add("ELO_MASKID", GetType(Integer))
            dtcombo.Columns.Add("MASKENNAME", GetType(String))

            ' The mask list comes back as one string of entries separated by '¿', each shaped
            ' 'id=name'. For example, '3=Rechnung¿5=Vertrag' gives two combo rows (3, Rechnung)
            ' and (5, Vertrag). If the call returns False, the combo stays empty.
            If EloListeMasken(sMaskenListe) Then
                Dim Masken() As String = sMaskenListe.Split("¿"c)
                For M As Integer = 0 To Masken.Length - 1
                    Dim Maske() As String = Masken(M).Split("="c)
                    ' An entry without '=' has no Maske(1), so it throws; the Catch then reports
                    ' the error and InitPGM returns False, which closes the form.
                    dtcombo.Rows.Add(iBSInt(Maske(0)), Maske(1))
                Next
            End If

            ' The combo shows MASKENNAME and its Value is ELO_MASKID; that id is what the
            ' mask-field list and the hit search receive.
            ucboobjXDateELO_MASKID.DataSource = dtcombo
            ucboobjXDateELO_MASKID.DisplayMember = "MASKENNAME"
            ucboobjXDateELO_MASKID.ValueMember = "ELO_MASKID"

            ' Rows are added later by the mask combo's ValueChanged handler; XAW is the check box
            ' the user ticks to pick the date field.
            dtMaskenFelder.Columns.Add("FeldName", GetType(String))
            dtMaskenFelder.Columns.Add("AttribNo", GetType(Integer))
            dtMaskenFelder.Columns.Add("XAW", GetType(Boolean))
            ugobjXDateMaskenFelder.DataSource = dtMaskenFelder


            ' Columns filled by EloFindeTrefferobjXDate, which is handed this table; the grid only
            ' shows them.
            dtobjXDateTreffer.Columns.Add("ObjectId", GetType(Integer))
            dtobjXDateTreffer.Columns.Add("objXDate", GetType(Date))
            dtobjXDateTreffer.Columns.Add("Datum", GetType(Date))
            ugobjXDateTreffer.DataSource = dtobjXDateTreffer

            ' Column types must fit what EinlesenXLS2ORDNER stores: KTO holds the iBSLng result of
            ' the sheet's column 1.
            dtXLS2ORDNER.Columns.Add("KTOA", GetType(String))
            dtXLS2ORDNER.Columns.Add("KTO", GetType(Long))
            dtXLS2ORDNER.Columns.Add("NAME1", GetType(String))
            ugXLS2ORDNER.DataSource = dtXLS2ORDNER

            Return True

        Catch ex As Exception
            Dim myFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Order matters: the connection is opened before InitPGM, and KeineEvents is cleared only
    ''' after InitPGM and the translation, so binding the combo cannot trigger field loading too
    ''' early.
    ''' </summary>
    Private Sub GLHOEHNEELO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If iBSVariable.GLDLLVar.MitMenueProgramm Then
            Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
        End If

        ' The company number is padded to three digits, so company 7 gives a caption starting
        ' 'Firma 007 : '.
        Me.Text = "Firma " & Format(iBSVariable.GLDLLVar.Firma, "000") & " : " & Me.Text
        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnSpeichern, "F8")

        cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        ' Opened without a Try, so a bad connection string or an unreachable database throws out
        ' of Load.
        cnnPGM.Open()

        ' If initialisation failed the form closes right away; translation and enabling events are
        ' skipped.
        If Not InitPGM() Then
            Me.Close()
            Exit Sub
        End If

        iBSTranslateControl(Me)

        KeineEvents = False
    End Sub

    Private Sub GLHOEHNEELO_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Outside modal use, the owner is told through the myPGMEnde delegate, called with the
        ' form name, that this program has ended; the shared connection is closed after that.
        If Not Me.Modal AndAlso (myPGMEnde IsNot Nothing) Then
            myPGMEnde.Invoke(Me.Name)
        End If
        cnnPGM.Close()
    End Sub

    Private Sub tsmiHilfeInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHilfeInfo.Click

    End Sub

    ''' <summary>
    ''' Menu and toolbar items only click the buttons, so save and close logic lives in one place
    ''' each.
    ''' </summary>
    Private Sub tsmiMaskeSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeSpeichern.Click
        Me.btnSpeichern.PerformClick()
    End Sub

    Private Sub tsmiDateiBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeBeenden.Click
        Me.btnEnde.PerformClick()
    End Sub

    Private Sub tsmiHilfeHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHilfeHilfe.Click
        ' Sends F1 to the form so help opens through ProcessDialogKey, the same way as the key
        ' itself.
        System.Windows.Forms.SendKeys.Send("{F1}")
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsbEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnde.Click
        Me.btnEnde.PerformClick()
    End Sub

    Private Sub tsbEnde_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEnde.MouseEnter
        ' The toolbar tooltips copy the button text on each hover, so they follow any translation
        ' applied to the buttons.
        Me.tsbEnde.ToolTipText = Me.btnEnde.Text
    End Sub

    Private Sub tsbSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub

    Private Sub tsbSpeichern_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSpeichern.MouseEnter
        tsbSpeichern.ToolTipText = btnSpeichern.Text
    End Sub

    ''' <summary>
    ''' Layout for the read-only account grid of the spreadsheet import: filtering and single-column
    ''' sorting are allowed, but no adding, deleting or editing of rows.
    ''' </summary>
    Private Sub ugXLS2ORDNER_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugXLS2ORDNER.InitializeLayout
        Dim myGrid As CYLARIA.ENTW.iBS.iBSuGrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        e.Layout.UseFixedHeaders = True
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

        ' allows to remove grid-lines 
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True

        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
        ' The row selector header shows a column chooser button with a filter image.
        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

        '' einheitliche Anpassungen der iBSuGrids
        Fibu_iBSuGrid_InitializeFarben(myGrid)
        '' merkmalbezogene Anpassungen des jeweiligen iBSuGrids

        iBSuGrid_InitializeFilterRow(myGrid)

        ' Known columns get a caption, width and alignment; any other column is hidden and kept
        ' out of the column chooser.
        Dim ColumnEnumerator As Infragistics.Win.UltraWinGrid.ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator
        While ColumnEnumerator.MoveNext
            With ColumnEnumerator.Current
                Select Case .Key.ToLower
                    Case "ktoa"
                        .Header.Caption = "KArt"
                        .Width = 60
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "kto"
                        .Header.Caption = "Konto"
                        .Width = 100
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    Case "name1"
                        .Header.Caption = "Name"
                        ' Width 1 is only a minimum: ExtendLastColumn stretches this last column
                        ' across the remaining grid width.
                        .Width = 1
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case Else
                        .Hidden = True
                        .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            End With
        End While

        Dim myiColPos As Integer = 0

        ' Fixed display order KTOA, KTO, NAME1; NAME1 has to stay last for the width stretch above
        ' to apply to it.
        e.Layout.Bands(0).Columns("KTOA").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("KTO").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("NAME1").Header.VisiblePosition = myiColPos
        myiColPos += 1

        ''===> iBS - Übersetzungen
        iBSTranslateGrid(myGrid)
    End Sub

    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        Try
            ' Closing raises FormClosing, which notifies the owner and closes the connection.
            Me.Close()
        Catch ex As Exception
            Dim myFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' The old import is cleared before the dialog opens, so cancelling the dialog also leaves the
    ''' grid empty; only a confirmed file is read.
    ''' </summary>
    Private Sub uteXLS2ORDNER_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteXLS2ORDNER.EditorButtonClick
        Dim myfDialog As System.Windows.Forms.OpenFileDialog = Nothing

        Try

            Me.Cursor = Cursors.WaitCursor

            dtXLS2ORDNER.Rows.Clear()

            myfDialog = New System.Windows.Forms.OpenFileDialog

            If myfDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The path is stored in the editor first because EinlesenXLS2ORDNER reads the file
                ' name from uteXLS2ORDNER.Text.
                uteXLS2ORDNER.Text = myfDialog.FileName
                EinlesenXLS2ORDNER()
            End If

        Catch ex As Exception
            Dim myFehlerMeldung As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            Me.Cursor = Cursors.Default
            If myfDialog IsNot Nothing Then
                myfDialog.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' alle Eingaben speichern
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click

        Dim iRow As Integer = -1
        Dim sPN_Gebucht As String = ""
        Dim sVerwendung As String = ""

        Try

            Select Case utcPGM.ActiveTab.Key.ToUpper
                Case "DIVERS"
                    Me.Cursor = Cursors.WaitCursor
                    ' DoEvents lets the wait cursor appear before the long loop starts.
                    Application.DoEvents()

                    For iZeile As Integer = 0 To ugDIVERSBuchungen.Rows.Count - 1
                        ' Rows hidden by the grid filter are skipped, so filtering the grid limits
                        ' which bookings get written.
                        If ugDIVERSBuchungen.Rows(iZeile).IsFilteredOut Then
                            Continue For
                        End If
                        ''==> ist Zeile sichtbar
                        Select Case iBSStr(uosDIVERSWas.Value)
                            Case "VERFALL"
                                ' Only rows without an expiry date are written; TEXT2 holds the
                                ' document reference that identifies the booking's document. The
                                ' grid cell changes only when the Elo call reports success.
                                If iBSStr(ugDIVERSBuchungen.Rows(iZeile).Cells("VERFALL").Value) = "" Then
                                    ''==> VERFALL in DMS korrigieren
                                    If EloSetzeobjVDate(iBSStr(ugDIVERSBuchungen.Rows(iZeile).Cells("TEXT2").Value), udteDIVERSVerfallsdatum.DateTime.Date) Then
                                        ugDIVERSBuchungen.Rows(iZeile).Cells("VERFALL").Value = udteDIVERSVerfallsdatum.DateTime
                                        ''==> und hier auch
                                        ugDIVERSBuchungen.Rows(iZeile).Update()
                                    End If
                                End If

                            Case "VOLLTEXT"
                                ' Same pattern as VERFALL: only rows not yet marked are sent, and
                                ' the cell is set to True only after success.
                                If Not iBSBool(ugDIVERSBuchungen.Rows(iZeile).Cells("VOLLTEXT").Value) Then
                                    ''==> Volltext in DMS korrigieren
                                    If EloSetzeVolltext(iBSStr(ugDIVERSBuchungen.Rows(iZeile).Cells("TEXT2").Value)) Then
                                        ugDIVERSBuchungen.Rows(iZeile).Cells("VOLLTEXT").Value = True
                                        ''==> und hier auch
                                        ugDIVERSBuchungen.Rows(iZeile).Update()
                                    End If
                                End If

                            Case "PN-GEBUCHT"
                                ' The note is built as 'Gebucht - <name> - <DAT_ANL as
                                ' dd.MM.yyyy>'. The name is ADUSER_NAME, or USER_ANL when
                                ' ADUSER_NAME is blank. For example, a blank ADUSER_NAME and
                                ' USER_ANL 'ABC' give 'Gebucht - ABC - ' followed by the creation
                                ' date.
                                If iBSStr(ugDIVERSBuchungen.Rows(iZeile).Cells("PN_GEBUCHT").Value) = "" Then
                                    ' Reset for every row, so each note holds only the current
                                    ' row's user and date.
                                    sPN_Gebucht = "Gebucht - "
                                    If iBSStr(ugDIVERSBuchungen.Rows(iZeile).Cells("ADUSER_NAME").Value).Trim <> "" Then
                                        sPN_Gebucht += iBSStr(ugDIVERSBuchungen.Rows(iZeile).Cells("ADUSER_NAME").Value).TrimEnd
                                    Else
                                        sPN_Gebucht += iBSStr(ugDIVERSBuchungen.Rows(iZeile).Cells("USER_ANL").Value).TrimEnd
                                    End If
                                    sPN_Gebucht += " - "
                                    sPN_Gebucht += iBSDate(ugDIVERSBuchungen.Rows(iZeile).Cells("DAT_ANL").Value).ToString("dd.MM.yyyy")
                                    '' Legt im DMS einen Randnotiz fest
                                    If EloSetzePN_Gebucht(iBSStr(ugDIVERSBuchungen.Rows(iZeile).Cells("TEXT2").Value), sPN_Gebucht) Then
                                        ' The grid shows exactly the text that was sent, so the
                                        ' next search lists this row as already having a note.
                                        ugDIVERSBuchungen.Rows(iZeile).Cells("PN_GEBUCHT").Value = sPN_Gebucht
                                        ''==> und hier auch
                                        ugDIVERSBuchungen.Rows(iZeile).Update()
                                    End If
                                End If

                        End Select

                    Next

                    MessageBox.Show("Funktion durchgeführt.",
                                    Me.Text,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)

                Case "OBJXDATE"
                    Me.Cursor = Cursors.WaitCursor
                    Application.DoEvents()

                    ' Only the first row with XAW ticked counts; further ticks are ignored. Its
                    ' grid row index is handed over together with the hits found by the last
                    ' search.
                    For iZeile As Integer = 0 To ugobjXDateMaskenFelder.Rows.Count - 1
                        If iBSBool(ugobjXDateMaskenFelder.Rows(iZeile).Cells("XAW").Value) Then
                            iRow = iZeile
                            Exit For
                        End If
                    Next

                    If iRow >= 0 Then
                        ' Works on whatever dtobjXDateTreffer holds; if no search was run since
                        ' the last change, the table is empty.
                        EloSetzeobjXDate(iRow, dtobjXDateTreffer)
                        dtobjXDateTreffer.Rows.Clear()  ''==> nach dem Anzeigen in den Textdateien muß ein dtobjXDateTreffer.Rows.Clear   erfolgen, sonst füllt das Programm ggf den Textlauf wiederholt ein
                        MessageBox.Show("Funktion durchgeführt.",
                                        Me.Text,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Error)
                    Else
                        ' Shown when no field is ticked; nothing is written in that case.
                        MessageBox.Show("Bitte das Feld mit dem Datum markieren.",
                                        Me.Text,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Error)
                    End If

                Case "XLS2ORDNER"

                    Dim sKontoArt As String
                    Dim lKontoNummer As Long
                    Dim sName1 As String
                    Dim sVerwendungsZweck As String

                    ' One folder request per grid row. Each row is activated first so the grid
                    ' scrolls to the row being processed.
                    For Each xROW As Infragistics.Win.UltraWinGrid.UltraGridRow In ugXLS2ORDNER.Rows
                        xROW.Activated = True
                        sKontoArt = iBSStr(xROW.Cells("KTOA").Value)
                        lKontoNummer = iBSLng(xROW.Cells("KTO").Value)
                        ' The folder name appends the account number to the name, so NAME1
                        ' 'Muster' with KTO 10001 gives 'Muster - 10001'; the purpose text is
                        ' always passed empty.
                        sName1 = iBSStr(xROW.Cells("NAME1").Value) & " - " & iBSLng(xROW.Cells("KTO").Value).ToString
                        sVerwendungsZweck = ""
                        EloPrivito_OrdnerAnlegen(sKontoArt, lKontoNummer, sName1, sVerwendungsZweck)
                    Next

                    MessageBox.Show("Funktion durchgeführt.",
                                    Me.Text,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)

            End Select


        Catch ex As Exception
            Dim myfehlermeldung As New Fehlermeldung(New StackTrace, ex, False, "")

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub utcPGM_ActiveTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs) Handles utcPGM.ActiveTabChanged
        Try
            ' Neither branch does anything, so changing tabs does not touch any table.
            Select Case utcPGM.ActiveTab.Key.ToUpper
                Case "OBJXDATE"


                Case Else


            End Select
        Catch ex As Exception
            Dim myfehlermeldung As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Dropdown of the mask combo: headers hidden, rows sorted by MASKENNAME in ascending order
    ''' (the False argument), and only the name column shown.
    ''' </summary>
    Private Sub ucboobjXDateELO_MASKID_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboobjXDateELO_MASKID.InitializeLayout

        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        ' allows to remove grid-lines 
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).HeaderVisible = False

        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        e.Layout.Bands(0).SortedColumns.Add("MASKENNAME", False)

        Dim ColumnEnumerator As Infragistics.Win.UltraWinGrid.ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator
        While ColumnEnumerator.MoveNext
            With ColumnEnumerator.Current
                Select Case .Key.ToUpper
                    Case "MASKENNAME"
                        ' Width 1 followed by an auto-resize to the visible rows makes the column
                        ' exactly as wide as the longest visible mask name.
                        .Width = 1
                        .PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows)
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case Else

                        .Hidden = True
                End Select
            End With
        End While
        Dim myiColPos As Integer = 0

        e.Layout.Bands(0).Columns("MASKENNAME").Header.VisiblePosition = myiColPos
        myiColPos += 1


    End Sub

    ''' <summary>
    ''' Reloads the field list for the selected mask id; it does nothing while KeineEvents is set.
    ''' </summary>
    Private Sub ucboobjXDateELO_MASKID_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucboobjXDateELO_MASKID.ValueChanged
        Dim iFNr As Integer = 0

        Try
            If KeineEvents Then
                Exit Sub
            End If

            ' The old fields are always removed first, so clearing the combo leaves the field grid
            ' empty.
            dtMaskenFelder.Rows.Clear()

            If ucboobjXDateELO_MASKID.Value IsNot Nothing Then
                Dim sFelder As String = EloListeMaskenFelder(iBSInt(ucboobjXDateELO_MASKID.Value))
                ' Fields come as names separated by '¿', numbered from 0 in list order. For
                ' example, 'Datum¿Nummer¿' gives Datum=0 and Nummer=1; the first blank entry ends
                ' the list, including the trailing empty part after a final separator.
                Dim Felder() As String = sFelder.Split("¿"c)
                For F As Integer = 0 To Felder.Length - 1
                    If Felder(F).Trim = "" Then
                        Exit For
                    End If
                    dtMaskenFelder.Rows.Add(Felder(F), iFNr, False)
                    iFNr += 1
                Next
            End If


        Catch ex As Exception
            Dim myfehlermeldung As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Any cell change in the field grid, above all ticking XAW, throws away earlier hits. Save
    ''' passes the currently ticked field's index with this table, so hits found for another field
    ''' must not survive.
    ''' </summary>
    Private Sub ugobjXDateMaskenFelder_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugobjXDateMaskenFelder.CellChange
        Try
            dtobjXDateTreffer.Rows.Clear()
        Catch ex As Exception
            Dim myfehlermeldung As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Field-selection grid: all columns are read-only and skipped by Tab except XAW, which is
    ''' editable, clickable and in the tab order.
    ''' </summary>
    Private Sub ugobjXDateMaskenFelder_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugobjXDateMaskenFelder.InitializeLayout
        Dim myGrid As CYLARIA.ENTW.iBS.iBSuGrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        e.Layout.UseFixedHeaders = True
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

        ' allows to remove grid-lines 
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        ' Updates must be allowed at grid level, or even the XAW column could not be edited; the
        ' per-column NoEdit below keeps the other columns read-only.
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True

        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
        ' Row selectors show the row index, starting at 0 like AttribNo.
        e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex

        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

        '' einheitliche Anpassungen der iBSuGrids
        Fibu_iBSuGrid_InitializeFarben(myGrid)
        '' merkmalbezogene Anpassungen des jeweiligen iBSuGrids

        Dim ColumnEnumerator As Infragistics.Win.UltraWinGrid.ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator
        While ColumnEnumerator.MoveNext
            With ColumnEnumerator.Current
                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                .TabStop = False

                Select Case .Key.ToLower
                    Case "xaw"
                        .Header.Caption = ""
                        .Width = 25
                        .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                        .TabStop = True
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "feldname"
                        .Header.Caption = "Feld"
                        .Width = 1
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ' The later right alignment overrides the left alignment set on the line
                        ' above for this header.
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    Case Else
                        .Hidden = True
                        .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            End With
        End While

        Dim myiColPos As Integer = 0

        ' Check box first, then the field name, which as the last column is stretched by
        ' ExtendLastColumn.
        e.Layout.Bands(0).Columns("XAW").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("FeldName").Header.VisiblePosition = myiColPos
        myiColPos += 1

        ''===> iBS - Übersetzungen
        iBSTranslateGrid(myGrid)
    End Sub

    ''' <summary>
    ''' Searches hits for the first ticked field of the selected mask, passing the mask id and the
    ''' field's grid row index. Earlier hits are cleared first, so an empty table afterwards means
    ''' the search found nothing.
    ''' </summary>
    Private Sub btnobjXDateSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnobjXDateSuchen.Click
        Dim iRow As Integer = -1

        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            dtobjXDateTreffer.Rows.Clear()

            For iZeile As Integer = 0 To ugobjXDateMaskenFelder.Rows.Count - 1
                If iBSBool(ugobjXDateMaskenFelder.Rows(iZeile).Cells("XAW").Value) Then
                    iRow = iZeile
                    Exit For
                End If
            Next

            If iRow >= 0 Then
                EloFindeTrefferobjXDate(iBSInt(ucboobjXDateELO_MASKID.Value), iRow, dtobjXDateTreffer)
                ' No rows after the search shows the 'no deviations found' message.
                If dtobjXDateTreffer.Rows.Count = 0 Then
                    '' wenn kein Treffer da ist
                    MessageBox.Show("Es wurden keine Abweichungen gefunden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                ' Without a ticked field the table stays empty and no search runs.
                MessageBox.Show("Bitte das Feld mit dem Datum markieren.",
                                Me.Text,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            Dim myfehlermeldung As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Read-only hit grid with fixed column widths (no auto-fit), showing the object id and the two
    ''' dates side by side.
    ''' </summary>
    Private Sub ugobjXDateTreffer_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugobjXDateTreffer.InitializeLayout
        Dim myGrid As CYLARIA.ENTW.iBS.iBSuGrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        e.Layout.UseFixedHeaders = True
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

        ' allows to remove grid-lines 
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True

        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

        '' einheitliche Anpassungen der iBSuGrids
        Fibu_iBSuGrid_InitializeFarben(myGrid)
        '' merkmalbezogene Anpassungen des jeweiligen iBSuGrids

        iBSuGrid_InitializeFilterRow(myGrid)

        Dim ColumnEnumerator As Infragistics.Win.UltraWinGrid.ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator
        While ColumnEnumerator.MoveNext
            With ColumnEnumerator.Current
                Select Case .Key.ToLower
                    Case "objectid"
                        .Header.Caption = "ObjectiD"
                        .Width = 60
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "objxdate"
                        .Header.Caption = "objXDate"
                        .Width = 100
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "datum"
                        .Header.Caption = "Datum"
                        .Width = 100
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case Else
                        .Hidden = True
                        .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            End With
        End While

        Dim myiColPos As Integer = 0

        ' Display order ObjectId, objXDate, Datum, whatever order the table columns have.
        e.Layout.Bands(0).Columns("ObjectId").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("objXDate").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("Datum").Header.VisiblePosition = myiColPos
        myiColPos += 1

        ''===> iBS - Übersetzungen
        iBSTranslateGrid(myGrid)
    End Sub

    ''' <summary>
    ''' Shared by the mode option set and the expiry date. Any change unbinds the result grid, so
    ''' rows loaded for one mode or date can never be saved under another; a new search is needed.
    ''' </summary>
    Private Sub uosDIVERSFelder_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uosDIVERSWas.ValueChanged, udteDIVERSVerfallsdatum.ValueChanged
        Try
            ugDIVERSBuchungen.DataSource = Nothing

            If sender Is uosDIVERSWas Then
                ' A mode change also clears the date. That raises this handler again for the date
                ' control, which only unbinds the grid once more.
                udteDIVERSVerfallsdatum.Value = Nothing
                ' The date can only be entered for mode VERFALL; for other modes it is read-only
                ' and skipped by Tab.
                If iBSStr(uosDIVERSWas.Value) = "VERFALL" Then
                    udteDIVERSVerfallsdatum.ReadOnly = False
                    udteDIVERSVerfallsdatum.TabStop = True
                Else
                    udteDIVERSVerfallsdatum.ReadOnly = True
                    udteDIVERSVerfallsdatum.TabStop = False
                End If
            End If



        Catch ex As Exception
            Dim myfehlermeldung As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Checks the inputs, loads open bookings with a document reference, adds the three attribute
    ''' columns and fills only the one for the chosen mode before binding the table. The column
    ''' visibility in ugDIVERSBuchungen_InitializeLayout follows the same mode.
    ''' </summary>
    Private Sub btnDIVERSsuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDIVERSsuchen.Click
        Dim OdbcCmd As OdbcCommand = Nothing
        Dim OdbcDtA As OdbcDataAdapter = Nothing
        Dim DIVERS As New DataTable
        Dim dVerfall As Date = Nothing
        Dim bVolltext As Boolean = False
        Dim sPNGebucht As String = ""

        Try

            ' A mode must be chosen; otherwise the search stops and focus goes back to the option
            ' set.
            If iBSStr(uosDIVERSWas.Value) = "" Then
                MessageBox.Show("Welcher Wert soll nachgetragen werden?",
                                Me.Text,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)

                uosDIVERSWas.Focus()

                Exit Sub
            End If

            If iBSStr(uosDIVERSWas.Value) = "VERFALL" Then
                ' For VERFALL the date must be set and must not lie before the date part of
                ' ZeitMarke.
                If udteDIVERSVerfallsdatum.Value Is Nothing OrElse udteDIVERSVerfallsdatum.DateTime < ZeitMarke.Date Then
                    MessageBox.Show("Verfallsdatum fehlt oder ist nicht plausibel.",
                                    Me.Text,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)

                    udteDIVERSVerfallsdatum.Focus()

                    Exit Sub
                End If
            End If

            If iBSStr(uosDIVERSWas.Value) = "VERFALL" Then
                ' A date that passes the first check but lies less than 12 years after ZeitMarke
                ' needs confirmation. For example, a date 5 years ahead asks, while one 15 years
                ' ahead does not; answering No stops the search.
                If DateAdd(DateInterval.Year, 12, ZeitMarke.Date) > udteDIVERSVerfallsdatum.DateTime Then
                    If MessageBox.Show("Das Verfallsdatum liegt weniger als 12 Jahre in der Zukunft. Ist das in Ordnung?",
                                       Me.Text,
                                       MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        udteDIVERSVerfallsdatum.Focus()

                        Exit Sub
                    End If
                End If
            End If

            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ' Unbound again before loading, so the grid never shows rows from the previous search
            ' while the query runs.
            ugDIVERSBuchungen.DataSource = Nothing

            OdbcCmd = New OdbcCommand
            OdbcCmd.Connection = cnnPGM
            ' A timeout of 0 lets the query run without a time limit.
            OdbcCmd.CommandTimeout = 0
            ' Only bookings whose TEXT2 starts with 'DMS-' and whose JOURNAL_NR_PR is null are
            ' loaded. The left joins add the address name (through FIPERS on company, account type
            ' and account) and the user's full name, so bookings without a match are still listed
            ' with empty names.
            OdbcCmd.CommandText = "SELECT FIBUCH.FIRMA, " &
                              "RTRIM(FIBUCH.SA) AS SA, " &
                              "FIBUCH.KTO, " &
                              "FIBUCH.BELEG, " &
                              "FIBUCH.DAT_BELEG, " &
                              "RTRIM(FIBUCH.TEXT2) AS TEXT2, " &
                              "FIBUCH.JOURNAL_NR, " &
                              "FIBUCH.BELKR, " &
                              "FIBUCH.USER_NR, " &
                              "FIBUCH.LFD_NR_USER, " &
                              "RTRIM(FIBUCH.USER_ANL) AS USER_ANL, " &
                              "FIBUCH.DAT_ANL, " &
                              "RTRIM(GLADRES.NAME1) AS GLADRES_NAME1, " &
                              "RTRIM(ADUSER.NAME) AS ADUSER_NAME " &
                          "FROM FIBUCH " &
                          "LEFT JOIN FIPERS " &
                             "ON FIPERS.FIRMA = FIBUCH.FIRMA " &
                            "AND FIPERS.KTOA = FIBUCH.SA " &
                            "AND FIPERS.KTO = FIBUCH.KTO " &
                          "LEFT JOIN GLADRES " &
                             "ON GLADRES.IDENT = FIPERS.IDENT_ADRESSE " &
                          "LEFT JOIN ADUSER " &
                             "ON RTRIM(ADUSER.BENUTZER) = RTRIM(FIBUCH.USER_ANL) " &
                          "WHERE FIBUCH.TEXT2 LIKE 'DMS-%' " &
                          "  AND FIBUCH.JOURNAL_NR_PR IS NULL"

            OdbcCmd.CommandType = CommandType.Text
            OdbcDtA = New OdbcDataAdapter(OdbcCmd)

            OdbcDtA.Fill(DIVERS)

            ' The attribute columns are added after Fill because they do not exist in the
            ' database; their names are the ones btnSpeichern and the grid layout look up.
            DIVERS.Columns.Add("VERFALL", GetType(Date))
            DIVERS.Columns.Add("VOLLTEXT", GetType(Boolean))
            DIVERS.Columns.Add("PN_GEBUCHT", GetType(String))

            For Each DIVERSRow As DataRow In DIVERS.Rows
                Select Case iBSStr(uosDIVERSWas.Value)
                    Case "VERFALL"
                        EloErmittleobjVDate(iBSStr(DIVERSRow("TEXT2")), dVerfall)
                        ' Comparing with Nothing means comparing with the default Date, so only a
                        ' real date is stored; otherwise VERFALL stays DBNull and counts as
                        ' missing for the save.
                        If dVerfall > Nothing Then
                            DIVERSRow("VERFALL") = dVerfall
                        End If
                        ''==> Ist im DMS ein Verfallsdatum enthalten, so wird der Wert übernommen
                    Case "VOLLTEXT"
                        EloErmittleVolltext(iBSStr(DIVERSRow("TEXT2")), bVolltext)
                        DIVERSRow("VOLLTEXT") = bVolltext
                    Case "PN-GEBUCHT"
                        '' Ermittelt, ob eine Randnotiz festgelegt ist
                        EloErmittlePN_Gebucht(iBSStr(DIVERSRow("TEXT2")), sPNGebucht)
                        ' The note is stored trimmed, so a note made only of spaces becomes empty
                        ' and counts as missing for the save.
                        DIVERSRow("PN_GEBUCHT") = sPNGebucht.Trim
                End Select
            Next

            ' Binding the table raises InitializeLayout, which reads the current mode to decide
            ' which attribute columns are shown.
            ugDIVERSBuchungen.DataSource = DIVERS

        Catch ex As Exception
            Dim myfehlermeldung As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            Me.Cursor = Cursors.Default

            ' The command and adapter are disposed, while the shared connection stays open for
            ' later searches.
            If OdbcDtA IsNot Nothing Then OdbcDtA.Dispose()
            If OdbcCmd IsNot Nothing Then OdbcCmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Layout of the booking grid, rebuilt on every binding. Cells are read-only, and rows are
    ''' sorted by company, account type, account, document date and document number.
    ''' </summary>
    Private Sub ugDIVERSBuchungen_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugDIVERSBuchungen.InitializeLayout

        ' Unbound, empty column placed last; ExtendLastColumn stretches it instead of a data
        ' column.
        e.Layout.Bands(0).Columns.Add("XREST")

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        e.Layout.UseFixedHeaders = True
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

        ' allows to remove grid-lines 
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True

        e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.ListIndex

        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        ' False makes each sort column ascending; together these give a stable order for each
        ' account's documents.
        e.Layout.Bands(0).SortedColumns.Add("FIRMA", False)
        e.Layout.Bands(0).SortedColumns.Add("SA", False)
        e.Layout.Bands(0).SortedColumns.Add("KTO", False)
        e.Layout.Bands(0).SortedColumns.Add("DAT_BELEG", False)
        e.Layout.Bands(0).SortedColumns.Add("BELEG", False)

        ' Maps True/False to 'ja'/'nein' for display in the attribute columns.
        Dim vlJN As New Infragistics.Win.ValueList
        vlJN.ValueListItems.Add(True, "ja")
        vlJN.ValueListItems.Add(False, "nein")

        Dim ColumnEnumerator As Infragistics.Win.UltraWinGrid.ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator
        While ColumnEnumerator.MoveNext
            With ColumnEnumerator.Current
                ' Every column is set read-only before its own settings, including those that fall
                ' into the Case Else branch.
                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

                Select Case .Key.ToLower
                    Case "firma"
                        .Header.Caption = "Firma"
                        .Width = 50
                        .Format = "000"
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "sa"
                        .Header.Caption = "SA"
                        .Width = 50
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.ToolTipText = "Satzart"
                    Case "kto"
                        .Header.Caption = "Konto"
                        .Width = 80
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    Case "gladres_name1"
                        .Header.Caption = "Name"
                        .Width = 120
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "beleg"
                        .Header.Caption = "Beleg-Nr."
                        .Width = 80
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    Case "dat_beleg"
                        .Header.Caption = "Beleg-Dat."
                        .Width = 80
                        .Format = "dd.MM.yyyy"
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "text2"
                        .Header.Caption = "Zuordnung ELO"
                        .Width = 120
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "journal_nr"
                        .Hidden = True
                        .Header.Caption = "JNr."
                        .Width = 40
                        .Format = "0000"
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "belkr"
                        .Hidden = True
                        .Header.Caption = "BK"
                        .Width = 40
                        .Format = "00"
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "user_nr"
                        .Hidden = True
                        .Header.Caption = "UNr."
                        .Width = 40
                        .Format = "00"
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "lfd_nr_user"
                        .Hidden = True
                        .Header.Caption = "LNr."
                        .Width = 40
                        .Format = "0000"
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "verfall"
                        ' Each attribute column and its helper columns are visible only for the
                        ' matching mode, read from the option set while the layout is being built.
                        If iBSStr(uosDIVERSWas.Value) <> "VERFALL" Then
                            .Hidden = True
                        End If
                        .Header.Caption = "Verfalls-Dat."
                        .Width = 80
                        .Format = "dd.MM.yyyy"
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "volltext"
                        If iBSStr(uosDIVERSWas.Value) <> "VOLLTEXT" Then
                            .Hidden = True
                        End If
                        .Header.Caption = "inVolltext"
                        .Width = 80
                        .ValueList = vlJN
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "user_anl"
                        If iBSStr(uosDIVERSWas.Value) <> "PN-GEBUCHT" Then
                            .Hidden = True
                        End If
                        .Header.Caption = "angelegt von"
                        .Width = 80
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "aduser_name"
                        If iBSStr(uosDIVERSWas.Value) <> "PN-GEBUCHT" Then
                            .Hidden = True
                        End If
                        .Header.Caption = "angelegt von"
                        .Width = 150
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "dat_anl"
                        If iBSStr(uosDIVERSWas.Value) <> "PN-GEBUCHT" Then
                            .Hidden = True
                        End If
                        .Header.Caption = "am"
                        .Width = 80
                        .Format = "dd.MM.yyyy"
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "pn_gebucht"
                        If iBSStr(uosDIVERSWas.Value) <> "PN-GEBUCHT" Then
                            .Hidden = True
                        End If
                        .Header.Caption = "Randnotiz 'Gebucht ...'"
                        .Width = 150
                        .ValueList = vlJN
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "xrest"
                        .Header.Caption = ""
                        .Width = 1
                        .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case Else
                        .Hidden = True
                        .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            End With
        End While

        Dim myiColPos As Integer = 0

        ' Explicit display order for all columns, hidden ones included, with XREST last so that it
        ' takes the width stretch.
        e.Layout.Bands(0).Columns("FIRMA").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("SA").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("KTO").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("GLADRES_NAME1").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("BELEG").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("DAT_BELEG").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("TEXT2").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("JOURNAL_NR").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("BELKR").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("USER_NR").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("LFD_NR_USER").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("VERFALL").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("VOLLTEXT").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("USER_ANL").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("ADUSER_NAME").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("DAT_ANL").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("PN_GEBUCHT").Header.VisiblePosition = myiColPos
        myiColPos += 1
        e.Layout.Bands(0).Columns("XREST").Header.VisiblePosition = myiColPos
        myiColPos += 1
    End Sub
End Class
