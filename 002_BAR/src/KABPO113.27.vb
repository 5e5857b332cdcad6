' Handles F8 in one of three ways, chosen in order, with each earlier branch leaving the handler.
' When ebene is 1, it rebuilds a key from the H_ST5…H_IND fields through KAS113_RSHIFT and shows
' it with L_ANZ_OZ. When DRANZ_MERKER is set, it exports the DRANZ grid to Excel and/or PDF under
' TMPDIR and opens the result. Otherwise it evaluates "#" formula lines in NOTIZ into a quantity,
' saves through L_SPEICHERN, refreshes the list or tree, and advances H_POS by SCHRITT. It then
' looks the new OZ up in KABPOS to show an existing row or open a new one. All dialogs are built
' into ASKText with PutItemID, shown by ASK, and the answer is read back from DollarStatus.
Imports iBSGLModule
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.IO
Imports System.Threading
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.WordWriter
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Documents.Reports.Report.Section
Imports Infragistics.Documents.Reports.Report
Imports System.Math
Imports AloahaZUGFeRD
Imports VS.GL.KontolisteSA
Imports iBS.GL.Kostenstellen
Imports iBS.GL.Projekte
Imports BAR.KontolisteSA
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.GL
Imports System.Data.OleDb.OleDbException
Imports GL
Imports GL.KontlisteKL
Imports combit
Imports BAR.BAR
Imports VS.GL
Imports iBS.Modules
Imports CYLARIA.ENTW
Imports VS.APP.AuftragsEingang

Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Branch order matters: the ebene check runs before export mode, and export mode runs before
    ''' saving, so an F8 press while ebene is 1 never saves and never exports.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        Dim PFAD As String
        Dim PFAD_xls As String
        Dim PFAD_pdf As String

        ' No save happens here; G_S1 goes in empty together with the level and position field
        ' values, and whatever it holds after KAS113_RSHIFT is what L_ANZ_OZ displays.
        If ebene = 1 Then
            Dim G_S1 As String = ""
            Dim G_S2 As String = ""
            KAS113_RSHIFT(G_S1, G_S2, H_ST5.Value, H_ST4.Value, H_ST3.Value, H_ST2.Value, H_ST1.Value, H_POS.Value, H_IND.Value)
            L_ANZ_OZ(G_S1)
            LV_MENGE.Focus()
            Exit Sub
        End If

        ' Both export formats share one base name, TMPDIR followed by the user name, so repeated
        ' exports by the same user reuse the same .xls and .pdf files, which is why each is
        ' deleted before writing.
        PFAD = TMPDIR & AppVar.BENUTZER
        PFAD_xls = ""
        PFAD_pdf = ""


        ' With neither format ticked, Excel is forced on so the export step always produces a
        ' file.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If

        If DRANZ_MERKER = True Then

            DRANZ_PANEL.Width = 844
            DRANZ_PANEL.Height = 565
            DRANZ_PANEL.Location = New Point(13, 9)

            ' The wait cursor stays until the cleanup block after both exports, whichever formats
            ' ran.
            Cursor.Current = Cursors.WaitCursor

            If tsm_EXART_EXCEL.Checked = True Then

                PFAD_xls = PFAD & ".xls"

                Try
                    ' A failed delete, typically because the file is still open, only shows an
                    ' information dialog; the export below still runs, and if it fails it is
                    ' reported by its own catch.
                    If System.IO.File.Exists(PFAD_xls) = True Then
                        System.IO.File.Delete(PFAD_xls)
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & PFAD_xls & "'kann nicht geöffnet werden!")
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
                    iBS_SetStatusText("Starten von Excel aktiv...[-->" & PFAD_xls & "]")

                    ' The grid is written to the file first and Excel is started afterwards with
                    ' the path as its argument; any error in either call is passed to
                    ' GL.Fehlermeldung together with a fresh StackTrace and is not rethrown.
                    UltraGridExcelExporter.Export(DRANZ, PFAD_xls)
                    System.Diagnostics.Process.Start("excel.exe", PFAD_xls)

                Catch ex As Exception
                    Dim ST_Trace As New StackTrace()
                    Dim F01 As New GL.Fehlermeldung(ST_Trace, ex, False, "")

                End Try


            End If

            'pdf Anteil
            If tsm_EXART_PDF.Checked = True Then
                PFAD_pdf = PFAD & ".pdf"

                Try
                    If System.IO.File.Exists(PFAD_pdf) = True Then
                        System.IO.File.Delete(PFAD_pdf)
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & PFAD_pdf & "'kann nicht geöffnet werden!")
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

                ' nichts_machen stays True for the whole PDF step and is reset only after both
                ' nested Try blocks have finished.
                nichts_machen = True
                iBS_SetStatusText("Export-->PDF aktiv...[-->" & PFAD_pdf & "]")
                Dim PDF_Report As Report = New Report()

                Dim PDFSect As ISection = PDF_Report.AddSection()

                Dim pagesel As PageNumbering = PDFSect.PageNumbering
                ' [Page #] and [TotalPages] are placeholders that the Infragistics report engine
                ' fills in on publish, so each footer reads as the form caption, page x of total,
                ' today's date and the project value.
                pagesel.Template = Me.Text & " - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & A_PROJEKT.Value
                pagesel.SkipFirst = False
                pagesel.Alignment.Vertical = CType(4, Alignment)
                pagesel.Alignment.Horizontal = CType(0, Alignment)
                pagesel.First = 1

                ' The paper is always A4; only the orientation depends on tsm_QUER.
                UltraGridDocumentExporter.TargetPaperSize = PageSizes.A4

                If tsm_QUER.Checked = True Then
                    UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape

                Else
                    UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
                End If

                ' The grid has to be exported into the section before Publish, because Publish
                ' writes the file from the report's sections.
                UltraGridDocumentExporter.Export(DRANZ, PDFSect)

                Try
                    ' If Publish or PDF_Anzeige throws, the outer catch falls back to starting
                    ' AcroRd32.exe with the same path.
                    PDF_Report.Publish(PFAD_pdf, Infragistics.Documents.Reports.Report.FileFormat.PDF)

                    PDF_Anzeige("A", PFAD_pdf)

                    ' The Word prompt appears only when WORD_Aufruf is set; B0 is "Nein" and B1 is
                    ' "Ja", and Word is started only when ASK leaves DollarStatus at 2.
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
                                ' PFAD_pdf is always built with ".pdf" above, so the first branch
                                ' is the one taken; Chr(34) quotes keep a path containing spaces
                                ' as a single argument.
                                If PFAD_pdf.ToLower.IndexOf(".pdf") >= 0 Then

                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PFAD_pdf & (Chr(34)))
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PFAD_pdf & ".pdf" & (Chr(34)))
                                End If
                            Catch ex As Exception
                                Dim ST_Trace As New StackTrace()
                                Dim F01 As New GL.Fehlermeldung(ST_Trace, ex, False, "")
                            End Try
                        End If
                    End If

                Catch ex As Exception

                    ' This fallback repeats the same Word prompt; if starting the reader itself
                    ' throws, the inner bare Catch shows a message naming the configured PDFVIEWER
                    ' instead.
                    Try
                        System.Diagnostics.Process.Start("AcroRd32.exe", PFAD_pdf)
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
                                    If PFAD_pdf.ToLower.IndexOf(".pdf") >= 0 Then

                                        System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PFAD_pdf & (Chr(34)))
                                    Else
                                        System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PFAD_pdf & ".pdf" & (Chr(34)))
                                    End If
                                Catch ex1 As Exception
                                    Dim ST_Trace As New StackTrace()
                                    Dim F01 As New GL.Fehlermeldung(ST_Trace, ex1, False, "")
                                End Try
                            End If
                        End If

                    Catch
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Datei '" & PFAD_pdf & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & Chr(13) & Chr(10) & PDFVIEWER & Chr(13) & Chr(10) & "eingestellt!")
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
                    End Try

                End Try
                nichts_machen = False
            End If

            ' Clearing DRANZ_MERKER sends the next F8 back to the normal save path, and the export
            ' panel and grid are hidden again.
            iBS_SetStatusText("")
            Me.Refresh()
            Cursor.Current = Cursors.Arrow
            DRANZ_MERKER = False

            DRANZ_PANEL.Hide()
            DRANZ.Hide()

            Exit Sub
        End If

        ' Notes are processed only when one of the two note flags is set and NOTIZ has a value.
        If (LVMNotiz Or VAMNotiz) And NOTIZ.Value <> Nothing Then
            ' The appended line break ends the last line and leaves an extra final element in
            ' n_lines, which the rebuild loop below stops before.
            NOTIZ.Value = NOTIZ.Value & vbCrLf
            Dim n_lines As String() = NOTIZ.Value.split(Chr(13) & Chr(10))

            Dim L_Line As String = ""
            Dim L_16s As Decimal = 0
            Dim L_Wert As Decimal = 0
            ' The loop ends at the first blank line, or when indexing past n_lines throws and the
            ' catch exits it; lines starting with "#" are formulas, and all other lines are kept
            ' as trimmed text.
            For index = 0 To 1000
                Try

                    L_Line = iBSStr(n_lines(index)).Trim
                    If L_Line = "" Then Exit For
                    'jetzt die gleichung auswerten und nach Decimal formatieren
                    If L_Line.Substring(0, 1) = "#" Then

                        'die rechenstr heraus holen (Comment geht verloren!!!)
                        If L_Line.IndexOf("=") >= 0 Then
                            ' Taking the text from position 1 up to "=" drops the "#" and any
                            ' earlier result, so every formula is recalculated each time: for
                            ' "#2*3=5", IndexOf("=") is 4, so Substring(1, 3) yields "2*3".
                            L_Line = L_Line.Substring(1, L_Line.IndexOf("=") - 1)
                        Else
                            L_Line = L_Line.Substring(1, L_Line.Length - 1)
                        End If

                        'calc that one
                        rechner1 = New rechnen
                        Try
                            ' Each result is rounded to three places with midpoints away from
                            ' zero, so 1.2345 becomes 1.235; the rounded value is both added to
                            ' L_16s and written back into the line, e.g. "#2*3=6.000" if Eval
                            ' returns 6.
                            L_Wert = Math.Round(rechner1.Eval(L_Line, GRADEINGABEN), 3, MidpointRounding.AwayFromZero)
                            L_16s = L_16s + L_Wert
                            'das Ergebnis integrieren
                            n_lines(index) = "#" & L_Line & "=" & L_Wert.ToString("#####0.000")

                        Catch ex As Exception
                            ' An evaluation error shows the failing expression and leaves the
                            ' handler at once, so nothing is saved and no quantity is changed.
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Fehler bei der Auswertung von:")
                            PutItemID(ASKText, "T1", L_Line)
                            PutItemID(ASKText, "T2", "Bitte überprüfen!")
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

                    Else
                        n_lines(index) = L_Line
                    End If

                Catch ex As Exception
                    Exit For
                End Try
            Next


            ' NOTIZ is rebuilt from n_lines joined by CR/LF, stopping at the last element, so the
            ' line break added above does not build up over repeated presses.
            NOTIZ.Value = Nothing
            For index = 0 To 1000
                Try
                    If index = n_lines.Length - 1 Then Exit For
                    If index > 0 Then NOTIZ.Value = NOTIZ.Value & vbCrLf
                    NOTIZ.Value = NOTIZ.Value & n_lines(index)

                Catch ex As Exception
                    Exit For 'the end
                End Try
            Next

            ' A sum of zero leaves the quantity untouched; when both flags are set, LV_MENGE takes
            ' precedence over VA_MENGE.
            If L_16s = 0 Then
            Else
                If LVMNotiz Then
                    LV_MENGE.Value = L_16s
                ElseIf VAMNotiz Then
                    VA_MENGE.Value = L_16s
                End If
            End If

        End If

        Dim S_OZ As String

        ' The button is recoloured and the form refreshed, with a 100 ms pause so the colour
        ' change is visible during the save before the colour is set back.
        F8.BackColor = F8Farbe
        Me.Refresh()
        Thread.Sleep(100)
        L_SPEICHERN()
        PROJEKT_REF = PROJEKT_REO
        F8.BackColor = F8_FARBE_H

        ' S_OZ is taken from LEPO after the save and drives both the refresh below and the display
        ' of the current position.
        S_OZ = LEPO
        ' One of three refresh routes runs: CB_ERMO sets oz_bis and calls L_OZ_LIST; tsm_DYNDS
        ' with G_OZST1 > 0 calls L_OZANZ_UP and ignores its errors; otherwise L_OZ_TREE runs with
        ' nichts_machen set.
        If CB_ERMO.Checked = True Then
            oz_bis = S_OZ
            L_OZ_LIST()
        Else

            If tsm_DYNDS.Checked = True And G_OZST1 > 0 Then
                Try
                    L_OZANZ_UP()

                Catch ex As Exception

                End Try

            Else
                nichts_machen = True

                L_OZ_TREE()

                If PROJEKT_NR = PROJEKT_REF Then
                    'nichts
                End If

                nichts_machen = False
            End If
        End If
        ' Setting ebene to 1 makes the next F8 press take the first branch of this handler.
        ebene = 1
        L_SCHALTEN()
        L_ANZ_OZ(S_OZ)

        ' Focus goes to the highest level field that is in use (its G_OZST count above zero) and
        ' still empty, checking level 4 down to level 1; when none qualifies, H_POS gets it.
        If H_ST4.Value = "" And G_OZST4 > 0 Then
            H_ST4.Focus()
        ElseIf H_ST3.Value = "" And G_OZST3 > 0 Then
            H_ST3.Focus()
        ElseIf H_ST2.Value = "" And G_OZST2 > 0 Then
            H_ST2.Focus()
        ElseIf H_ST1.Value = "" And G_OZST1 > 0 Then
            H_ST1.Focus()
        Else
            H_POS.Focus()
        End If

        If tsm_POLI.Checked = True Then
            nichts_machen = True


            ' The same grid action is performed once for tsm_POLI_1 and twice for tsm_POLI_2,
            ' under nichts_machen.
            If tsm_POLI_1.Checked = True Then
                OZANZ.PerformAction(CType(1, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)

            ElseIf tsm_POLI_2.Checked = True Then
                OZANZ.PerformAction(CType(1, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
                OZANZ.PerformAction(CType(1, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
            End If
            nichts_machen = False

        End If

        ' Auto-advance needs both a position and a non-zero step: with H_POS "0010", SCHRITT 10
        ' and G_OZPOS 4, the new number 20 becomes "20" and is then padded to "0020".
        If H_POS.Value = "" Or SCHRITT.Value = 0 Then
            Exit Sub
        End If

        Dim INT_POS As Integer
        INT_POS = iBSInt(H_POS.Value)
        INT_POS = INT_POS + SCHRITT.Value
        H_POS.Value = INT_POS.ToString

        ' If the new number has more digits than G_OZPOS allows, e.g. 9990 + 10 = 10000 with
        ' G_OZPOS 4, the user is told, the step is subtracted again and focus returns to H_POS.
        If H_POS.TextLength > G_OZPOS Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die maximale Positionsnummer ist überschritten!")
            PutItemID(ASKText, "T1", "Maximale Stellenanzahl der Positionsnummer = " & G_OZPOS & " Stellen.")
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

            INT_POS = iBSInt(H_POS.Value)
            INT_POS = INT_POS - SCHRITT.Value
            H_POS.Value = INT_POS.ToString
            H_POS.Focus()
            Exit Sub

        End If

        Dim LENGTH_POS As Integer
        LENGTH_POS = H_POS.Text.Length
        ' The If guard is needed because Do…Loop Until runs its body at least once; without it a
        ' full-length number would still get a zero prefixed.
        If LENGTH_POS < G_OZPOS Then
            Do
                H_POS.Text = "0" & H_POS.Text
                LENGTH_POS = LENGTH_POS + 1
            Loop Until LENGTH_POS >= G_OZPOS
        End If


        Dim G_S As String = ""
        ' After this call S_OZ holds the key looked up below and used for display, now built from
        ' the advanced position.
        KAS113_RSHIFT(S_OZ, G_S, H_ST5.Value, H_ST4.Value, H_ST3.Value, H_ST2.Value, H_ST1.Value, H_POS.Value, H_IND.Value)


        ' ODBC binds "?" markers by position, so the parameters must be added in the order FIRMA,
        ' PROJEKT, OZ; their names are not used for matching.
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = S_OZ
            cmd.CommandType = CommandType.Text

            daKABPOS.SelectCommand = cmd

            ' A fresh DataTable for each lookup means rows from earlier lookups cannot make this
            ' position look existing.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' If the position already exists, it is shown instead of being opened as new; focus
            ' goes to H_POS when CB_SCHRITT is checked and to LV_MENGE otherwise.
            If dtKABPOS.Rows.Count > 0 Then

                L_ANZ_OZ(S_OZ)

                If CB_SCHRITT.Checked = True Then
                    H_POS.Focus()
                Else
                    LV_MENGE.Focus()
                End If

                Exit Sub
            End If

        Catch ex As Exception
            ' A query error is logged and the handler exits, so no new position is opened after a
            ' failed lookup.
            Dim ST_Trace As New StackTrace()
            Dim F01 As New GL.Fehlermeldung(ST_Trace, ex, False, "")
            Exit Sub
        Finally
            ' Finally disposes the command on every path, including both Exit Sub branches inside
            ' the Try.
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If

        End Try

        ' This is reached when no row is found, so the position is opened as new.
        nicht_da_oz = True

        ' L_ANZ_NEU runs after nicht_da_oz is set, and focus then follows the same CB_SCHRITT rule
        ' as for an existing position.
        L_ANZ_NEU()

        If CB_SCHRITT.Checked = True Then
            H_POS.Focus()
        Else
            LV_MENGE.Focus()
        End If


    End Sub

End Class
