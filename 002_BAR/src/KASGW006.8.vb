' Holds the menu, toolbar and button handlers of the KASGW006 form. The main one, B_EXCEL_Click,
' exports the grid GWANZ to Excel and/or PDF files in the temp directory, named after the user.
' Toolbar, menu and function-key handlers forward to it via PerformClick. The other handlers show
' the info window and the modal QUICKY dialog, step H_NUMMER to the next record and play a sound.
' Every message goes through the shared ASKText/DollarStatus pair: fill ASKText with PutItemID,
' reset DollarStatus to 0, call ASK. During PDF generation nichts_machen is set, and when tsm_SW
' is checked the grid is refilled by L_HOLE_GW after export.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Drawing
Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win

Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Documents.Reports.Report
Imports Infragistics.Documents.Reports.Report.Section
Imports Infragistics.Documents.Reports.Report.Text
Imports Infragistics.Documents.Reports.Report.Table
Imports GL

Partial Class KASGW006
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Events"

    ''' <summary>
    ''' Works together with tsm_08 to tsm_11 as one exclusive choice. If the item is unchecked when
    ''' this runs, it is checked again and only the menus are reopened, without a reload. Otherwise
    ''' the four siblings are cleared and the grid is refilled.
    ''' </summary>
    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = True Then
        Else
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If

        ' Clearing the four siblings leaves tsm_12 as the only checked item of the group before
        ' L_HOLE_GW reads the options.
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        L_HOLE_GW()
        ' Reopening the options menu and its submenu keeps them on screen, so the user sees the
        ' new check mark without navigating again.
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        ' Sets the export item caption from the two format checks. When neither is checked the
        ' caption is left as it was, and B_EXCEL_Click then falls back to Excel.
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub
    ''' <summary>
    ''' The toolbar button, F11 and the menu item all route to B_EXCEL, so the export logic exists
    ''' in one place only.
    ''' </summary>
    Private Sub tsb_380_Click(sender As Object, e As EventArgs) Handles tsb_380.Click
        B_EXCEL.PerformClick()
    End Sub
    Private Sub F11_Click(sender As Object, e As EventArgs) Handles F11.Click
        B_EXCEL.PerformClick()
    End Sub
    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        B_EXCEL.PerformClick()
    End Sub
    ''' <summary>
    ''' Runs the export in this order: optional black-on-white recolouring, Excel export and launch,
    ''' PDF report build and display with a fallback viewer, then the common tail that resets
    ''' status, cursor and grid. Both formats can be produced in one run.
    ''' </summary>
    Private Sub B_EXCEL_Click(sender As Object, e As EventArgs) Handles B_EXCEL.Click

        'Kein TMP Directory gefunden
        '---------------------------
        If TMPDIR = "" Then
            ' Each of the text slots T0 to T5 and button slots B0 to B5 is written explicitly,
            ' even when empty, so nothing from an earlier dialog stays in ASKText.
            ASKText = ""
            PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!")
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

            ' DollarStatus is reset before ASK so that any later check reads the answer to this
            ' dialog only.
            DollarStatus = 0
            ASK()
            Return
        End If

        '----------------------------------------------------------
        'Dateiname für tempor    äres Directory erzeugen
        '----------------------------------------------------------
        Dim strDateiname As String
        ' TMPDIR and BENUTZER are joined without a separator, so TMPDIR must end with one. For
        ' example, "T:\TMP\" and user "ABC" give "T:\TMP\ABC.xls" and "T:\TMP\ABC.pdf".
        strDateiname = TMPDIR & BENUTZER

        '----------------------------------------------------------
        'Files definieren    für PDF und EXCEL
        '----------------------------------------------------------
        Dim strDateiExcel As String = "", strDateiPDF As String = ""

        '-----------setzen standard Mauszeiger-----------
        '-----------setzen standard Statusbar------------
        Cursor.Current = Cursors.WaitCursor

        ' Forces every cell to black text on white, so the exported files carry no on-screen
        ' colouring. The end of the method refills the grid with L_HOLE_GW under the same tsm_SW
        ' check.
        If tsm_SW.Checked = True Then
            Dim ro As UltraGridRow
            For Each ro In GWANZ.Rows
                Dim zelle As UltraGridCell
                For Each zelle In ro.Cells
                    zelle.Appearance.ForeColor = Color.Black
                    zelle.Appearance.BackColor = Color.White
                Next
            Next
        End If


        'Excel Datei wird automatisch erzeugt
        '------------------------------------------------------------------------
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            ' With no format selected Excel becomes the default, and the check mark stays set for
            ' later exports.
            tsm_EXART_EXCEL.Checked = True
        End If
        If tsm_EXART_EXCEL.Checked = True Then
            '----------------------------------------------------------
            'Dateiname für Excel Datei 
            '----------------------------------------------------------
            strDateiExcel = strDateiname & ".xls"

            '----------------------------------------------------------
            'checken ob Datei schon vorhanden mit Exception falls näö
            '----------------------------------------------------------
            Try
                ' A leftover export of the same user is removed first. If it is locked, the
                ' message is shown but the method goes on to the export below, whose failure is
                ' then reported through Fehlermeldung.
                If File.Exists(strDateiExcel) Then File.Delete(strDateiExcel)
            Catch ex As Exception

                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & strDateiExcel & "'kann nicht geöffnet werden!")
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

            '----------------------------------------------------------
            'Excel Datei Starten wenn erzeugt
            '----------------------------------------------------------
            Try
                ' Refresh repaints the form so the status text appears before the export blocks
                ' the UI thread. The path is wrapped in Chr(34) quotes so that spaces in it stay
                ' one argument.
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & strDateiExcel & "]")
                Refresh()
                'Excel Datei erzeugen
                UltraGridExcelExporter.Export(GWANZ, strDateiExcel)
                'Excel Datei öffnen
                Process.Start("excel.exe", Chr(34) & strDateiExcel & Chr(34))
            Catch ex As Exception
                ' Export or launch errors are passed to Fehlermeldung with the current stack
                ' trace. The method then continues with the PDF part.
                Dim FEHLER As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            End Try

        End If

        '±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±
        'PDFa Datei wird nur erzeugt, wenn erwünscht
        '±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±±


        If tsm_EXART_PDF.Checked = True Then

            '----------------------------------------------------------
            'PDF Dateiname 
            '----------------------------------------------------------
            strDateiPDF = strDateiname & ".pdf"

            ' Same delete-before-write step as for the Excel file. A locked PDF only produces a
            ' message, and the export is still attempted.
            Try
                If File.Exists(strDateiPDF) Then File.Delete(strDateiPDF)
            Catch ex As Exception

                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & strDateiPDF & "'kann nicht geöffnet werden!")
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


            ' Both the normal end of this block and the early return in the innermost Catch reset
            ' the flag to False.
            nichts_machen = True 'wenn jetzt was aufgerufen wird, darf nichts passieren

            'Status der Maschine anzeigen
            iBS_SetStatusText("Export-->PDF aktiv...[-->" & strDateiPDF & "]")
            Refresh()

            '---------------------------------------------------------------------------------------------
            'infragistics PDF-Dateierzeugung
            Dim rpt As Report = New Report
            ' The whole grid is exported into this single section, so the page-numbering template
            ' below becomes the running header of every page.
            Dim sect As ISection = rpt.AddSection

            Dim PgNums As PageNumbering = sect.PageNumbering
            ' [Page #] and [TotalPages] are placeholders the report engine fills per page. With
            ' type "A" the header reads "Stammgruppen [Typ=A] - Seite 1 von 3 - today's date -
            ' PROJEKT_ANZ".
            PgNums.Template = "Stammgruppen " & "[Typ=" & DD_TYP.Value & "]" & " - " & "Seite [Page #] von [TotalPages]" & " - " & Date.Today & " - " & PROJEKT_ANZ
            PgNums.SkipFirst = False
            PgNums.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Top
            PgNums.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            ' Counting starts at 1 and the first page is not skipped, so page one also carries the
            ' header.
            PgNums.First = 1
            ' Paper size and orientation are set on the exporter before Export, because they
            ' govern how the grid columns are laid out into the section.
            UltraGridDocumentExporter.TargetPaperSize = PageSizes.A4
            'Querformat
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = PageOrientation.Portrait
            End If
            UltraGridDocumentExporter.Export(GWANZ, sect)

            '---------Versuch PDF-Datei zu erzeugen mit automatischem Übergang infragistic Document to Acrobat
            Try
                ' Publish writes the report to the PDF file, which is then handed to PDF_Anzeige
                ' with mode "A". Any exception from here through the word-processor prompt moves
                ' control to the fallback Catch below.
                rpt.Publish(strDateiPDF, FileFormat.PDF)
                PDF_Anzeige("A", strDateiPDF)

                ' The offer to continue in the word processor appears only when WORD_Aufruf is
                ' set. The launch happens only when ASK leaves DollarStatus at 2.
                If WORD_Aufruf = True Then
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
                            If strDateiPDF.ToLower.IndexOf(".pdf") < 0 Then
                                Process.Start("WINWORD.EXE", Chr(34) & strDateiPDF & ".pdf" & Chr(34)) 'CHR(34) = "
                            Else
                                Process.Start("WINWORD.EXE", Chr(34) & strDateiPDF & Chr(34))
                            End If
                        Catch ex As Exception
                            Dim FEHLER As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                        End Try
                    End If
                End If
            Catch ex As Exception
                ' Fallback path: opens the file directly with the AcroRd32 executable and repeats
                ' the same optional word-processor offer.
                Try
                    Process.Start("AcroRd32.exe", Chr(34) & strDateiPDF & Chr(34))
                    If WORD_Aufruf = True Then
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
                                If strDateiPDF.ToLower.IndexOf(".pdf") < 0 Then
                                    Process.Start("WINWORD.EXE", Chr(34) & strDateiPDF & ".pdf" & Chr(34)) 'CHR(34) = "
                                Else
                                    Process.Start("WINWORD.EXE", Chr(34) & strDateiPDF & Chr(34))
                                End If
                            Catch ex2 As Exception
                                Dim FEHLER As New Fehlermeldung(New System.Diagnostics.StackTrace, ex2, False, "")
                            End Try
                        End If
                    End If
                Catch e2 As Exception
                    ' Reached when the fallback viewer cannot be started either. The message names
                    ' the file and the configured PDFVIEWER.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & strDateiPDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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
                    ' The Return below skips the common tail of the method, so the flag, status
                    ' text, cursor and grid are restored here as well.
                    nichts_machen = False
                    iBS_SetStatusText("")
                    Refresh()
                    Cursor.Current = Cursors.Arrow
                    If tsm_SW.Checked Then L_HOLE_GW()
                    Return
                End Try
            End Try

            ' The PDF block is done, so the guard flag is released.
            nichts_machen = False 'jetzt ist wieder alles frei
        End If

        '-----------setzen standard Mauszeiger-----------
        '-----------setzen standard Statusbar------------
        iBS_SetStatusText("")
        ' Common tail for every path that does not return early: clears the status text, restores
        ' the cursor and refills the grid if it was recoloured.
        Refresh()
        Cursor.Current = Cursors.Arrow

        '----------------------------------------------------------------------------------------------
        'Grid wieder auf Suchwerte setzen
        '--------------------------------
        If tsm_SW.Checked Then L_HOLE_GW()
    End Sub

    ''' <summary>
    ''' The format and orientation items only reopen their menus, so several options can be toggled
    ''' in a row. Their check states are read later by B_EXCEL_Click and tsm_FUNKTIONEN_MouseEnter.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click

        'Tooltip einblenden
        '------------------
        If tsm_TT.Checked Then
            ' The tooltip component simply mirrors the check state of the menu item.
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Reads the global KAVOR row (PROGRAMM "GLOBAL", BENUTZER "ALLE") to build PROGRAMM_INFO, then
    ''' opens ANZINFO non-modally. Without a row the method returns before opening the window. A
    ''' query exception is caught without a message, and the window still opens with the current
    ''' PROGRAMM_INFO.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim cmdTMP As New OdbcCommand

        '------------------------------------------------------------------------
        'Programm Infodatei aus Kavor holen
        '------------------------------------------------------------------------
        cmdTMP.Parameters.Clear()

        Try
            With cmdTMP
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = cmdTMP
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            'check ob Programm schon vorhanden ist

            Dim DRVOR As String = ""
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
                Return
            End If

            ' Only the first matching row is used, even when several exist.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

            ' The INFO entry of the DRVOR field is trimmed and this program's subfolder is
            ' appended. For example, INFO "X:\INFO" gives "X:\INFO\006 Stammgruppen".
            PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\006 Stammgruppen"


        Catch ex As Exception

        Finally
            If Not (cmdTMP Is Nothing) Then
                cmdTMP.Dispose()
            End If
        End Try

        Dim Frm_INF As New ANZINFO
        ' As an owned form the info window stays above this form and is tied to it, while Show
        ' keeps both forms usable at the same time.
        Me.AddOwnedForm(Frm_INF)
        Frm_INF.ShowInTaskbar = True
        Frm_INF.Text = "Gewerke/Warengruppen..."
        Try
            Frm_INF.Show()
            Frm_INF.Activate()

        Catch ex As Exception
            Dim FEHLER As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

            Return
        Finally

        End Try

    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        Call KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click
        ' The toolbar button reuses the menu handler, so both paths open the same dialog.
        tsm_QUICKY.PerformClick()

    End Sub

    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click
        'Ausnahmeweise mal als Modales Fenster
        Dim aaa As New QUICKY
        ' The dialog receives this form's name and a two-line caption built with vbCrLf.
        aaa.QUICKY_NAM = Me.Name
        aaa.QUICKY_BEZ = "006" & vbCrLf & "S t a m m g r u p p e n"
        aaa.ShowInTaskbar = False
        Try

            ' The form is disabled while the dialog is open. The Finally block re-enables it on
            ' both the normal and the error path.
            Me.Enabled = False
            aaa.AutoScroll = True
            aaa.ShowInTaskbar = False  'wichtig, sonst wird dietaskbar ÜBER das Systemmenü gelegt
            aaa.ShowDialog()
            aaa.Dispose()

        Catch ex As Exception
            Dim FEHLER As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' After the dialog closes, a non-empty FolgeProgramm triggers F7; otherwise the focus
        ' moves to F8.
        If FolgeProgramm = "" Then
            F8.Focus()
        Else
            F7.PerformClick()
        End If


    End Sub

    Private Sub F1_Click(sender As Object, e As EventArgs) Handles F1.Click
        ' F1 and B_NEU share the same "next number" logic.
        B_NEU.PerformClick()
    End Sub

    Private Sub B_NEU_Click(sender As Object, e As EventArgs) Handles B_NEU.Click
        '############################################################################################
        'Seit 20200529 den Previous H_NUMMER mit der SCHRITT-Numme hochzählen
        '############################################################################################

        Dim anz_stellen As Integer = H_NUMMER.Value.length
        ' The next number is the current H_NUMMER plus the step SCHRITT. Convert.ToInt32 throws if
        ' the sum lies outside the Int32 range, and this line runs before the Try block.
        Dim nextnumm As Integer = System.Convert.ToInt32(iBSInt(H_NUMMER.Value) + SCHRITT.Value)

        ' The zero-padded format keeps the digit count of the current text. For example, "0040"
        ' with step 10 gives "0050". A sum that needs more digits is not cut, so "9995" plus 10
        ' gives "10005". A length of 0 or more than 10 leaves H_NUMMER unchanged.
        If anz_stellen = 1 Then
            H_NUMMER.Value = nextnumm.ToString("0")
        ElseIf anz_stellen = 2 Then
            H_NUMMER.Value = nextnumm.ToString("00")
        ElseIf anz_stellen = 3 Then
            H_NUMMER.Value = nextnumm.ToString("000")
        ElseIf anz_stellen = 4 Then
            H_NUMMER.Value = nextnumm.ToString("0000")
        ElseIf anz_stellen = 5 Then
            H_NUMMER.Value = nextnumm.ToString("00000")
        ElseIf anz_stellen = 6 Then
            H_NUMMER.Value = nextnumm.ToString("000000")
        ElseIf anz_stellen = 7 Then
            H_NUMMER.Value = nextnumm.ToString("0000000")
        ElseIf anz_stellen = 8 Then
            H_NUMMER.Value = nextnumm.ToString("00000000")
        ElseIf anz_stellen = 9 Then
            H_NUMMER.Value = nextnumm.ToString("000000000")
        ElseIf anz_stellen = 10 Then
            H_NUMMER.Value = nextnumm.ToString("0000000000")
        End If

        ' ALT_NR must be read before dtKASGEW is replaced below, because the new query overwrites
        ' the current record. With no record loaded (a type without entries), template "0" is copied.
        Dim ALT_NR As String = "0"
        If dtKASGEW.Rows.Count > 0 Then ALT_NR = iBSStr(dtKASGEW.Rows(0).Item("NUMMER")).Trim

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            With cmd
                .Connection = cnnPGMKAIBS
                ' Looks up the stepped number within the same FIRMA and TYP. If it is missing,
                ' L_ANL_NEU creates it using ALT_NR; if it exists, L_ANZ shows it.
                .CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
                .Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                .Parameters.Add("NUMMER", OdbcType.Char).Value = H_NUMMER.Value
                .CommandType = CommandType.Text
            End With
            daKASGEW.SelectCommand = cmd
            ' A new DataTable replaces the old one, so the rows of the previous record are dropped
            ' before Fill.
            dtKASGEW = New DataTable
            dtKASGEW.Clear()
            daKASGEW.Fill(dtKASGEW)
            '--------------------------------------------------------------------
            If dtKASGEW.Rows.Count = 0 Then
                L_ANL_NEU(ALT_NR) 'als neue anlegen
            Else
                L_ANZ()
            End If
            '--------------------------------------------------------------------

        Catch ex As Exception
            ' Query errors are reported through Fehlermeldung, and the focus is still moved to
            ' BEZ1 afterwards.
            Dim FEHLER As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not (cmd Is Nothing) Then
                cmd.Dispose()
            End If
        End Try
        BEZ1.Focus()
    End Sub

    Private Sub tsm_TON_Click(sender As Object, e As EventArgs) Handles tsm_TON.Click
        ' When sound is switched off at login, the user gets an information message. SOUND is then
        ' called with TonProgrammEnde and 1000 in both cases.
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

        SOUND(TonProgrammEnde, 1000)
        tsm_OPTIONEN.ShowDropDown()
    End Sub

#End Region

End Class
