' Builds the bidder list for the current project, shows it in the grid DRANZ and exports that grid
' to Excel, PDF or both. L_BILI reads the KABBIE rows for company PR_FIRMA, project PROJEKT_NR and
' the number chosen in DD_GW. It enriches each row through L_LESE_AD, collects the results in
' dtBIL, binds that table to DRANZ, and then exports the grid. Messages go through the shared
' ASKText/DollarStatus/ASK() dialog, and progress goes through L_PB_ANZ and UPB. The click handler
' for tsm_EX_EIN only delegates to L_EX_EIN.
Option Strict Off
Option Explicit On
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.iBSGlobals
Imports iBS
Imports GL
Imports System.IO
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports VB = Microsoft.VisualBasic
Imports System

Partial Public Class KABPS115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' An empty _ba sends the files to TMPDIR under the user's name. Any other value writes a
    ''' time-stamped file into BAUAKTE_PROJEKT instead; the text of _ba is not otherwise used.
    ''' </summary>
    Sub L_BILI(ByVal _ba As String)
        ' DRANZ_ART is set before the query, so it reads "BIL" even when the method leaves early.
        DRANZ_ART = "BIL"

        Dim CMD As New Odbc.OdbcCommand
        Try
            CMD.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional, so the three Parameters.Add calls must stay in the
            ' same order as the question marks. ORDER BY BIETER fixes the row order that the grid
            ' and the export show.
            CMD.CommandText = "SELECT * FROM KABBIE WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ? ORDER BY BIETER"
            CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            CMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = DD_GW.Value
            CMD.CommandType = CommandType.Text
            daKABBIE.SelectCommand = CMD
            dtKABBIE = New DataTable
            daKABBIE.Fill(dtKABBIE)

            ' With no bidders, a single-button message is shown and the method ends. The grid and
            ' any files stay untouched, and the Finally block still disposes CMD on this Exit Sub.
            If dtKABBIE.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Bieter im Projekt vorhanden!")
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

            ' The progress bar is started with the row count, matching the one PerformStep per row
            ' in the loop below. L_PB_ANZ("AUS", 0) after the Try block closes it again.
            L_PB_ANZ("EIN", dtKABBIE.Rows.Count)

            ' The columns are rebuilt on every call. Rows.Add below is positional, so it depends
            ' on this exact order of six string columns, with EIN before AUS.
            dtBIL.Clear()
            dtBIL.Columns.Clear()
            dtBIL.Columns.Add("BEZ", GetType(String))
            dtBIL.Columns.Add("TEL", GetType(String))
            dtBIL.Columns.Add("MAI", GetType(String))
            dtBIL.Columns.Add("EIN", GetType(String))
            dtBIL.Columns.Add("AUS", GetType(String))
            dtBIL.Columns.Add("TEX", GetType(String))
            Dim BEZ As String = ""
            Dim TEL As String = ""
            Dim MAI As String = ""
            Dim TXT As String = ""
            Dim AUS As String = ""
            Dim EIN As String = ""
            Dim i As Integer
            For i = 0 To dtKABBIE.Rows.Count - 1
                UPB.PerformStep()
                ' BEZ, TEL and MAI are handed to L_LESE_AD with the bidder number, and the values
                ' they hold afterwards go into the row. Because they are declared outside the
                ' loop, they carry over between rows.
                Call L_LESE_AD(iBSInt(dtKABBIE.Rows(i)("BIETER")), BEZ, TEL, MAI)
                TXT = iBSStr(dtKABBIE.Rows(i)("TEXT")).Trim
                AUS = iBSDate(dtKABBIE.Rows(i)("AUSGANG"))
                EIN = iBSDate(dtKABBIE.Rows(i)("EINGANG"))
                dtBIL.Rows.Add(BEZ, TEL, MAI, EIN, AUS, TXT)
            Next
        Catch ex As Exception
            ' The error is passed to Fehlermeldung and not rethrown. Execution continues after End
            ' Try, so the grid is bound to whatever rows dtBIL already holds and the export still
            ' runs.
            Dim st As New StackTrace()
            Dim lfm As New Fehlermeldung(st, ex, False, "")

        Finally
            If Not CMD Is Nothing Then
                CMD.Dispose()
            End If
        End Try

        DRANZ.DataSource = dtBIL
        Call L_PB_ANZ("AUS", 0)
        Dim fn As String
        Dim xlsFILE As String
        Dim pdfFILE As String
        ' Without a TMPDIR there is no export at all, even when _ba names a project folder. The
        ' status text and cursor reset at the end are also skipped.
        If TMPDIR = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis existiert nicht!")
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
        Else
            ' TMPDIR is joined to the user name with no separator, so any trailing backslash must
            ' already be part of TMPDIR.
            fn = TMPDIR & AppVar.BENUTZER
            xlsFILE = ""
            pdfFILE = ""

            If _ba = "" Then
            Else
                iBS_SetStatusText("Erzeugen Eintrag in Bauakte aktiv...")
                Me.Refresh()
                Dim lentxt As Integer = 0
                ' Each part is zero-padded to two digits; for example, month 3, day 5 at 9:07
                ' gives 03, 05, 09 and 07. Date.Now is read separately for every part, so the
                ' parts come from slightly different moments.
                Dim mt As String = CStr(Date.Now.Month)
                lentxt = mt.Length
                If lentxt = 1 Then
                    mt = CStr(0) & mt
                End If
                Dim tt As String = CStr(Date.Now.Day)
                lentxt = tt.Length
                If lentxt = 1 Then
                    tt = CStr(0) & tt
                End If
                Dim hh As String = CStr(Date.Now.Hour)
                lentxt = hh.Length
                If lentxt = 1 Then
                    hh = CStr(0) & hh
                End If
                Dim mm As String = CStr(Date.Now.Minute)
                lentxt = mm.Length
                If lentxt = 1 Then
                    mm = CStr(0) & mm
                End If

                Dim fnTime As String = CStr(Date.Now.Year) & "_" & mt & "_" & tt & "__" & hh & "_" & mm

                ' The name carries only minutes. A second export by the same user in the same
                ' minute reuses the name, and the delete step below removes the earlier file.
                fn = BAUAKTE_PROJEKT & "\" & fnTime & "_Bieterliste__[" & AppVar.BENUTZER & "]"
                If Not Directory.Exists(BAUAKTE_PROJEKT) Then
                    Directory.CreateDirectory(BAUAKTE_PROJEKT)
                End If


            End If

            ' The Excel and PDF branches are independent. With both menu items checked, both files
            ' are written from the same base name.
            If tsm_EXART_EXCEL.Checked = True Then
                'EXCEL
                xlsFILE = fn & ".xls"
                Try
                    ' Deleting first means a file held open elsewhere shows up here with a
                    ' message. The export below still runs afterwards, and a failure there
                    ' shows its own message.
                    If System.IO.File.Exists(xlsFILE) = True Then
                        System.IO.File.Delete(xlsFILE)
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & xlsFILE & "'kann nicht geöffnet werden!")
                    PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
                End Try
                Try
                    iBS_SetStatusText("Starten von Excel aktiv...[-->" & xlsFILE & "]")
                    Me.Refresh()
                    UltraGridExcelExporter.Export(DRANZ, xlsFILE)
                    ' The path is wrapped in quotes so that a path containing spaces reaches Excel
                    ' as one argument.
                    Process.Start("excel.exe", """" & xlsFILE & """")
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & xlsFILE & "' kann nicht erstellt oder in Excel geöffnet werden!")
                    PutItemID(ASKText, "T1", ex.Message)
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
                End Try
            End If
            If tsm_EXART_PDF.Checked = True Then
                'PDF

                pdfFILE = fn & ".pdf"
                ' As in the Excel branch, a failed delete only shows a message, and the PDF export
                ' is still attempted.
                Try
                    If System.IO.File.Exists(pdfFILE) = True Then
                        System.IO.File.Delete(pdfFILE)
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & pdfFILE & "'kann nicht geöffnet werden!")
                    PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
                End Try
                ' If either the export or PDF_Anzeige throws, the code falls back to starting
                ' AcroRd32.exe with the file. A message naming PDFVIEWER appears only when that
                ' fallback also fails.
                Try
                    iBS_SetStatusText("Starten von PDF Anzeige aktiv...[-->" & pdfFILE & "]")
                    Me.Refresh()
                    UltraGridDocumentExporter.Export(DRANZ, pdfFILE, DocumentExport.GridExportFileFormat.PDF)
                    Call PDF_Anzeige("A", pdfFILE)
                Catch ex As Exception
                    Try
                        Process.Start("AcroRd32.exe", """" & pdfFILE & """")
                    Catch exc As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Datei '" & pdfFILE & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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

                        ' This exit skips the status text and cursor reset below, so they stay as
                        ' they were set in this branch.
                        Exit Sub
                    End Try

                End Try
            End If
            ' This step is reached on every path through TMPDIR except the failed PDF fallback. It
            ' clears the status line and restores the arrow cursor.
            iBS_SetStatusText("")
            Me.Refresh()
            System.Windows.Forms.Cursor.Current = Cursors.Arrow
        End If
    End Sub

    ''' <summary>
    ''' Only forwards the menu click to L_EX_EIN; all of the export work happens there.
    ''' </summary>
    Private Sub tsm_EX_EIN_Click(sender As Object, e As EventArgs) Handles tsm_EX_EIN.Click

        Call L_EX_EIN()

    End Sub
End Class
