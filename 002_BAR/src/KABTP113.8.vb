' Exports the OZANZ grid to Excel and/or PDF and handles several menu items of this form: the info
' window, cycling the font size of KURZ and LANG, opening other forms, and the sound test. The
' checked state of the menu items tsm_SW, tsm_EXART_EXCEL, tsm_EXART_PDF and tsm_QUER decides what
' L_EXCEL does. For PDF and black/white output the live grid is changed in place, so L_EXCEL ends
' by calling L_OZ_LIST to reload it. Every message to the user is built in BAR_Global.ASKText and
' shown by calling ASK(). Several click handlers reopen the options drop-down so the menu stays
' open after a choice.
#Region "Imports"

Imports GLM = iBSGLModule.iBSGL.MATHE
Imports GLKO = iBSGLModule.iBSGL.KOMMUNIKATION
Imports GLT = iBSGLModule.iBSGL.TEXT
Imports GL1 = iBSGLModule.iBSGL.LOGIN
Imports GLZFD = Aloaha_ZUGFeRD
Imports ORA = System.Data.Odbc

#End Region

#Region "KABTP113"

Partial Public Class KABTP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Globale Variablen"

#End Region

#Region "Globale Deklatrationen"

#End Region

#Region "Listentemplate List & Label"
    ''' <summary>
    ''' A non-empty _ba switches the output from TMPDIR plus the user name to a time-stamped name in
    ''' the BAUAKTE_PROJEKT folder. If both the Excel and the PDF menu items are checked, both
    ''' exports run in one call. They share the base name in _EXCEL_NAME and differ only in
    ''' extension.
    ''' </summary>
    Private Sub L_EXCEL(ByVal _ba As String)
        'Listenausgabe über EXCEL bzw. PDF_Datei oder Listengenerator aufrufen
        Dim _Verzeichnis As String = BAR_Global.TMPDIR
        ' Only an empty TMPDIR setting stops the export here; a non-empty path is used as given,
        ' without testing it on disk.
        If _Verzeichnis = "" Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Das 'TMP' Verzeichnis '" + BAR_Global.TMPDIR + "' existiert nicht!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            ASK()
            Exit Sub
        End If
        ' TMPDIR and the user name are joined with no separator, so TMPDIR needs a trailing
        ' backslash for the file to land inside it; e.g. "C:\TMP\" + "USER1" gives "C:\TMP\USER1".
        Dim _EXCEL_NAME As String = _Verzeichnis + AppVar.BENUTZER
        Dim _EXCEL_DATEI As String = ""
        Dim _PDF_NAME As String = ""
        If _ba <> "" Then
            Me.iBS_SetStatusText("Erzeugen Eintrag in Bauakte aktiv...")
            Me.Refresh()
            Dim i As Integer = 0

            ' Month, Day, Hour and Minute are converted to String by assignment and padded with a
            ' leading zero when they are one character long. For example, month 3, day 5, hour 9
            ' and minute 7 give the stamp "YYYY_03_05__09_07".
            Dim _Datum As String = System.DateTime.Now.Month
            i = _Datum.Length
            If i = 1 Then _Datum = "0" + _Datum
            Dim _Datum_Tag As String = System.DateTime.Now.Day
            i = _Datum_Tag.Length
            If i = 1 Then _Datum_Tag = "0" + _Datum_Tag
            Dim _Datum_Stunde As String = System.DateTime.Now.Hour
            i = _Datum_Stunde.Length
            If i = 1 Then _Datum_Stunde = "0" + _Datum_Stunde
            Dim _Datum_Minute As String = System.DateTime.Now.Minute
            i = _Datum_Minute.Length
            If i = 1 Then _Datum_Minute = "0" + _Datum_Minute
            Dim _Datum_COMBI As String = System.DateTime.Now.Year.ToString + "_" + _Datum + "_" + _Datum_Tag + "__" + _Datum_Stunde + "_" + _Datum_Minute
            ' The name has no extension yet; ".xls" or ".pdf" is added per export below. The stamp
            ' only goes down to the minute, so two exports in the same minute get the same name,
            ' and the delete step below removes the earlier file.
            _EXCEL_NAME = BAUAKTE_PROJEKT + "\" + _Datum_COMBI + "_Schnellkalkulation" + "_[" + AppVar.BENUTZER + "]"

            ' The folder is created only in the project branch; the TMPDIR path is never created
            ' here.
            If System.IO.Directory.Exists(BAUAKTE_PROJEKT) = False Then System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        '****************************************************************************************************************************
        ''Ohne Wartetexte & Submeldungen die zu Excel  bzw. zu einem PDF exportiert werden, sollen
        '****************************************************************************************************************************
        If tsm_SW.Checked = True Then
            ' nichts_machen stays True only while the cells are being recoloured and is set back
            ' to False straight after the loop.
            nichts_machen = True
            For Each _OZ_zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                For Each _Celle In _OZ_zeile.Cells
                    With _Celle
                        ' This recolours the live grid cells, not a copy, so the screen also turns
                        ' black on white. The colours come back only through the L_OZ_LIST call at
                        ' the end of this method.
                        _Celle.Appearance.ForeColor = Drawing.Color.Black
                        _Celle.Appearance.BackColor = Drawing.Color.White
                    End With
                Next
            Next
            nichts_machen = False
        End If
        '****************************************************************************************************************************
        '**********************************************EXPORT_======================================================================
        '****************************************************************************************************************************
        ''In EXCEL exportieren
        If tsm_EXART_EXCEL.Checked = True Then
            ' The old file is deleted first. If that fails, for example because it is open in
            ' Excel, the message is shown but the method still goes on to the export below.
            _EXCEL_DATEI = _EXCEL_NAME + ".xls"
            Try
                If System.IO.File.Exists(_EXCEL_DATEI) = True Then
                    System.IO.File.Delete(_EXCEL_DATEI)
                End If
            Catch ex As Exception
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die Datei '" + _EXCEL_DATEI + "'kann nicht geöffnet werden!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                ASK()
            End Try
            Try
                Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" + _EXCEL_DATEI + "]")
                Me.Refresh()
                ' The grid is exported as it looks now, including the black-on-white colours when
                ' tsm_SW is checked. Excel then gets the path wrapped in double quotes (Chr(34))
                ' so paths with spaces reach it as one argument.
                UltraGridExcelExporter.Export(OZANZ, _EXCEL_DATEI)
                'excel starten
                System.Diagnostics.Process.Start("excel.exe", Chr(34) + _EXCEL_DATEI + Chr(34))
            Catch ex As Exception
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die Datei '" + _EXCEL_DATEI + "'kann nicht geöffnet werden!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                ASK()
            End Try
        End If
        '****************************************************************************************************************************
        ''Nur Kurztext im Langtext verfügbar machen zum exportieren nach PDF
        '****************************************************************************************************************************

        If tsm_EXART_PDF.Checked = True Then
            nichts_machen = True
            ' This step rewrites cell values in the grid itself: line breaks in KURZ become
            ' spaces, LTEX is emptied and KURZ is cut to 40 characters. They are reloaded at the
            ' end.
            For Each _OZ_zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                ' The line-break replacement runs outside the Try. Only the length check and the
                ' cut are guarded, so a row whose KURZ fails there keeps its text and the loop
                ' continues.
                _OZ_zeile.Cells("KURZ").Value = _OZ_zeile.Cells("KURZ").Value.replace(vbCrLf, " ")
                _OZ_zeile.Cells("LTEX").Value = ""
                Try
                    ' For example, a 55-character KURZ keeps characters 0–39; a text of exactly 40
                    ' characters is left unchanged.
                    If _OZ_zeile.Cells("KURZ").Value.Length > 40 Then
                        _OZ_zeile.Cells("KURZ").Value = _OZ_zeile.Cells("KURZ").Value.Substring(0, 40)
                    End If
                Catch ex As Exception

                End Try
            Next
            nichts_machen = False

        End If
        ''In PDF exportieren
        If tsm_EXART_PDF.Checked = True Then
            _PDF_NAME = _EXCEL_NAME + ".pdf"
            Try
                'File löschen
                If System.IO.File.Exists(_PDF_NAME) = True Then
                    System.IO.File.Delete(_PDF_NAME)
                End If
            Catch ex As Exception
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die Datei '" + _PDF_NAME + "'kann nicht geöffnet werden!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                ASK()
            End Try

            Me.iBS_SetStatusText("Export-->PDF aktiv...[-->" + _PDF_NAME + "]")
            Me.Refresh()
            ' One report with a single section holds the whole grid. Nothing is written to disk
            ' until Publish is called below.
            Dim _Report As Infragistics.Documents.Reports.Report.Report = New Infragistics.Documents.Reports.Report.Report
            Dim _Section As Infragistics.Documents.Reports.Report.Section.ISection = _Report.AddSection
            Dim _PageNumbering As Infragistics.Documents.Reports.Report.Section.PageNumbering = _Section.PageNumbering
            ' [Page #] and [TotalPages] are placeholders filled in per page. The rest of the
            ' header is the form caption, today's date and the value of A_PROJEKT.
            _PageNumbering.Template = Me.Text & " - Seite [Page #] von [TotalPages] - " & System.DateTime.Today & " - " & A_PROJEKT.Value
            ' With SkipFirst False and First = 1, every page carries the header and numbering
            ' starts at 1.
            _PageNumbering.SkipFirst = False
            _PageNumbering.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Top
            _PageNumbering.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            _PageNumbering.First = 1
            ' The paper is always A4; only the orientation follows the tsm_QUER menu item.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' The grid's current values go into the section here, so the cell changes made above
            ' must already be done.
            UltraGridDocumentExporter.Export(Me.OZANZ, _Section)
            Try
                ' If Publish or PDF_Anzeige throws, control passes to the outer Catch, which tries
                ' to open the same path with AcroRd32.exe.
                _Report.Publish(_PDF_NAME, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                PDF_Anzeige("A", _PDF_NAME)
                ' BAR_Global.WORD_Aufruf controls whether the user is offered to continue in Word;
                ' the same question appears in the fallback path below.
                If BAR_Global.WORD_Aufruf = True Then

                    BAR_Global.ASKText = ""
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "Nein")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "Ja")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
                    BAR_Global.DollarStatus = 0
                    ASK()
                    ' Word is started only when DollarStatus is 2 after ASK. The dialog offers B0
                    ' "Nein" and B1 "Ja".
                    If BAR_Global.DollarStatus = 2 Then
                        Try
                            ' _PDF_NAME is built with ".pdf" above, so the first branch is the one
                            ' taken here. The second branch appends the extension to a name that
                            ' lacks it.
                            If _PDF_NAME.ToLower.IndexOf(".pdf") >= 0 Then
                                Process.Start("WINWORD.EXE", Chr(34) + _PDF_NAME + Chr(34))
                            Else
                                Process.Start("WINWORD.EXE", Chr(34) + _PDF_NAME + ".pdf" + Chr(34))
                            End If
                        Catch ex As Exception
                            ' A failure to start Word is handed to GL.Fehlermeldung with the
                            ' current stack trace, and the method then carries on to the grid
                            ' reload.
                            Dim _st As New System.Diagnostics.StackTrace
                            Dim _F As New GL.Fehlermeldung(_st, ex, False, "")
                        End Try
                    End If
                End If
            Catch ex As Exception
                Try
                    ' This fallback path runs after any failure in Publish or PDF_Anzeige. It
                    ' opens the file in AcroRd32.exe and then repeats the Word question.
                    Process.Start("AcroRd32.exe", Chr(34) + _PDF_NAME + Chr(34))
                    If BAR_Global.WORD_Aufruf = True Then

                        BAR_Global.ASKText = ""
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "Nein")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "Ja")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
                        BAR_Global.DollarStatus = 0
                        ASK()
                        If BAR_Global.DollarStatus = 2 Then
                            Try
                                If _PDF_NAME.ToLower.IndexOf(".pdf") >= 0 Then
                                    Process.Start("WINWORD.EXE", Chr(34) + _PDF_NAME + Chr(34))
                                Else
                                    Process.Start("WINWORD.EXE", Chr(34) + _PDF_NAME + ".pdf" + Chr(34))
                                End If
                            Catch ex1 As Exception
                                Dim _st As New System.Diagnostics.StackTrace
                                Dim _F As New GL.Fehlermeldung(_st, ex1, False, "")
                            End Try
                        End If
                    End If

                Catch ex1 As Exception
                    BAR_Global.ASKText = ""
                    ' This message is reached only when starting AcroRd32.exe itself throws. Its
                    ' text includes the configured BAR_Global.PDFVIEWER value.
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die Datei '" + _PDF_NAME + "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" + vbCrLf + BAR_Global.PDFVIEWER + vbCrLf + "eingestellt!")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                    BAR_Global.DollarStatus = 0
                    ASK()
                End Try
            End Try
        End If
        '****************************************************************************************************************************
        ''Zum Schluss wieder die Wartezeilen Submeldungen einschalten
        '****************************************************************************************************************************
        If tsm_SW.Checked = True OrElse tsm_EXART_PDF.Checked = True Then
            L_OZ_LIST()
        End If
    End Sub


