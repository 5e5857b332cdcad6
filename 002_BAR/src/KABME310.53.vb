' Reacts to menu and button clicks on a form that shows quantity determination data. Option items
' change display settings, redraw through L_ME_ANZ, L_OZ_LIST or L_HOLE_BL and reopen the options
' drop-down. The PDF export first triggers the BSU toolbar button, then exports the BSANZ grid
' into a paged A4 report, shows it and can pass it to Word. Another action lists every KABMED row
' flagged 'S' in a text file and, after confirmation, clears that flag. Every user message is
' built the same way: ASKText is reset and filled through PutItemID with text keys T0 to T5,
' button keys B0 to B5 and BI, then DollarStatus is set to 0 and ASK is called, after which
' DollarStatus holds the answer.
Imports GL

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "--------------------Stand der Programmänderung"
    '21.04.2011
    'Kostenträger-Anbindung

    '24.01.2013 Änderungen wegen Umzug - Übernahme 23.07.2014

    '03.12.2014 - Sortierung alle Bereiche

    '07.04.2020 - Änderung Positionspeicherung!
#End Region 'Stand der Programmänderung

    Private Sub tsm_POLI_VAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_POLI_VAR.Click
        ' A click on an unchecked item only sets the check mark; a click on an already checked
        ' item clears the 25 and 50 alternatives, rebuilds the list through L_OZ_LIST and reopens
        ' the menus.
        If tsm_POLI_VAR.Checked = False Then
            tsm_POLI_VAR.Checked = True
        Else
            tsm_POLI_25.Checked = False
            tsm_POLI_50.Checked = False
            Call L_OZ_LIST()
            ' Reopening both the options menu and its POLI submenu keeps the menu chain open after
            ' the click, so the user can go on changing options.
            tsm_OPTIONEN.ShowDropDown()
            tsm_POLI.ShowDropDown()
        End If
    End Sub
    Private Sub tsm_NOR_FETT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NOR_FETT.Click
        ' The four FETT handlers differ only in which submenu they reopen; each redraws through
        ' L_ME_ANZ first, so the change is visible while the menu stays open.
        Call L_ME_ANZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_NOR.ShowDropDown()
    End Sub
    Private Sub tsm_HIL_FETT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_HIL_FETT.Click
        Call L_ME_ANZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_HIL.ShowDropDown()
    End Sub
    Private Sub tsm_KOM_FETT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KOM_FETT.Click
        Call L_ME_ANZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_KOM.ShowDropDown()
    End Sub
    Private Sub tsm_SUM_FETT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SUM_FETT.Click
        Call L_ME_ANZ()
        tsm_OPTIONEN.ShowDropDown()  'Submenue darf nicht geschlossen werden
        tsm_SUM.ShowDropDown()  'Submenue darf nicht geschlossen werden
    End Sub
    Private Sub tsm_TON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TON.Click
        ' SoundOnOff is false when sound was switched off at login. The user is told so, but the
        ' tone below is played in both cases.
        If SoundOnOff = False Then
            ASKText = "" : PutItemID(ASKText, "T0", "Sie haben die Tonausgabe im Login deaktiviert!")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "I")
            DollarStatus = 0 : ASK()
        End If
        'nur zum testen
        SOUND(TonProgrammEnde, 1000)
        tsm_OPTIONEN.ShowDropDown()  'Submenue darf nicht geschlossen werden
    End Sub
    Private Sub B_BSU_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_BSU_PDF.Click
        '========================================================================================
        'entspricht dem Button 'BSU' und gibt zusätzlich noch die bauseitigen ME-Positionen aus
        '========================================================================================
        Cursor.Current = Cursors.WaitCursor
        ' The BSU toolbar button is clicked in code first, so its handler runs before BSANZ is
        ' exported below.
        Call tsb_BSU.PerformClick()
        ' An empty TMPDIR stops the export before any file name is built; like the other failure
        ' messages here, this one is flagged with BI "F".
        If TMPDIR = "" Then
            ASKText = "" : PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" + TMPDIR + "' existiert nicht!")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")
            DollarStatus = 0 : ASK()
            Exit Sub
        End If
        ' The name is TMPDIR directly followed by the user name, with no separator added, so
        ' TMPDIR must already end with one; e.g. "C:\Temp\" and user "USER1" give
        ' "C:\Temp\USER1.pdf".
        Dim Temp As String = TMPDIR + AppVar.BENUTZER
        Dim pdfFileName As String = ""
        Dim PDFDatei As String = ""
        PDFDatei = Temp + ".pdf"
        Try
            ' An older PDF of the same user is removed first; if the delete fails, for instance
            ' because the file is open, the user is told, but the export still goes on.
            If System.IO.File.Exists(PDFDatei) Then System.IO.File.Delete(PDFDatei)
        Catch ex As Exception
            ASKText = "" : PutItemID(ASKText, "T0", "Die Datei '" + PDFDatei + "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")
            DollarStatus = 0 : ASK()
        End Try
        iBS_SetStatusText("Export-->PDF aktiv...[-->" + PDFDatei + "]")
        Refresh()
        '========================================================================================
        'Deklarierung der Variablen für GridDocumentExporter-------------------------------------
        Dim report As New Infragistics.Documents.Reports.Report.Report()
        ' All grid pages go into this one section, so its page numbering covers the whole report.
        Dim Abschnitt1 As Infragistics.Documents.Reports.Report.Section.ISection = report.AddSection()
        With Abschnitt1.PageNumbering
            ' The template mixes literal text with the report placeholders [Page #] and
            ' [TotalPages]; e.g. sheet 3 on page 2 of 5 prints "Blatt:3 - Seite 2 von 5 - "
            ' followed by today's date.
            .Template = "Blatt:" & BLATT.Value & " - Seite [Page #] von [TotalPages] - " & Date.Today
            .SkipFirst = False '------------------------------------------erste Seite überspringen?
            .Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Top  '--------Oben oder unten ausgeben?
            .Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left  '----horizontale Ausrichtung
            .First = 1  '----------------------Seitennumerierung ermöglicht auch bei Übergabeberichten
        End With
        UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
        UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait  'entspricht 'Hochformat'
        ' Export writes the grid rows into the section with the A4 portrait settings, so those
        ' settings must be assigned before this call.
        UltraGridDocumentExporter.Export(BSANZ, Abschnitt1)
        'Publish to a PDF file with the report.
        Dim PDFErzeugt As Boolean = False
        ' PDFErzeugt turns true only after Publish succeeds. The outer Catch uses it to tell a
        ' failed publish, which ends the export, from a failure during display or Word handling,
        ' which falls back to opening the file in AcroRd32.exe.
        Try
            report.Publish(PDFDatei, Infragistics.Documents.Reports.Report.FileFormat.PDF)
            PDFErzeugt = True
            ' PDF_Anzeige gets mode "A" and the new file; any exception it raises reaches the
            ' outer Catch with PDFErzeugt already true.
            PDF_Anzeige("A", PDFDatei)
            ' The Word question is asked only when WORD_Aufruf is set. B0 is "Nein" and B1 is
            ' "Ja", and as used here DollarStatus 2 stands for the B1 button.
            If WORD_Aufruf = True Then
                ASKText = "" : PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "Nein")
                PutItemID(ASKText, "B1", "Ja") : PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "?")
                DollarStatus = 0 : ASK()
                '========================================================================================
                If DollarStatus = 2 Then 'Start in WORD
                    '========================================================================================
                    'Pruefung auf Endung .PDF: Word benoetigt fuer die Konvertierung die Endung .PDF
                    'Annahme: "iBS Gesamtlogistik Plus V9.0.02-----VERTRAULICH-----.pdf"
                    Try
                        If PDFDatei.ToLower.IndexOf(".pdf") >= 0 Then
                            ' Chr(34) quotes wrap the path, so a path with spaces reaches Word as
                            ' one argument. A failed Word start is only passed to GL.Fehlermeldung
                            ' and does not stop the method.
                            System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) + PDFDatei + Chr(34))
                        Else
                            System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) + PDFDatei + ".pdf" + Chr(34))
                        End If
                    Catch ex As Exception
                        Dim StackTrace As New System.Diagnostics.StackTrace
                        Dim Fehlermeldung As New GL.Fehlermeldung(StackTrace, ex, False)
                    End Try
                End If
            End If
        Catch ex As System.Exception
            ' When publishing failed there is no file to show, so the error is reported, the
            ' status text and cursor are reset and the method returns.
            If PDFErzeugt = False Then
                Dim StackTrace As New System.Diagnostics.StackTrace
                Dim Fehlermeldung As New GL.Fehlermeldung(StackTrace, ex, False)
                iBS_SetStatusText("") : Refresh()
                Cursor.Current = Cursors.Arrow
                Exit Sub
            End If
            Try
                ' Fallback viewer: the file was published, so it is opened directly in
                ' AcroRd32.exe and the Word question from above is asked again.
                System.Diagnostics.Process.Start("AcroRd32.exe", Chr(34) + PDFDatei + Chr(34))
                If WORD_Aufruf = True Then
                    ASKText = "" : PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                    PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "Nein")
                    PutItemID(ASKText, "B1", "Ja") : PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0 : ASK()
                    '========================================================================================
                    If DollarStatus = 2 Then 'Start in WORD
                        '========================================================================================
                        'Pruefung auf Endung .PDF: Word benoetigt fuer die Konvertierung die Endung .PDF
                        'Annahme: "iBS Gesamtlogistik Plus V9.0.02-----VERTRAULICH-----.pdf"
                        Try
                            If PDFDatei.ToLower.IndexOf(".pdf") >= 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) + PDFDatei + Chr(34))
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) + PDFDatei + ".pdf" + Chr(34))
                            End If
                        Catch ex1 As Exception
                            Dim StackTrace As New System.Diagnostics.StackTrace
                            Dim Fehlermeldung As New GL.Fehlermeldung(StackTrace, ex1, False)
                        End Try
                    End If
                End If
            Catch exp As Exception
                ' If the fallback viewer cannot start, the message names the file and the
                ' configured PDFVIEWER on separate lines through vbCrLf, and the method returns.
                ASKText = "" : PutItemID(ASKText, "T0", "Die Datei '" + PDFDatei + "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" + vbCrLf + PDFVIEWER + vbCrLf + "eingestellt!")
                PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")
                DollarStatus = 0 : ASK()
                Exit Sub
            End Try
        End Try
        ' Normal end: the export status text is cleared and the cursor set to WaitCursor at the
        ' start is restored.
        iBS_SetStatusText("") : Refresh()
        Cursor.Current = Cursors.Arrow
    End Sub
    Private Sub tsm_BLATT_SORT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BLATT_SORT.Click
        ' Sorting by sheet reloads through L_HOLE_BL and keeps the options menu open.
        Call L_HOLE_BL()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_F8.Click
        ' The F8 item only reopens the options menu.
        Call tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_KTR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KTR.Click
        '==========================================================
        If tsm_KTR.Checked = True Then
            ' Checking the item shows the cost carrier drop-down, separator and button, then loads
            ' dtKABKTR through L_HOLE_KT.
            DD_KTR.Visible = True : TSDD_KTR.Visible = True
            tss_KTR.Visible = True : tsb_KTR.Visible = True
            Call L_HOLE_KT() 'Kosten-Träger laden
            ' When the project has no cost carriers, the feature is switched off again: the check
            ' mark is cleared and controls are hidden, and the method returns without redrawing.
            If dtKABKTR.Rows.Count = 0 Then
                ASKText = "" : PutItemID(ASKText, "T0", "In diesem Projekt sind keine Kostenträger vorhanden!")
                PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "W")
                DollarStatus = 0 : ASK()
                DD_KTR.Visible = False : tsm_KTR.Checked = False
                TSDD_KTR.Visible = False : tsb_KTR.Visible = False
                Exit Sub
            Else
                ' When cost carriers exist, the user is only told how to show the Ktr column; this
                ' handler does not change the grid's columns itself.
                ASKText = "" : PutItemID(ASKText, "T0", "Aktivieren Sie zur Anzeige der Kostenträger das entsprechende Feld in der Anzeige der Mengenermittlung.")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "> Im Spaltenkopf mit der rechten Maustaste klicken, dann 'Spalten ein- ausblenden' wählen und")
                PutItemID(ASKText, "T3", " 'Ktr' aktivieren, dann diese Einstellung speichern.")
                PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "I")
                DollarStatus = 0 : ASK()
            End If
        Else
            ' Unchecking hides the cost carrier controls again.
            DD_KTR.Visible = False : TSDD_KTR.Visible = False
            tsb_KTR.Visible = False : tss_KTR.Visible = False
        End If
        ' Both the on and the off path end here, reopening the options menu and redrawing through
        ' L_ME_ANZ; the empty case above has already left.
        tsm_OPTIONEN.ShowDropDown() : Call L_ME_ANZ()
    End Sub
    Private Sub tsm_SCHME_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SCHME.Click
        ' One command object serves both the SELECT and the later UPDATE.
        Dim dbCommand As New Odbc.OdbcCommand
