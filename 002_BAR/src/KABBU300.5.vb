' Exports the booking log grid PRANZ, which is bound to dtPRO, to an Excel and/or PDF file in
' TMPDIR and opens the result; it also reads an invoice text line, the next handover number and a
' VAT rate from ODBC tables, and marks or unmarks invoices in the RKANZ grid. Every message to the
' user goes through one protocol: ASKText is cleared, filled with PutItemID entries, DollarStatus
' is reset to 0, and ASK shows the dialog. The export file name embeds Uebergabe_Nr, which
' L_HOLE_UE sets, and L_LESE_MW leaves its result in mwst_satz. Results of queries are kept in
' form-level data adapters and tables, each replaced by a new DataTable on every call.
Imports System.Data.Odbc
Imports GL
Imports BAR.BAR_Global

Partial Public Class KABBU300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds one base path without extension, then handles Excel first and PDF second; both run
    ''' when both menu items are checked, sharing the same timestamped name.
    ''' </summary>
    Private Sub L_EXCEL_PDF()

        ' Forces Excel on when neither format is checked, so that a run with a usable TMPDIR
        ' always produces at least one export.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then tsm_EXART_EXCEL.Checked = True

        ' Month, day, hour and minute are left-padded to two digits so the name has fixed width;
        ' for example minute 5 becomes "05" and minute 12 stays "12".
        Dim pos As Integer = 0
        Dim s_monat, s_tag, s_stunde, s_minute As String
        s_monat = CStr(Now.Month)
        pos = s_monat.Length : If pos = 1 Then s_monat = CStr(0) & s_monat
        s_tag = CStr(Now.Day)
        pos = s_tag.Length : If pos = 1 Then s_tag = CStr(0) & s_tag
        s_stunde = CStr(Now.Hour)
        pos = s_stunde.Length : If pos = 1 Then s_stunde = CStr(0) & s_stunde
        s_minute = CStr(Now.Minute)
        pos = s_minute.Length : If pos = 1 Then s_minute = CStr(0) & s_minute

        ' Gives the form year.MM.dd_HH.mm, using dots and an underscore so the stamp contains no
        ' characters that are invalid in file names.
        Dim uhrzeit As String = Now.Year & "." & s_monat & "." & s_tag & "_" & s_stunde & "." & s_minute
        ' TMPDIR is prefixed exactly as stored, with no separator inserted, and the handover
        ' number and user name make names from different handovers and users distinct.
        Dim pfad_pdf As String = TMPDIR & "Buchungsprotokoll_" & CStr(Uebergabe_Nr) & "_" & uhrzeit & "_" & AppVar.BENUTZER
        Dim ExcelFile As String = ""
        Dim PDFFile As String = ""

        ' Binds the grid before any export so both exporters read the current contents of dtPRO.
        PRANZ.DataSource = dtPRO
        ' With no temp directory nothing can be written, so the user is told and the method
        ' returns before any export.
        If TMPDIR = "" Then
            ASKText = ""

            ' T0 to T5 are the dialog's text lines, B0 to B5 its button captions and BI its icon
            ' kind; unused entries are set to empty.
            PutItemID(ASKText, "T0", "Kein TMP Verzeichnis gefunden!")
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

            PutItemID(ASKText, "BI", "F") ' F-oder ? verwenden

            ' DollarStatus is reset before each ASK because ASK reports the chosen button through
            ' it.
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        If tsm_EXART_EXCEL.Checked = True Then
            ExcelFile = pfad_pdf & ".xls"
            ' An existing file of the same name is deleted first; if it is locked, for example
            ' still open in Excel, the user is warned but the export is still attempted below.
            Try
                If IO.File.Exists(ExcelFile) Then IO.File.Delete(ExcelFile)
            Catch ex As Exception
                ASKText = ""

                PutItemID(ASKText, "T0", "Die Datei '" & ExcelFile & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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

                PutItemID(ASKText, "BI", "F") ' F-oder ? verwenden

                DollarStatus = 0
                ASK()
            End Try

            ' Any failure during export or while starting Excel is swallowed here with no message.
            Try
                ' The status text and Refresh make the progress visible before the export, which
                ' blocks the form.
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & ExcelFile & "]")
                Me.Refresh()

                ' Writes the grid to the .xls file, and the name is passed to excel.exe in quotes
                ' so paths with spaces survive.
                Me.UltraGridExcelExporter.Export(Me.PRANZ, ExcelFile)

                Process.Start("excel.exe", Chr(34) & ExcelFile & Chr(34))
            Catch ex As Exception
            End Try
        End If

        If tsm_EXART_PDF.Checked = True Then
            PDFFile = pfad_pdf & ".pdf"
            Try
                ' Same delete-then-warn handling as for Excel; a locked file lets the code
                ' continue into the export.
                If IO.File.Exists(PDFFile) Then IO.File.Delete(PDFFile)
            Catch ex As Exception
                ASKText = ""

                PutItemID(ASKText, "T0", "Die Datei '" & PDFFile & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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

                PutItemID(ASKText, "BI", "F") ' F-oder ? verwenden

                DollarStatus = 0
                ASK()
            End Try
            ' nichts_machen is held True for the PDF phase and set back to False after it.
            nichts_machen = True

            iBS_SetStatusText("Export-->PDF aktiv...[-->" & PDFFile & "]")
            Me.Refresh()

            ' Builds a report with one section in the default orientation whose page numbering
            ' starts at 1 and includes the first page; the alignments are set by casting plain
            ' numbers.
            Dim r As Infragistics.Documents.Reports.Report.Report
            Dim ns As Infragistics.Documents.Reports.Report.Section.ISection
            r = New Infragistics.Documents.Reports.Report.Report

            ns = r.AddSection
            ns.PageOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Default
            With ns.PageNumbering
                .SkipFirst = False
                .Alignment.Vertical = CType(4, Infragistics.Documents.Reports.Report.Alignment)
                .Alignment.Horizontal = CType(0, Infragistics.Documents.Reports.Report.Alignment)
                .First = 1
            End With

            ' Renders the grid into the section; only Publish below writes the PDF file.
            Me.UltraGridDocumentExporter.Export(Me.PRANZ, ns)
            ' If publishing or displaying through PDF_Anzeige throws, the catch retries by
            ' starting PDFVIEWER with the file, and only if that also fails is an error shown and
            ' the method left.
            Try
                r.Publish(PDFFile, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                PDF_Anzeige("A", PDFFile)
                ' WORD_Aufruf gates an extra Nein/Ja question; the code treats DollarStatus 2, the
                ' second button "Ja", as the request to open the file in Word.
                If WORD_Aufruf Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")

                    PutItemID(ASKText, "B0", "Nein")
                    PutItemID(ASKText, "B1", "Ja")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")

                    PutItemID(ASKText, "BI", "?")

                    DollarStatus = 0
                    ASK()
                    If DollarStatus = 2 Then
                        Try
                            ' PDFFile is built with ".pdf" appended, so the first branch is the
                            ' one taken; the other appends the extension for a name lacking it.
                            If PDFFile.ToLower.IndexOf(".pdf") >= 0 Then
                                Process.Start("WINWORD.EXE", Chr(34) & PDFFile & Chr(34))
                            Else
                                Process.Start("WINWORD.EXE", Chr(34) & PDFFile & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            ' Creating GL.Fehlermeldung reports the error; nothing is rethrown, so
                            ' a failed Word start does not stop the method.
                            Dim ex1 As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                        End Try
                    End If
                End If
            Catch ex As Exception
                ' Fallback display: the file is handed to the configured viewer program directly,
                ' followed by the same optional Word question.
                Try
                    System.Diagnostics.Process.Start(PDFVIEWER, PDFFile)
                    If WORD_Aufruf Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")

                        PutItemID(ASKText, "B0", "Nein")
                        PutItemID(ASKText, "B1", "Ja")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")

                        PutItemID(ASKText, "BI", "?")

                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 2 Then
                            Try
                                If PDFFile.ToLower.IndexOf(".pdf") >= 0 Then
                                    Process.Start("WINWORD.EXE", Chr(34) & PDFFile & Chr(34))
                                Else
                                    Process.Start("WINWORD.EXE", Chr(34) & PDFFile & ".pdf" & Chr(34))
                                End If
                            Catch ex1 As Exception
                                Dim ex2 As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex1, False, "")
                            End Try
                        End If
                    End If
                Catch ex1 As Exception
                    ' Reached when both the publish or display step and the viewer start failed;
                    ' the message shows the viewer path so a wrong setting can be spotted.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & PDFFile & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCr & vbCr & PDFVIEWER & vbCr & vbCr & "eingestellt!")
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

                    PutItemID(ASKText, "BI", "F") ' F-oder ? verwenden

                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End Try
            End Try
            nichts_machen = False
        End If

        ' Final tidy-up for both formats: the status line is cleared and the cursor ends as the
        ' arrow.
        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("")
        Me.Refresh()
        Cursor.Current = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Sets Uebergabe_Nr to one above the highest LFD_NR_UEB stored for the firm in FIRMA; for a
    ''' highest value of 41 the new number is 42.
    ''' </summary>
    Private Sub L_HOLE_UE()
        Dim cmdDB As New OdbcCommand

        ' ExecuteScalar needs cnnPGMDBIBS to be open already, since a command does not open its
        ' connection; Using disposes only the command.
        Using cmdDB
            With cmdDB
                Try
                    .Connection = cnnPGMDBIBS
                    .CommandText = "SELECT MAX(LFD_NR_UEB) FROM FIEINMAL WHERE FIRMA = ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = FIRMA.Value
                    .CommandType = CommandType.Text
                    ' On an exception the error is reported and Uebergabe_Nr keeps its previous
                    ' value.
                    Uebergabe_Nr = GLModule.iBSInt(.ExecuteScalar) + 1
                Catch myException As Exception
                    Dim ex As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), myException, False, "")
                End Try
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Looks up the text rows of one invoice, type "R", for firm ALF_FNR, and returns through _te01
    ''' the first TEXT that is not blank after trimming; _jahr, _bkr_ and _renr are only read.
    ''' </summary>
    Public Sub L_LESE_RD(ByRef _jahr As Integer, ByRef _bkr_ As Integer, ByRef _renr As String, ByRef _te01 As String)
        Dim cmdDB As New OdbcCommand

        Using cmdDB
            With cmdDB
                Try
                    .Parameters.Clear()
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KABRDA WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ? ORDER BY ZEILE ASC"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                    .Parameters.Add("TYP", OdbcType.Char).Value = "R"
                    .Parameters.Add("JAHR", OdbcType.Char).Value = _jahr
                    .Parameters.Add("BKR", OdbcType.Char).Value = _bkr_
                    .Parameters.Add("NUMMER", OdbcType.Char).Value = _renr
                    .CommandType = CommandType.Text
                    ' Fill opens the connection itself if needed, and dtKABRDA is replaced with a
                    ' new table, so rows from an earlier invoice never remain.
                    daKABRDA.SelectCommand = cmdDB
                    dtKABRDA = New DataTable
                    daKABRDA.Fill(dtKABRDA)
                    ' With no rows, or on a query error, _te01 keeps whatever value the caller
                    ' passed in.
                    If dtKABRDA.Rows.Count = 0 Then
                        Exit Sub
                    End If
                Catch myException As Exception
                    Dim ex As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), myException, False, "")
                    Exit Sub
                End Try
            End With
        End Using

        Dim i As Integer
        With dtKABRDA
            Try
                ' Rows are scanned in ZEILE order; if every TEXT is blank the loop ends with _te01
                ' set to an empty string rather than the caller's value.
                For i = 0 To .Rows.Count - 1
                    _te01 = GLModule.iBSStr(dtKABRDA.Rows(i).Item("TEXT")).Trim
                    If _te01 = "" Then
                        Continue For
                    End If
                    Exit Sub
                Next i
            Catch myException As Exception
                Dim ex As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), myException, False, "")
            End Try
        End With

    End Sub

    ''' <summary>
    ''' Sets mwst_satz to the rate for tax key _ustnr, preset to 19 so that every early exit leaves
    ''' a value.
    ''' </summary>
    Public Sub L_LESE_MW(ByVal _ustnr As Integer)

        mwst_satz = 19

        ' Defaults select the firm's own rows in group "GLOBAL"; the parameter record read next
        ' can switch to a shared group.
        Dim bereich_reiter As Boolean = False
        Dim bereich_globale_seite As String = ""
        Dim bereich_firma As Integer = BAR_Global.US_FIRMA
        Dim grp As String = "GLOBAL"
        Dim cmdDB As New OdbcCommand

        Using cmdDB
            With cmdDB
                Try

                    .Parameters.Clear()
                    .Connection = cnnPGMDBIBS
                    .CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = bereich_firma
                    .Parameters.Add("IDENT", OdbcType.Char).Value = "PARA"
                    .Parameters.Add("SO_NR", OdbcType.Char).Value = "FIGLOBAL"
                    .Parameters.Add("BENUTZER", OdbcType.Char).Value = "*"
                    .CommandType = CommandType.Text
                    daFISTAMM.SelectCommand = cmdDB
                    dtFISTAMM = New DataTable
                    daFISTAMM.Fill(dtFISTAMM)

                    ' Only the first parameter row counts; DATEN is an item string read with
                    ' GetItemID.
                    If dtFISTAMM.Rows.Count > 0 Then
                        ' General Zugriff ja/nein bestimmen
                        Dim ist_text As String = CStr(dtFISTAMM.Rows(0).Item("DATEN"))
                        If GLModule.iBSStr(GL.UFModule.GetItemID(ist_text, "GLOBAL")).Trim = "T" Then
                            bereich_reiter = True ' JA, General ist freigegeben!!!!
                        Else
                            bereich_reiter = False ' Muss ausgeblendet sein -->Absturz nach dem Update bei Kunden!
                        End If
                        ' Aus dem Text die Verknüpfung zwischen den vorrangigen Global Seiten und den anderen Firmen bestimmen
                        bereich_globale_seite = GLModule.iBSStr(GL.UFModule.GetItemID(ist_text, "SL_UST")).Trim
                        ' Both conditions must hold, GLOBAL "T" and SL_UST "G", before the lookup
                        ' moves to firm 0 and the group named in SL_UST_GRP; otherwise the
                        ' defaults stay.
                        If bereich_reiter = True And bereich_globale_seite = "G" Then
                            grp = GLModule.iBSStr(GL.UFModule.GetItemID(ist_text, "SL_UST_GRP")).Trim
                            bereich_firma = 0
                        End If

                    End If

                Catch myException As Exception
                End Try
            End With
        End Using

        cmdDB = New OdbcCommand
        Using cmdDB
            With cmdDB
                Try

                    .Parameters.Clear()
                    .Connection = cnnPGMDBIBS
                    .CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? AND SL_UST = ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = bereich_firma
                    .Parameters.Add("GRP", OdbcType.Char).Value = grp
                    .Parameters.Add("SL_UST", OdbcType.Int).Value = _ustnr
                    .CommandType = CommandType.Text

                    daGLSL_UST.SelectCommand = cmdDB
                    dtGLSL_UST = New DataTable
                    daGLSL_UST.Fill(dtGLSL_UST)
                    ' A missing key is reported along with the current invoice number
                    ' Aktuelle_RNR, but the method continues.
                    If dtGLSL_UST.Rows.Count = 0 Then
                        ASKText = ""

                        PutItemID(ASKText, "T0", "Keine Umsatzsteuerdaten mit dem Schlüssel: '" & CStr(_ustnr) & "' gefunden!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "Bei Rechnungsnummer. " & Aktuelle_RNR)
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")

                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")

                        PutItemID(ASKText, "BI", "F") ' F-oder ? verwenden

                        DollarStatus = 0
                        ASK()

                    End If
                Catch myException As Exception
                    ' A query error is reported and the method returns with mwst_satz still at 19.
                    Dim ex As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), myException, False, "")
                    Exit Sub
                End Try
            End With
        End Using

        ' When no row was found, Rows(0) throws and the catch sets 19, so a missing key also ends
        ' with 19 after the message; a row with SATZ 7 sets 7.
        Try
            mwst_satz = GLModule.iBSDec(dtGLSL_UST.Rows(0).Item("SATZ"))
        Catch ex As Exception
            mwst_satz = 19
        End Try

    End Sub

    ''' <summary>
    ''' Marks for printing (DRUK) every row with a non-zero customer number and reports marked
    ''' versus total; with 10 rows of which 2 have KDNR 0 the message reads '8' of '10'.
    ''' </summary>
    Private Sub B_ALL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ALL.Click
        Dim v_lines As Boolean = True
        Dim v_cnt As Integer = 0
        Dim v_cnt_ok As Integer = 0
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In RKANZ.Rows
            v_lines = True
            v_cnt = v_cnt + 1
            ' Rows with KDNR 0 are left as they were, not cleared; rows already marked count again
            ' as marked.
            If GLModule.iBSInt(row.Cells("KDNR").Value) = 0 Then
                v_lines = False
            End If
            If v_lines = True Then
                row.Cells("DRUK").Value = True
                v_cnt_ok = v_cnt_ok + 1
            End If
        Next
        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & CStr(v_cnt_ok) & "' von '" & CStr(v_cnt) & "' Rechnungen markiert.")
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

        PutItemID(ASKText, "BI", "I") ' F-oder ? verwenden

        DollarStatus = 0
        ASK()
    End Sub

    ''' <summary>
    ''' Clears DRUK on every marked row and reports how many were changed; rows already unmarked are
    ''' not counted, so with 8 of 10 marked the message reports '8'.
    ''' </summary>
    Private Sub B_DEM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_DEM.Click
        Dim v_cnt As Integer = 0
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In RKANZ.Rows
            If row.Cells("DRUK").Value = True Then
                row.Cells("DRUK").Value = False
                v_cnt = v_cnt + 1
            End If
        Next
        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & CStr(v_cnt) & "' Rechnungen demarkiert.")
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

        PutItemID(ASKText, "BI", "I") ' F-oder ? verwenden

        DollarStatus = 0
        ASK()
    End Sub

End Class