#End Region
#Region "Findung vorhandene Dateien & Laden in Liste zum Selektieren"


#End Region

#Region "Info"
    ''' <summary>
    ''' Reads the shared settings row for PROGRAMM "GLOBAL" and BENUTZER "ALLE" from KAVOR. It sets
    ''' BAR_Global.PROGRAMM_INFO from that row and then opens the ANZINFO window.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim _CMD As New Odbc.OdbcCommand
        With _CMD
            .Parameters.Clear()
        End With
        ' The Using block disposes the command on every exit, including the Exit Sub calls inside
        ' it.
        Using _CMD
            Try
                With _CMD
                    .Connection = cnnPGMKAIBS
                    ' ODBC binds the ? placeholders by position, so the two Parameters.Add calls
                    ' must stay in the order PROGRAMM, BENUTZER.
                    .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                    .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                    .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
                    .CommandType = CommandType.Text
                End With
                ' daKAVOR and dtKAVOR are fields of the form. Their select command is replaced and
                ' the table is cleared here, so afterwards dtKAVOR holds only the GLOBAL/ALLE
                ' rows.
                daKAVOR.SelectCommand = _CMD
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim _VOR As String = ""
                ' With no settings row, a warning (BI "W") is shown and the info window is not
                ' opened.
                If dtKAVOR.Rows.Count = 0 Then
                    BAR_Global.ASKText = ""
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
                    BAR_Global.DollarStatus = 0
                    ASK()
                    Exit Sub
                Else
                    ' Only the first matching row is used. DRVOR is assigned straight to a String,
                    ' so a DBNull there throws into the Catch below, which reports the error and
                    ' leaves the method.
                    _VOR = dtKAVOR.Rows(0).Item("DRVOR")
                    ' The INFO folder comes from the item-ID text in DRVOR, and "\210
                    ' Schnellkalkulation" is appended to it. Any exception in this block is
                    ' reported, and ANZINFO is not opened.
                    BAR_Global.PROGRAMM_INFO = GL.GLModule.iBSStr(GL.UFModule.GetItemID(_VOR, "INFO")).Trim + "\210 Schnellkalkulation"
                End If


            Catch ex As Exception
                Dim _st As New System.Diagnostics.StackTrace
                Dim _F As New GL.Fehlermeldung(_st, ex, False, "")
                Exit Sub
            End Try
        End Using
        ' BAR_Global.PROGRAMM_INFO is set before this window is created. Showing it non-modally as
        ' an owned form keeps it above this form and lets it close with it, and it takes over this
        ' form's caption.
        Dim _ANZ As New ANZINFO
        AddOwnedForm(_ANZ)
        _ANZ.ShowInTaskbar = True
        _ANZ.Text = Me.Text
        Try
            _ANZ.Show()
            _ANZ.Activate()
        Catch ex As Exception
            Dim _st As New System.Diagnostics.StackTrace
            Dim _F As New GL.Fehlermeldung(_st, ex, False, "")
            Exit Sub
        Finally
        End Try
    End Sub

#End Region
#Region "Fontumschalter 10, 12, 10"
    ''' <summary>
    ''' Each click applies the size named on the button and then shows the next size, cycling 10 →
    ''' 12 → 8 → 10. For example, a caption of "Font 12" sets both boxes to 12 and changes the
    ''' caption to "Font 8". Any caption other than "Font 10" or "Font 12" falls into the Else
    ''' branch and applies size 8.
    ''' </summary>
    Private Sub B_FONT_Click(sender As Object, e As EventArgs) Handles B_FONT.Click
        ''Fonts Kurz & Langtext größer oder kleiner machen
        'Standard ist Font 10
        'Dann Font 12 so weiter
        'Dann Font 8 zur Kontrolle 
        '----------------------
        'dann wieder 10
        If B_FONT.Text = "Font 10" Then
            KURZ.Font = New Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Regular)
            LANG.Font = New Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Regular)
            B_FONT.Text = "Font 12"
        ElseIf B_FONT.Text = "Font 12" Then
            KURZ.Font = New Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Regular)
            LANG.Font = New Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Regular)
            B_FONT.Text = "Font 8"
        Else
            KURZ.Font = New Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Regular)
            LANG.Font = New Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Regular)
            B_FONT.Text = "Font 10"
        End If

    End Sub

#End Region

#Region "Aufruf weiterer Programme per Menü"
    ''' <summary>
    ''' KABPO113 opens modally with this form disabled. The Finally block re-enables the form even
    ''' after an error. Dispose is needed because a form shown with ShowDialog is not disposed when
    ''' it closes. After a normal close the grid is reloaded and focused. On an error, Exit Sub
    ''' skips the reload.
    ''' </summary>
    Private Sub tsm_KABPO113_Click(sender As Object, e As EventArgs) Handles tsm_KABPO113.Click
        Cursor.Current = Cursors.WaitCursor
        Dim _KPS As New KABPO113
        _KPS.ShowInTaskbar = False
        Try
            Me.Enabled = False
            _KPS.ShowDialog()
            _KPS.Dispose()
        Catch ex As Exception
            Dim _st As New System.Diagnostics.StackTrace
            Dim _F As New GL.Fehlermeldung(_st, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        L_OZ_LIST()
        OZANZ.Focus()
    End Sub

    ''' <summary>
    ''' Same modal pattern as for KABPO113, but the grid is only focused, not reloaded, after
    ''' KABA8730 closes.
    ''' </summary>
    Private Sub tsm_KABA8730_Click(sender As Object, e As EventArgs) Handles tsm_KABA8730.Click
        Cursor.Current = Cursors.WaitCursor
        Dim _KPS As New KABA8730
        _KPS.ShowInTaskbar = False
        Try
            Me.Enabled = False
            _KPS.ShowDialog()
            _KPS.Dispose()
        Catch ex As Exception
            Dim _st As New System.Diagnostics.StackTrace
            Dim _F As New GL.Fehlermeldung(_st, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        OZANZ.Focus()
    End Sub

#End Region

#Region "Aufruf FASTVIEWER"
    ''' <summary>
    ''' Hands straight over to KAS111.KAS111_FASTVIEWER_CLIENT; this form does nothing else here.
    ''' </summary>
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

