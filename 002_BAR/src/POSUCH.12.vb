' Exports the rows the user has marked in the OZANZ grid as a PDF report, as a plain Excel file,
' or as a semicolon-separated record file that is handed to an Excel template. The F8 handler
' first cuts the grid down to the marked rows by deleting every other row, so each later export
' step sees only what remains in OZANZ. Menu check states (tsm_EXART_PDF, tsm_EXART_EXCEL,
' tsm_MAKRO, tsm_SW, tsm_QUER, tsm_DRUZ) pick the steps, and the PDF and Excel parts can both run
' in one click. The macro path walks the rows in grid order, splits each OZ into levels with
' KAS113_LSHIFT, runs the L_EX calls when a level changes, and collects records in dtEX before
' writing them to a KAL113 file under TMPDIR. Messages are built in ASKText with PutItemID and
' shown by ASK, and the pressed answer is read afterwards from DollarStatus.
Imports System
Imports System.IO
Imports System.data
Imports System.Convert
Imports System.Drawing
Imports System.Windows.Forms

Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinScrollBar
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports Infragistics.Win.Printing
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports iBSWordWriter
Imports combit.ListLabel27
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Documents.Reports.Report.Section
Imports Infragistics.Documents.Reports.Report
Imports iBSWindowsControls2

Imports Infragistics.Win.UltraWinGrid.WordWriter