#Region "DB"
        Using dbCommand
            Try
                dbCommand.Connection = cnnPGMKAIBS
                ' ODBC binds ? markers by position, not by name, so the parameters must be added
                ' in the order FIRMA, PROJEKT, KZ. The list is sorted by OZ, then sheet, then
                ' address.
                dbCommand.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND KZ = ? ORDER BY OZ ASC, BLATT ASC, ADRESSE ASC"
                dbCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                dbCommand.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                dbCommand.Parameters.Add("KZ", Odbc.OdbcType.Char).Value = "S"
                dbCommand.CommandType = CommandType.Text
                daKABMED.SelectCommand = dbCommand
                ' A new DataTable replaces dtKABMED, so rows from an earlier fill are not mixed
                ' in. When there are no 'S' rows, the user is warned and nothing is written or
                ' updated.
                dtKABMED = New DataTable
                daKABMED.Fill(dtKABMED)
                If dtKABMED.Rows.Count = 0 Then
                    ASKText = "" : PutItemID(ASKText, "T0", "Keine Schätzmengen [=Kennzeichen 'S'] im Projekt vorhanden!")
                    PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0 : ASK()
                    Exit Sub
                End If
            Catch ex As Exception
                ' A database error is only reported; execution then goes on to build the list from
                ' whatever dtKABMED holds.
                Dim StackTrace As New System.Diagnostics.StackTrace
                Dim Fehlermeldung As New GL.Fehlermeldung(StackTrace, ex, False)
            End Try
        End Using
