' Lets the user pick export options from the OPTIONEN context menu and builds the bidder list
' shown in the DRANZ grid. B_BILI and tsm_BILI open the KABSP111 dialog and read the chosen value
' from the shared DollarStatus field. They then check KABGOZ for an existing trade assignment and
' only call L_ZUORDNEN_BI when none is found. L_BILI reads the project's bidders from KABBIE for
' the current trade into dtBIL and binds it to DRANZ. It then exports the grid to Excel, PDF or
' both, either under TMPDIR or, when a Bauakte argument is given, as a time-stamped file in
' BAUAKTE_PROJEKT.
Imports System.Data.Odbc
Imports GL
Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '
    '
    '
    '
    '
    '
    '
    ' Funktionen für das Kontextmenu OPTIONEN (DRANZ_ART=EXPORT) von KABBIE
    '
    Private Sub tsm_EXART_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_PDF.Click
        '
        tsm_OPTIONEN.ShowDropDown()
        ' Reopens the OPTIONEN menu and then its EXART submenu, in that order, so the user still
        ' sees the export choices after clicking the PDF item.
        tsm_EXART.ShowDropDown()
        '
    End Sub
    ' Funktionen für das Kontextmenu OPTIONEN (DRANZ_ART=BILANZ) von KABBIE
    ' [Bildung der Selektionsstrings für die Anzeige von KABBIE]
    '
    Private Sub B_BILI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_BILI.Click
        ' The button has no logic of its own; it runs the same handler as the tsm_BILI menu item.
        tsm_BILI.PerformClick()
    End Sub
    '
    Private Sub tsm_BILI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BILI.Click
        '
        Cursor.Current = Cursors.WaitCursor
        ' DollarStatus is reset before the dialog opens, so if the dialog closes without setting a
        ' value the check after it sees 0 and the method returns without doing anything.
        DollarStatus = 0
        '
        Try
            '
            Dim FORMM As New Form : FORMM = KABSP111
            ' Keeps its own copy of the dialog result because the ASK call further down sets
            ' DollarStatus back to 0 and would otherwise lose the chosen value.
            Dim DollarStatus_M As Integer
            '
            Try
                '
                Me.Enabled = False
                FORMM.AutoScroll = True
                FORMM.ShowInTaskbar = False
                FORMM.ShowDialog() : FORMM.Dispose()
                '
            Catch ex As Exception
                '
                Dim STP As New StackTrace : Dim FM As New Fehlermeldung(STP, ex, False, "")
                '
                Exit Sub
                '
            Finally
                '
                '
                Me.Enabled = True
                '
            End Try
            '
            If DollarStatus = 0 Then Exit Sub
            ' From here on only the saved copy is used, both as the SUB filter of the query and as
            ' the argument to L_ZUORDNEN_BI.
            DollarStatus_M = DollarStatus
            '
            Dim cmdk As OdbcCommand = New OdbcCommand
            cmdk.Parameters.Clear()
            '
            Try
                '
                cmdk.Connection = cnnPGMKAIBS
                ' ODBC binds "?" placeholders by position, not by name, so the four Parameters.Add
                ' calls below must stay in the same order as FIRMA, PROJEKT, GEWERK and SUB in the
                ' SQL text.
                cmdk.CommandText = _
                  "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB = ?"
                cmdk.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdk.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdk.Parameters.Add("GEWERK", OdbcType.Char).Value = GEWERK_NR
                cmdk.Parameters.Add("SUB", OdbcType.Int).Value = DollarStatus_M
                cmdk.CommandType = CommandType.Text
                daKABGOZ.SelectCommand = cmdk
                '
                dtKABGOZ.Clear() : dtKABGOZ = New DataTable
                '
                daKABGOZ.Fill(dtKABGOZ)
                ' Any matching row means the chosen value already has an assignment for this
                ' company, project and trade. The user is told so, and the method returns before
                ' L_ZUORDNEN_BI can add a second one.
                If dtKABGOZ.Rows.Count > 0 Then
                    '
                    ASKText = ""
                    ' The ASK texts follow one pattern: message in T0, empty T1–T5, the button
                    ' captions in B0–B5 with unused ones empty, and a one-letter code in BI.
                    ' DollarStatus is then set to 0 before ASK is called.
                    PutItemID(ASKText, "T0", "Für den gewählten Bieter existiert schon eine Gewerkezuordnung!")
                    '
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    '
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    '
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                    '
                    Exit Sub
                    '
                End If
                '
            Catch ex As Exception
                '
                Dim STP As New StackTrace : Dim FM As New Fehlermeldung(STP, ex, False, "")
                '
                Exit Sub
                '
            Finally
                '
                cmdk.Dispose()
                '
            End Try
            '
            Call L_ZUORDNEN_BI(DollarStatus_M)
            '
        Catch ex As Exception
            ' The outer handler catches errors from the L_ZUORDNEN_BI call and anything else not
            ' caught by the inner Try blocks.
            Dim STP As New StackTrace : Dim FM As New Fehlermeldung(STP, ex, False, "")
        End Try
        '
    End Sub
    '
    Private Sub L_BILI(ByVal _ba As String)
        '
        DRANZ_ART = "BIL"
        ' Without a trade number the KABBIE query cannot be filtered, so the method stops with a
        ' warning before touching the database or the grid.
        If GEWERK_NR = "" Then
            '
            ASKText = ""
            PutItemID(ASKText, "T0", "Es ist kein Gewerk eingestellt!")
            '
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            '
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            '
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            '
            Exit Sub
            '
        End If
        '
        Dim cmdk As OdbcCommand = New OdbcCommand
        '
        Try
            '
            cmdk.Connection = cnnPGMKAIBS
            ' Sorting by BIETER fixes the row order of dtBIL, and with it the order of the grid
            ' and of the exported files.
            cmdk.CommandText = _
              "SELECT * FROM KABBIE WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ? ORDER BY BIETER"
            cmdk.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdk.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdk.Parameters.Add("NUMMER", OdbcType.Char).Value = GEWERK_NR
            cmdk.CommandType = CommandType.Text
            daKABBIE.SelectCommand = cmdk
            '
            dtKABBIE = New DataTable
            '
            daKABBIE.Fill(dtKABBIE)
            ' With no bidders the method returns here, so DRANZ keeps whatever it showed before
            ' and no file is written.
            If dtKABBIE.Rows.Count = 0 Then
                '
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Bieter im Projekt vorhanden!")
                '
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                '
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                '
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                '
                Exit Sub
                '
            End If
            '
            Call L_PB_ANZ("EIN", dtKABBIE.Rows.Count)
            '
            dtBIL.Clear() : dtBIL.Columns.Clear()
            ' Columns are cleared and added again on every call, so repeated runs do not stack
            ' duplicate columns. The column order here (EIN before AUS) must match the argument
            ' order of dtBIL.Rows.Add below.
            dtBIL.Columns.Add("BEZ", GetType(String))
            dtBIL.Columns.Add("TEL", GetType(String))
            dtBIL.Columns.Add("MAI", GetType(String))
            dtBIL.Columns.Add("EIN", GetType(String))
            dtBIL.Columns.Add("AUS", GetType(String))
            dtBIL.Columns.Add("TEX", GetType(String))
            '
            Dim _bez As String = ""
            ' These three are declared outside the loop and passed to L_LESE_AD with each bidder
            ' number; the values they hold after that call go into the row.
            Dim _tel As String = ""
            Dim _mai As String = ""
            '
            Dim _text As String = ""
            Dim _aus As String = ""
            Dim _ein As String = ""
            '
            For I As Integer = 0 To dtKABBIE.Rows.Count - 1
                '
                UPB.PerformStep()
                '
                Call L_LESE_AD(iBSInt(dtKABBIE.Rows(I).Item("BIETER")), _bez, _tel, _mai)
                ' Dates come back from iBSDate and are stored as strings, because every column of
                ' dtBIL is typed String.
                _text = iBSStr(dtKABBIE.Rows(I).Item("TEXT")).Trim
                _aus = iBSDate(dtKABBIE.Rows(I).Item("AUSGANG"))
                _ein = iBSDate(dtKABBIE.Rows(I).Item("EINGANG"))
                '
                dtBIL.Rows.Add(_bez, _tel, _mai, _ein, _aus, _text)
                '
            Next I
            '
        Catch ex As Exception
            '
            Dim STP As New StackTrace : Dim FM As New Fehlermeldung(STP, ex, False, "")
            '
        Finally
            '
            '
            cmdk.Dispose()
            '
        End Try
        ' Formatierung der Anzeigetabelle
        '
        DRANZ.DataSource = dtBIL
        ' With tsm_SW checked, every cell is forced to black on white, so the export (which works
        ' from DRANZ) comes out without the grid's colours.
        If tsm_SW.Checked Then
            '
            For Each _row In DRANZ.Rows
                '
                For Each _cell In _row.Cells
                    '
                    _cell.Appearance.ForeColor = Color.Black
                    _cell.Appearance.BackColor = Color.White
                    '
                Next
                '
            Next
            '
        End If
        ' UPB
        Call L_PB_ANZ("AUS", 0)
        '
        If TMPDIR = "" Then
            '
            ASKText = ""
            ' This check runs after the grid is filled, so the user still sees the list even
            ' though no export file can be written.
            PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis existiert nicht!")
            '
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            '
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            '
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            '
            Exit Sub
            '
        End If
        ' Kürzel bestimmen
        Dim _tmpdateiname As String = TMPDIR & AppVar.BENUTZER
        '
        Dim _xls_datei As String = ""
        ' Without a Bauakte argument, the export goes to TMPDIR followed directly by the user
        ' name, with only the extension added later. Each run therefore overwrites the same file.
        Dim _pdf_datei As String = ""
        '
        If _ba = "" Then
            '
        Else
            '
            Call Me.iBS_SetStatusText("Erzeugen Eintrag in Bauakte aktiv...")
            ' Refresh forces the status text to paint before the slower export steps block the UI
            ' thread.
            Refresh()
            '
            Dim _index As Integer = 0
            '
            Dim _month As String = Now.Month
            ' Single-digit parts get a leading zero: month 7 has length 1 and becomes "07", while
            ' minute 15 stays "15". This keeps every name the same length and lets the names sort
            ' by time.
            _index = _month.Length : If _index = 1 Then _month = 0 & _month
            Dim _day As String = Now.Day
            _index = _day.Length : If _index = 1 Then _day = 0 & _day
            Dim _hour As String = Now.Hour
            _index = _hour.Length : If _index = 1 Then _hour = 0 & _hour
            Dim _minute As String = Now.Minute
            _index = _minute.Length : If _index = 1 Then _minute = 0 & _minute
            Dim _tmp As String = Now.Year & "_" & _
                                 _month & "_" & _
                                 _day & "__" & _
                                 _hour & "_" & _
                                 _minute
            ' The Bauakte name is year_month_day__hour_minute_Bieterliste__[user]. Two exports by
            ' the same user within the same minute get the same name, and the delete step below
            ' replaces the earlier file.
            _tmpdateiname = BAUAKTE_PROJEKT & "\" & _tmp & "_Bieterliste__" & "[" & AppVar.BENUTZER & "]"
            ' The project's Bauakte folder is created on first use so that the exporters can write
            ' into it.
            If System.IO.Directory.Exists(BAUAKTE_PROJEKT) Then
            Else
                System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
            End If
            '
        End If
        '
        If Not tsm_EXART_EXCEL.Checked And Not tsm_EXART_PDF.Checked Then tsm_EXART_EXCEL.Checked = True
        '
        If tsm_EXART_EXCEL.Checked Then
            '
            _xls_datei = _tmpdateiname & ".xls"
            '
            'TMPDATEI LÖSCHEN
            Try
                ' An existing file is deleted first. If the delete fails (for example, the file is
                ' open), the user is told, but the method still goes on to the export attempt.
                If System.IO.File.Exists(_xls_datei) Then
                    System.IO.File.Delete(_xls_datei)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & _xls_datei & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
                '
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                '
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                '
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            End Try
            '
            Try
                ' The status text shows the target path while the export runs.
                Call Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & _xls_datei & "]")
                Refresh()
                '
                UltraGridExcelExporter.Export(DRANZ, _xls_datei)
                System.Diagnostics.Process.Start("excel.exe", """" & _xls_datei & """")
                '
            Catch ex As Exception
                Dim STP As New StackTrace : Dim FM As New Fehlermeldung(STP, ex, False, "")
                ' Leaving here also skips a PDF export, if one was selected, and the status text
                ' and cursor resets at the end of the method.
                Exit Sub
            End Try
            '
        End If
        '
        If tsm_EXART_PDF.Checked Then
            '
            _pdf_datei = _tmpdateiname & ".pdf"
            '
            'TMPDATEI LÖSCHEN
            Try
                ' Same delete-before-write step as for the Excel file, with the same message and
                ' the same continuation on failure.
                If System.IO.File.Exists(_pdf_datei) Then
                    System.IO.File.Delete(_pdf_datei)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & _pdf_datei & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
                '
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                '
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                '
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            End Try
            '
            nichts_machen = True
            ' nichts_machen is set True for the duration of the PDF export and reset to False at
            ' the end of this block on the normal path.
            Call Me.iBS_SetStatusText("Export-->PDF aktiv...[-->" & _pdf_datei & "]")
            Refresh()
            '
            Dim _Report As New Infragistics.Documents.Reports.Report.Report
            '
            Dim _section As Infragistics.Documents.Reports.Report.Section.ISection = _Report.AddSection
            ' The page orientation follows the tsm_QUER menu check: landscape when checked,
            ' portrait otherwise.
            If tsm_QUER.Checked Then
                _section.PageOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                _section.PageOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If
            '
            With _section.PageNumbering
                ' "[Page #]" and "[TotalPages]" are filled in by the Infragistics report for each
                ' page. This line runs outside any Try, so PGANZ needs an active row, or the error
                ' goes back to the caller.
                .Template = "Bieterliste - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & A_PROJEKT.Value & " - " & iBSStr(PGANZ.ActiveRow.Cells("PNR").Value).Trim & " " & iBSStr(PGANZ.ActiveRow.Cells("BEZ").Value).Trim
                ' Numbering starts at 1 and appears on the first page as well, at the bottom left
                ' of each page.
                .SkipFirst = False
                .Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
                .Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
                .First = 1
            End With
            '
            UltraGridDocumentExporter.Export(DRANZ, _section)
            '
            Try
                ' After a successful Publish the file is handed to PDF_Anzeige. Any error from
                ' either call goes to the fallback below, which tries to open the file directly in
                ' AcroRd32.exe.
                _Report.Publish(_pdf_datei, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                Call PDF_Anzeige("A", _pdf_datei)
                If WORD_Aufruf Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                    '
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    '
                    PutItemID(ASKText, "B0", "Nein")
                    PutItemID(ASKText, "B1", "Ja")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    '
                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0
                    ASK()
                    ' Only a DollarStatus of 2 after ASK, with "Nein" in B0 and "Ja" in B1, leads
                    ' to Word being started.
                    If DollarStatus = 2 Then
                        Try
                            ' _pdf_datei was built with ".pdf" appended, so the Else branch is the
                            ' one taken here; the first branch only adds the extension when it is
                            ' missing.
                            If _pdf_datei.ToLower.IndexOf(".pdf") < 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & _pdf_datei & ".pdf" & """")
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & _pdf_datei & """")
                            End If
                        Catch ex As Exception
                            Dim STP As New StackTrace : Dim FM As New Fehlermeldung(STP, ex, False, "")
                        End Try
                    End If
                End If
            Catch ex As Exception
                Try
                    ' Fallback path: the file is opened with AcroRd32.exe, and the same optional
                    ' Word question follows.
                    System.Diagnostics.Process.Start("AcroRd32.exe", """" & _pdf_datei & """")
                    If WORD_Aufruf Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                        '
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        '
                        PutItemID(ASKText, "B0", "Nein")
                        PutItemID(ASKText, "B1", "Ja")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        '
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 2 Then
                            Try
                                If _pdf_datei.ToLower.IndexOf(".pdf") < 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & _pdf_datei & ".pdf" & """")
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & _pdf_datei & """")
                                End If
                            Catch ex1 As Exception
                                Dim STP As New StackTrace : Dim FM As New Fehlermeldung(STP, ex1, False, "")
                            End Try
                        End If
                    End If
                Catch ex1 As Exception
                    '
                    ASKText = ""
                    ' Reached only when both the normal display and the fallback viewer start
                    ' fail. The message includes the configured PDFVIEWER so the user can check
                    ' the setting.
                    PutItemID(ASKText, "T0", "Die Datei '" & _pdf_datei & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
                    '
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    '
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    '
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    '
                    Exit Sub
                    '
                End Try
            End Try
            '
            nichts_machen = False
            '
        End If
        '
        Call Me.iBS_SetStatusText("")
        ' The status line is cleared and the cursor reset only on paths that reach the end of the
        ' method; the earlier Exit Sub branches leave them as they were.
        Me.Refresh()
        '
        Cursor.Current = Cursors.Arrow
        '
    End Sub

End Class