#End Region

#Region "Excel bzw. PDF_Datei aufrufen"
    ''' <summary>
    ''' Reopens the options drop-down, so clicking this item does not close the menu.
    ''' </summary>
    Private Sub tsm_EPF_Click(sender As Object, e As EventArgs) Handles tsm_EPF.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only if it is wired up elsewhere. It reopens the options
    ''' menu and reloads the grid.
    ''' </summary>
    Private Sub tsm_NL_Click(sender As Object, e As EventArgs)
        tsm_OPTIONEN.ShowDropDown()
        L_OZ_LIST()
    End Sub

#End Region

#Region "Verzeichnis auswählen"
    ''' <summary>
    ''' Like tsm_EPF_Click, this only keeps the options menu open after the click.
    ''' </summary>
    Private Sub tsm_AUF_Click(sender As Object, e As EventArgs) Handles tsm_AUF.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
#End Region

#Region "Kostenanteile entfernen"

#Region "EXCEL_Parameter ändern"

    ''' <summary>
    ''' Reopens both menu levels, options and then the export type, so more items can be toggled
    ''' without navigating the menu again.
    ''' </summary>
    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

#End Region
    ''' <summary>
    ''' Has no Handles clause. When wired up, any change of the check box reloads the grid through
    ''' L_OZ_LIST.
    ''' </summary>
    Private Sub CB_KZ_LI_CheckedChanged(sender As Object, e As EventArgs)

        L_OZ_LIST()


    End Sub

    ''' <summary>
    ''' When sound was switched off at login, an info message (BI "I") is shown. SOUND is still
    ''' called afterwards with TonProgrammEnde and 1000, and then the options menu is reopened.
    ''' </summary>
    Private Sub tsm_TON_Click(sender As Object, e As EventArgs) Handles tsm_TON.Click
        If BAR_Global.SoundOnOff = False Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sie haben die Tonausgabe im Login deaktiviert!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            ASK()
        End If
        SOUND(BAR_Global.TonProgrammEnde, 1000)

        tsm_OPTIONEN.ShowDropDown()
    End Sub

#End Region

End Class

#End Region