Partial Public Class POSUCH
    Inherits iBSForm

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        ' The button shows F8Farbe while the marking and row deletion run. The Refresh and the
        ' short sleep make that colour visible before the work starts; it is switched to
        ' F8_FARBE_H further down.
        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)

        ' Counts rows whose MARK cell is True. With no marked row an information message is shown
        ' and nothing is changed or exported.
        Dim Found As Integer = 0
        For Each l As Ultrawingrid.UltraGridRow In OZANZ.Rows
            If l.Cells("MARK").Value = True Then Found += 1
        Next
        If Found = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Positionen zum Export markiert!")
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
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Marked rows become selected and are scrolled into view, and unmarked rows are
        ' deselected, so the Selected flag decides which rows survive the deletion below.
        For Each l As Ultrawingrid.UltraGridRow In OZANZ.Rows
            If l.Cells("MARK").Value = True Then
                l.Selected = True
                l.Activated = True
                OZANZ.ActiveRowScrollRegion.ScrollRowIntoView(OZANZ.ActiveRow)
                ' With the macro option on, a marked row whose short text contains
                ' "***gesamtsumme" (any case, after trimming) is unmarked and deselected. It is
                ' then deleted with the unmarked rows and never reaches the export.
                If iBSStr(l.Cells("kurz").Value).Trim.ToLower.IndexOf("***gesamtsumme") >= 0 And tsm_MAKRO.Checked = True Then
                    l.Cells("MARK").Value = False
                    l.Selected = False
                    Continue For
                End If
            Else
                l.Selected = False
                Continue For
            End If
        Next
        ' Found now counts the selected rows. Only when at least one exists does the deletion loop
        ' run.
        Found = 0
        For Each l As Ultrawingrid.UltraGridRow In OZANZ.Rows
            If l.Selected = True Then Found += 1
        Next
        ' Deleting rows while enumerating OZANZ.Rows can skip rows or throw, so the pass runs
        ' inside a swallowed Try and is repeated. After each pass Found is recounted as the number
        ' of still unselected rows, and the loop ends once none is left. Delete(False) removes a
        ' row without a confirmation prompt.
        While Found > 0
            Try
                For Each l As Ultrawingrid.UltraGridRow In OZANZ.Rows
                    If l.Selected = False Then
                        l.Delete(False)
                        Continue For
                    End If
                Next
            Catch ex As Exception
            End Try
            Found = 0
            For Each l As Ultrawingrid.UltraGridRow In OZANZ.Rows
                If l.Selected = False Then Found += 1
            Next
        End While

        F8.BackColor = F8_FARBE_H
        Me.Refresh()

        ' An empty TMPDIR stops the export with an error message. All output file names below
        ' start with TMPDIR.
        If TMPDIR = "" Then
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
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        ' Base name for the PDF and plain Excel files, e.g. TMPDIR plus user name with ".pdf" or
        ' ".xls" appended.
        Dim DirName As String = TMPDIR & BENUTZER
        Dim pdfnamexls As String = ""
        Dim pfdnamepdf As String = ""
        Dim pfdnameword As String = ""

        '13.8.2019
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        '--> Flag setzen wenn PDF-Line....sofort und Gesamtsumme weglassen
        If tsm_SW.Checked = True Then
            ' Black-on-white mode: each cell's colours are overwritten so the export carries no
            ' grid colouring.
            Dim d As Infragistics.Win.UltraWinGrid.UltraGridCell
            For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                For Each d In r.Cells
                    d.Appearance.ForeColor = Color.Black
                    d.Appearance.BackColor = Color.White
                Next
            Next
        End If

        If tsm_EXART_PDF.Checked = True Then

            ' For PDF, KURZ line breaks become spaces and the text is cut to its first 40
            ' characters, keeping each row on one line. The Try guards values without a Length,
            ' such as Nothing.
            For Each l As Ultrawingrid.UltraGridRow In OZANZ.Rows
                l.Cells("KURZ").Value = iBSStr(l.Cells("KURZ").Value).Replace(vbCrLf, " ")
                Try
                    If l.Cells("KURZ").Value.Length > 40 Then l.Cells("KURZ").Value = l.Cells("KURZ").Value.Substring(0, 40)
                Catch ex As Exception
                End Try
            Next

        End If

        '******************************************************************************************************************
        '-->PDF-Datei erzeugen
        '******************************************************************************************************************
        If tsm_EXART_PDF.Checked = True Then

            ' StartMerker is True only for the span of the PDF export and is reset at the end of
            ' this block.
            StartMerker = True

            pfdnamepdf = DirName & ".pdf"
            ' An existing PDF of the same name is deleted first. If that fails (for example
            ' because it is open), a message is shown but the export still goes on.
            Try
                If File.Exists(pfdnamepdf) = True Then File.Delete(pfdnamepdf)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & pfdnamepdf & "'kann nicht geöffnet werden!")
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

            Me.iBS_SetStatusText("Export-->PDF aktiv...[-->" & pfdnamepdf & "]")
            Me.Refresh()

            Dim report As Infragistics.Documents.Reports.Report.Report
            report = New Infragistics.Documents.Reports.Report.Report()
            Dim section As Infragistics.Documents.Reports.Report.Section.ISection
            section = report.AddSection()
            Dim options As Infragistics.Documents.Reports.Report.Section.PageNumbering
            options = section.PageNumbering
            ' The footer template uses the report tokens [Page #] and [TotalPages] and adds
            ' today's date and PROJEKT_ANZ; numbering starts at 1 and includes the first page.
            options.Template = "Positionsliste - Seite [Page #] von [TotalPages] - " & System.DateTime.Today & " - " & PROJEKT_ANZ
            options.SkipFirst = False
            options.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
            options.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Center
            options.First = 1

            ' A4 paper, landscape when tsm_QUER is checked, otherwise portrait. The grid rows
            ' still present are exported into the section, the report is published as PDF, and
            ' PDF_Anzeige is called with the file.
            UltraGridDocumentExporter.TargetPaperSize = PageSizes.A4
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = PageOrientation.Portrait
            End If
            UltraGridDocumentExporter.Export(Me.OZANZ, section)
            report.Publish(pfdnamepdf, FileFormat.Pdf)
            PDF_Anzeige("A", pfdnamepdf)

            ' Only when WORD_Aufruf is set is the user asked whether to open the PDF in Word. Word
            ' is started only if ASK leaves DollarStatus at 2, with the path quoted so spaces
            ' survive.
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
                        ' A name without ".pdf" gets the extension appended before it is passed to
                        ' WINWORD.EXE. A start failure is handed to Fehlermeldung with the current
                        ' stack trace.
                        If pfdnamepdf.ToLower.IndexOf(".pdf") >= 0 Then
                            Diagnostics.Process.Start("WINWORD.EXE", """" & pfdnamepdf & """")
                        Else
                            Diagnostics.Process.Start("WINWORD.EXE", """" & pfdnamepdf & ".pdf""")
                        End If
                    Catch ex As Exception
                        Dim st1 As New StackTrace()
                        Dim f As New Fehlermeldung(st1, ex, False, "")
                    End Try
                End If
            End If

            StartMerker = False

        End If

        '******************************************************************************************************************
        '-->Excel-Datei erzeugen
        '******************************************************************************************************************
        Dim pfdname As String = ""
        Dim pdfnamexls_mit_FF As String = ""

        Dim SunaErg() As String
        Dim SunaKey As String = ""

        ' SunaKey is the second space-separated word of DD_SUNA's value, e.g. "A 17" gives "17".
        ' With fewer than two words, or no value, the exception is swallowed and SunaKey stays
        ' empty.
        Try
            SunaErg = DD_SUNA.Value.split(" "c)
            If SunaErg(1) <> "" Then
                SunaKey = SunaErg(1)
            End If
        Catch ex As Exception
        End Try

        ' The record-file path runs only with the macro and Excel options on and an empty SunaKey.
        ' Any other combination falls to the plain Excel export in the Else branch.
        If tsm_MAKRO.Checked = True And tsm_EXART_EXCEL.Checked = True And SunaKey = "" Then
            ' Clears the remembered level keys and texts and the running totals before the rows
            ' are walked, so the first row's levels all count as changed.
            start_s5 = ""
            start_s4 = ""
            start_s3 = ""
            start_s2 = ""
            start_s1 = ""
            start_t5 = ""
            start_t4 = ""
            start_t3 = ""
            start_t2 = ""
            start_t1 = ""
            gp1 = 0
            gp2 = 0
            gp3 = 0
            gp4 = 0
            gpl = 0

            Dim MkgKlammer As String = ""
            Dim ch As String = Chr(34).ToString

            Dim Verm_Erg As String = ""
            Dim KvsLv As Decimal = 0
            Dim LvsEP As Decimal = 0
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++



            For Each l As Ultrawingrid.UltraGridRow In OZANZ.Rows

                '--> OZ auflösen
                KAS113.KAS113_LSHIFT(l.Cells("OZ__").Value, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1,
                G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                MitDruckOZ = ""
                ' With tsm_DRUZ checked, the DRUZ cell becomes the OZ written into position
                ' records, and those records use the shorter layout without EP.
                If tsm_DRUZ.Checked = True Then MitDruckOZ = l.Cells("DRUZ").Value
                '---a----
                If G_ST5 = start_s5 Then GoTo weiter_s1 '---->5.Kapitel
                L_EX210()
                L_EX220()
                L_EX230()
                L_EX240()
                L_EX250()
                L_EX150(l.Cells("KURZ").Value)
weiter_s1:
                '--b----
                KAS113.KAS113_LSHIFT(l.Cells("OZ__").Value, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1,
            G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                If G_ST4 = start_s4 Then GoTo weiter_s2 '---->4.Kapitel
                L_EX210()
                L_EX220()
                L_EX230()
                L_EX240()
                L_EX140(l.Cells("KURZ").Value)
weiter_s2:
                '---c---
                KAS113.KAS113_LSHIFT(l.Cells("OZ__").Value, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1,
             G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                If G_ST3 = start_s3 Then GoTo weiter_s3 '---->3.Kapitel
                L_EX210()
                L_EX220()
                L_EX230()
                L_EX130(l.Cells("KURZ").Value)
weiter_s3:
                '---d---
                KAS113.KAS113_LSHIFT(l.Cells("OZ__").Value, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1,
            G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                If G_ST2 = start_s2 Then GoTo weiter_s4 '---->2.Kapitel
                L_EX210()
                L_EX220()
                L_EX120(l.Cells("KURZ").Value)
weiter_s4:
                '---e----
                KAS113.KAS113_LSHIFT(l.Cells("OZ__").Value, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1,
           G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                If G_ST1 = start_s1 Then GoTo weiter_s5 '---->1.Kapitel
                L_EX210()
                L_EX110(l.Cells("KURZ").Value)
weiter_s5:
                '-->Position?
                If G_POS <> "" Then
                    ' The quantity bracket comes from EPZI, or from EPKA when EPZI is zero, e.g.
                    ' EPZI 0 and EPKA "1.250" gives "1.250", which becomes "1250" after the dot
                    ' removal below.
                    If iBSDec(l.Cells("EPZI").Value) = 0 Then
                        MkgKlammer = iBSStr(l.Cells("EPKA").Value).Trim
                    Else
                        MkgKlammer = iBSStr(l.Cells("EPZI").Value).Trim
                    End If
                    '15.8.2019
                    Verm_Erg = l.Cells("PART").Value
                    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    '-->"." weg....in LVM und MEP
                    Try
                        ' Dots are stripped from LVME, the bracket and GPLV before they are
                        ' written. Each Try swallows values that are not strings.
                        l.Cells("LVME").Value = l.Cells("LVME").Value.replace(".", "")
                    Catch ex As Exception
                    End Try
                    Try
                        MkgKlammer = MkgKlammer.Replace(".", "")
                    Catch ex As Exception
                    End Try

                    '--> Einheitspreis
                    Try
                        l.Cells("GPLV").Value = l.Cells("GPLV").Value.replace(".", "")
                    Catch ex As Exception
                    End Try

                    ' Semicolons become commas because ";" separates the record fields. Line
                    ' breaks become spaces so a record stays on one line. Double quotes become two
                    ' single quotes because the OZ and text fields are wrapped in Chr(34).
                    l.Cells("KURZ").Value = iBSStr(l.Cells("KURZ").Value).Trim.Replace(";", ",")
                    'Mit Enter, wegen Exceltabelle
                    l.Cells("KURZ").Value = iBSStr(l.Cells("KURZ").Value).Trim.Replace(vbCrLf, " ")
                    l.Cells("KURZ").Value = iBSStr(l.Cells("KURZ").Value).Trim.Replace(Chr(34), "''")
                    '---e----
                    If MitDruckOZ = "" Then
                        '----
                        If tsm_MAKRO.Checked = True Then '--> Makrovariante ohne Drucken der OZ
                            ' An empty PART value is written as "N".
                            If Verm_Erg = "" Then Verm_Erg = "N"
                            Dim EP As Decimal = 0
                            Dim Verm_Erg_LV As String = ""

                            Try
                                ' EP is the unit value GEST divided by LVME, e.g. GEST 150 and
                                ' LVME 3 give 50. With LVME zero, GEST itself is used.
                                If iBSDec(l.Cells("LVME").Value) = 0 Then
                                    EP = iBSDec(l.Cells("GEST").Value)
                                Else
                                    EP = iBSDec(l.Cells("GEST").Value) / iBSDec(l.Cells("LVME").Value)
                                End If
                                KvsLv = 0
                                Verm_Erg_LV = ""
                                ' Record layout: P; "OZ"; "text"; DIMA; LVME; bracket; PROA; GPLV
                                ' with group separators and two decimals; PART; EP; two LV fields
                                ' written as empty and 0. If building it throws, the catch writes
                                ' the same record with EP set to 0.
                                dtEX.Rows.Add("P;" & ch & l.Cells("DROZ").Value & ch & ";" & ch & l.Cells("KURZ").Value & ch & ";" & l.Cells("DIMA").Value & ";" & l.Cells("LVME").Value & ";" & MkgKlammer & ";" & l.Cells("PROA").Value & ";" & iBSDec(l.Cells("GPLV").Value).ToString("###,###,##0.00") & ";" & Verm_Erg & ";" & EP & ";" & Verm_Erg_LV & ";" & KvsLv & ";")
                            Catch ex As Exception
                                EP = 0
                                KvsLv = 0
                                Verm_Erg_LV = ""
                                dtEX.Rows.Add("P;" & ch & l.Cells("DROZ").Value & ch & ";" & ch & l.Cells("KURZ").Value & ch & ";" & l.Cells("DIMA").Value & ";" & l.Cells("LVME").Value & ";" & MkgKlammer & ";" & l.Cells("PROA").Value & ";" & iBSDec(l.Cells("GPLV").Value).ToString("###,###,##0.00") & ";" & Verm_Erg & ";" & EP & ";" & Verm_Erg_LV & ";" & KvsLv & ";")
                            End Try
                        Else
                            '--->OZ drucken
                            dtEX.Rows.Add("P;" & ch & MitDruckOZ & ch & ";" & ch & l.Cells("KURZ").Value & ch & ";" & l.Cells("DIMA").Value & ";" & l.Cells("LVME").Value & ";" & MkgKlammer & ";" & l.Cells("PROA").Value & ";" & l.Cells("GPLV").Value & ";" & Verm_Erg & ";")
                        End If
                    Else
                        '----
                        dtEX.Rows.Add("P;" & ch & MitDruckOZ & ch & ";" & ch & l.Cells("KURZ").Value & ch & ";" & l.Cells("DIMA").Value & ";" & l.Cells("LVME").Value & ";" & MkgKlammer & ";" & l.Cells("PROA").Value & ";" & l.Cells("GPLV").Value & ";" & Verm_Erg & ";")
                        '----
                    End If
                    ' The position price is added to every total from gp1 down to the deepest OZ
                    ' level that is non-zero, e.g. G_OZST5 = 0 and G_OZST3 > 0 adds GPLV to gp1,
                    ' gp2 and gp3.
                    If G_OZST5 > 0 Then
                        gp1 += iBSDec(l.Cells("GPLV").Value)
                        gp2 += iBSDec(l.Cells("GPLV").Value)
                        gp3 += iBSDec(l.Cells("GPLV").Value)
                        gp4 += iBSDec(l.Cells("GPLV").Value)
                        gp5 += iBSDec(l.Cells("GPLV").Value)
                    ElseIf G_OZST4 > 0 Then
                        gp1 += iBSDec(l.Cells("GPLV").Value)
                        gp2 += iBSDec(l.Cells("GPLV").Value)
                        gp3 += iBSDec(l.Cells("GPLV").Value)
                        gp4 += iBSDec(l.Cells("GPLV").Value)

                    ElseIf G_OZST3 > 0 Then
                        gp1 += iBSDec(l.Cells("GPLV").Value)
                        gp2 += iBSDec(l.Cells("GPLV").Value)
                        gp3 += iBSDec(l.Cells("GPLV").Value)
                    ElseIf G_OZST2 > 0 Then
                        gp1 += iBSDec(l.Cells("GPLV").Value)
                        gp2 += iBSDec(l.Cells("GPLV").Value)
                    ElseIf G_OZST1 > 0 Then
                        gp1 += iBSDec(l.Cells("GPLV").Value)
                    End If
                End If
            Next

            ' After the last row, the L_EX closing sequence is run according to the highest
            ' non-empty level of that last row, then an "S" end record is added.
            If tsm_MAKRO.Checked = True Then
                If G_ST5 <> "" Then
                    L_EX210()
                    L_EX220()
                    L_EX230()
                    L_EX240()
                    L_EX250()
                ElseIf G_ST4 <> "" Then
                    L_EX210()
                    L_EX220()
                    L_EX230()
                    L_EX240()
                ElseIf G_ST3 <> "" Then
                    L_EX210()
                    L_EX220()
                    L_EX230()
                ElseIf G_ST2 <> "" Then
                    L_EX210()
                    L_EX220()
                ElseIf G_ST1 <> "" Then
                    L_EX210()
                End If
                dtEX.Rows.Add("S")
            Else
                If gp1 > 0 Then dtEX.Rows.Add("S1;" & ch & start_s1 & ch & ";" & ch & start_t1 & ch & ";;;;;" & gp1.ToString("########0.00"))
                If gp2 > 0 Then dtEX.Rows.Add("S2;" & ch & start_s2 & ch & ";" & ch & start_t2 & ch & ";;;;;" & gp2.ToString("########0.00"))
                If gp3 > 0 Then dtEX.Rows.Add("S3;" & ch & start_s3 & ch & ";" & ch & start_t3 & ch & ";;;;;" & gp3.ToString("########0.00"))
                If gp4 > 0 Then dtEX.Rows.Add("S4;" & ch & start_s4 & ch & ";" & ch & start_t4 & ch & ";;;;;" & gp4.ToString("########0.00"))
                If gp5 > 0 Then dtEX.Rows.Add("S5;" & ch & start_s5 & ch & ";" & ch & start_t5 & ch & ";;;;;" & gp5.ToString("########0.00"))
                dtEX.Rows.Add("S")
            End If

            '--> CSV-Datei öffnen
            Dim pfdname_kal113 As String = TMPDIR & "\KAL113_" & AppVar.BENUTZER
            ' An old KAL113 file is deleted first. If the delete throws, for example because
            ' another program holds the file, the export stops with a message.
            Try
                File.Delete(pfdname_kal113)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Zugriff auf die Ausgabedatei:")
                PutItemID(ASKText, "T1", pfdname_kal113)
                PutItemID(ASKText, "T2", "Die Ausgabedatei wird von einem anderen Programm benutzt!")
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
            End Try

            Dim Saetze As String = ""
            ' Each dtEX record is written as one CRLF-terminated line. German umlauts, ß, m² and
            ' m³ are replaced by ASCII spellings, and embedded line breaks by spaces, before
            ' writing.
            Dim Tw As StreamWriter = File.CreateText(pfdname_kal113)
            For Each r As DataRow In dtEX.Rows
                '--> 18.10.2019
                Saetze = iBSStr(r("SATZ")).Trim
                Saetze = Saetze.Replace("ä", "ae")
                Saetze = Saetze.Replace("ö", "oe")
                Saetze = Saetze.Replace("ü", "ue")
                Saetze = Saetze.Replace("Ä", "Ae")
                Saetze = Saetze.Replace("Ö", "Oe")
                Saetze = Saetze.Replace("Ü", "Ue")
                Saetze = Saetze.Replace("ß", "ss")
                Saetze = Saetze.Replace("m²", "m2")
                Saetze = Saetze.Replace("m³", "m3")
                '14.12.22
                Saetze = Saetze.Replace(vbCrLf, " ")

                Tw.Write(Saetze + vbCrLf)
            Next
            Tw.Close()
            System.Threading.Thread.Sleep(200)

            Dim Pfdname_KAS_Schablone As String = ExcelVerzeichnis & "\KASEX113.XLS"
            ' The path goes onto the clipboard for the user to paste into the input that the
            ' template asks for. The message below tells them how when the macro option is on.
            System.Windows.Forms.Clipboard.SetText(TMPDIR & "KAL113_" & AppVar.BENUTZER)

            If tsm_MAKRO.Checked = True Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In der folgenden Eingabe den angezeigten Pfadnamen markieren und mit")
                PutItemID(ASKText, "T1", "'Strg+V' (Ctrl+V) aus der Zwischenablage einfügen, dann auf 'Weiter'!")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "Die dann folgende Abfrage (...weitere Einstellungen...) mit 'Ja' quittieren")
                PutItemID(ASKText, "T4", "und danach wieder auf 'Weiter'.")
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
            End If
            ' Opens the KASEX113.XLS template from ExcelVerzeichnis through OUTEXCEL, then
            ' triggers F7. This path skips the status and cursor reset done in the Else branch.
            OUTEXCEL(Pfdname_KAS_Schablone, "")
            F7.PerformClick()


        Else
            If tsm_EXART_EXCEL.Checked = True Then
                ' Plain export: an existing file of the same name is deleted first, with a message
                ' on failure. The rows left in OZANZ are then written to "<TMPDIR><user>.xls" and
                ' Excel is started on it. Errors go to Fehlermeldung.
                pdfnamexls = DirName & ".xls"
                Try
                    If File.Exists(pdfnamexls) = True Then File.Delete(pdfnamexls)
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & pdfnamexls & "'kann nicht geöffnet werden!")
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


                    Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & pdfnamexls & "]")
                    Me.Refresh()
                    ' Exports the rows still in the grid and opens the file in Excel. Any failure
                    ' here is reported by Fehlermeldung.
                    UltraGridExcelExporter.Export(Me.OZANZ, pdfnamexls)
                    Diagnostics.Process.Start("excel.exe", """" & pdfnamexls & """")
                Catch ex As Exception
                    Dim st1 As New StackTrace()
                    Dim f As New Fehlermeldung(st1, ex, False, "")
                End Try

            End If

            '18. 11.2022
            F3.PerformClick()

            Me.iBS_SetStatusText("")
            Me.Refresh()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow

        End If

    End Sub


End Class