#End Region 'DB
        '====================Liste erzeugen und öffnen====================
        Dim Datei As String = TMPDIR + "\" + "Schätzmengenliste_" + AppVar.BENUTZER + ".txt"
        ' CreateText overwrites an earlier list of the same user. This path puts a backslash
        ' between TMPDIR and the name, unlike the PDF name above.
        Dim objWriter As System.IO.StreamWriter = System.IO.File.CreateText(Datei)
        objWriter.Write("Protokoll der Schätzmengen: " & DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine)
        ' The header reads KUBEZ1 from the first row of dtKABPRO, so that table must already hold
        ' the project row.
        objWriter.Write("Projekt: " + iBSStr(PROJEKT_NR).Trim + " - " + iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim + vbNewLine + vbNewLine)
        ' For each row, KAS113_LSHIFT fills the shared G_ variables from OZ, and G_DROZ is printed
        ' as its display form. Each line reads OZ-->ADRESSE-->ERG, with ERG shown to three
        ' decimals and grouped thousands; e.g. 1234.5 prints as "1.234,500" under a German
        ' culture.
        For i As Integer = 0 To dtKABMED.Rows.Count - 1
            'Aufbereitung der Ordnungszahlen für die Anzeige!----------
            KAS113_LSHIFT(dtKABMED.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            '------------------------------------------------------------
            objWriter.Write(G_DROZ + "-->" & dtKABMED.Rows(i)("ADRESSE") & "-->" & iBSDec(dtKABMED.Rows(i)("ERG")).ToString("###,##0.000") & vbNewLine)
        Next
        ' The writer is closed before Notepad starts, so all text is flushed to the file that
        ' Notepad opens.
        objWriter.Close()
        System.Diagnostics.Process.Start("notepad.exe", Chr(34) + Datei + Chr(34))
#Region "DB_Kennzeichn upd"
        ' The count in the question is the number of listed rows. B0 is "Abbruch", so DollarStatus
        ' 1 ends the method without changing any data.
        ASKText = "" : PutItemID(ASKText, "T0", "Sollen das Kennzeichen 'S' der '" & dtKABMED.Rows.Count & "' gefundenen Schätzmengen entfernt werden?")
        PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "Abbruch")
        PutItemID(ASKText, "B1", "OK") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "?")
        DollarStatus = 0 : ASK()
        If DollarStatus = 1 Then Exit Sub
        Using dbCommand
            Try
                dbCommand.Connection = cnnPGMKAIBS
                ' Clearing removes the three SELECT parameters; otherwise they would stay in front
                ' of the new ones and shift every positional binding.
                dbCommand.Parameters.Clear()
                ' The first KZ parameter is the new empty value and the second is the old "S". The
                ' WHERE clause matches every project row still flagged 'S' when the update runs,
                ' not only the rows listed above.
                dbCommand.CommandText = "UPDATE KABMED SET KZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND KZ = ?"
                dbCommand.Parameters.Add("KZ", Odbc.OdbcType.Char).Value = ""
                dbCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                dbCommand.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                dbCommand.Parameters.Add("KZ", Odbc.OdbcType.Char).Value = "S"
                dbCommand.CommandType = CommandType.Text
                dbCommand.ExecuteNonQuery()
            Catch ex As Exception
                Dim StackTrace As New System.Diagnostics.StackTrace
                Dim Fehlermeldung As New GL.Fehlermeldung(StackTrace, ex, False)
            End Try
        End Using
#End Region 'DB-->Kennzeichn upd
        ' Redraws through L_ME_ANZ so the cleared flags show; this line is reached even when the
        ' update reported an error.
        Call L_ME_ANZ()
    End Sub
End Class
