' Builds a string table from the rows of the OZANZ grid whose GPAB value is non-zero, binds it to
' the DRANZ grid, and then either shows DRANZ for editing or writes it out as an Excel and/or PDF
' file. Rows are read in grid order, and every number is formatted to text before it enters the
' table, so both exports show the formatted strings. The output file goes into TMPDIR, or into
' BAUAKTE_PROJEKT under a timestamped name when _ba is not empty. Every user message goes through
' ASKText and ASK(), with DollarStatus reset to 0 before each call and read afterwards only for
' the Word prompt. The flag nichts_machen is raised while DRANZ cells are rewritten and the PDF is
' built, and it is lowered again on both the normal path and the early-exit path.
Imports System.IO
Imports GL
Imports GL.UFModule
Imports iBS = GL.GLModule
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents.Reports

Partial Class KABPU220
  Inherits CYLARIA.ENTW.iBS.iBSForm

  ''' <summary>
  ''' _ba only decides the output location. An empty string keeps the TMPDIR-based name, and any
  ''' other value switches to the timestamped name in BAUAKTE_PROJEKT.
  ''' </summary>
  Private Sub L_EXCEL(ByVal _ba As String)
    ' Every column is typed String, so the grid and both exports show the text built by the format
    ' masks below rather than raw decimals.
    Dim T As New DataTable
    T.TableName = "POANZ"
    T.Columns.Add("DROZ", GetType(String))
    T.Columns.Add("LVME", GetType(String))
    T.Columns.Add("ME__", GetType(String))
    T.Columns.Add("KURZ", GetType(String))
    T.Columns.Add("EP__", GetType(String))
    T.Columns.Add("GP__", GetType(String))
    T.Columns.Add("FAK_", GetType(String))
    T.Columns.Add("GPAB", GetType(String))
    T.Columns.Add("EPN_", GetType(String))
    T.Columns.Add("GPN_", GetType(String))
    Dim DROZ As String = ""
    Dim ME__ As String = ""
    Dim KURZ As String = ""
    Dim FAK_ As String = ""
    Dim lvme As Decimal = 0
    Dim ep__ As Decimal = 0
    Dim gp__ As Decimal = 0
    Dim gpab As Decimal = 0
    Dim epn_ As Decimal = 0
    Dim gpn_ As Decimal = 0
    Dim merk_count As Integer = 0
    Dim ERG As Decimal = 0
    ' The grid's first row is made active before the loop, and each row is activated and selected
    ' while it is read, then released again whether it is skipped or copied.
    Me.OZANZ.PerformAction(UltraGridAction.FirstRowInGrid, False, False)
    For Each R As UltraGridRow In Me.OZANZ.Rows
      R.Activated = True
      R.Selected = True
      Try
        ' Any exception from the conversion counts as zero, so a row whose GPAB cannot be read is
        ' skipped rather than aborting the whole export.
        ERG = iBS.iBSDec(R.Cells("GPAB").Value)
      Catch ex As Exception
        ERG = 0.0
      End Try
      If ERG = 0 Then
        R.Activated = False
        R.Selected = False
        Continue For
      Else
        ' merk_count counts only the rows copied to T. It decides between the "nothing found"
        ' message and the output path after the loop.
        merk_count += 1
      End If
      DROZ = iBS.iBSStr(R.Cells("DROZ").Value).Trim
      lvme = iBS.iBSDec(R.Cells("LVME").Value)
      ME__ = iBS.iBSStr(R.Cells("ME__").Value).Trim
      KURZ = iBS.iBSStr(R.Cells("KURZ").Value).Trim
      ep__ = iBS.iBSDec(R.Cells("EP__").Value)
      gp__ = iBS.iBSDec(R.Cells("GP__").Value)
      FAK_ = iBS.iBSStr(R.Cells("FAK_").Value).Trim
      gpab = iBS.iBSDec(R.Cells("GPAB").Value)
      ' EPN_ is filled from the cell NEU_, not from a cell named EPN_.
      epn_ = iBS.iBSDec(R.Cells("NEU_").Value)
      ' GPN_ is derived as GP__ minus GPAB, not read from the grid. For example, GP__ 1,000.00 and
      ' GPAB 250.00 give GPN_ 750.00.
      gpn_ = gp__ - gpab
      ' The masks give group separators and a fixed number of decimals in the current culture.
      ' LVME gets three decimals (1234.5 becomes 1,234.500 in an English culture), and all amounts
      ' get two.
      T.Rows.Add(DROZ, _
                 lvme.ToString("###,###,##0.000"), _
                 ME__, _
                 KURZ, _
                 ep__.ToString("###,###,##0.00"), _
                 gp__.ToString("###,###,##0.00"), _
                 FAK_, _
                 gpab.ToString("###,###,##0.00"), _
                 epn_.ToString("###,###,##0.00"), _
                 gpn_.ToString("###,###,##0.00"))
      R.Activated = False
      R.Selected = False
    Next
    ' When no row qualified, only a message is shown. DRANZ keeps its previous data source, and no
    ' file is written.
    If merk_count = 0 Then
      ASKText = ""
      PutItemID(ASKText, "T0", "Keine Position mit einem Abgabebetrag gefunden!")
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
      ' Assigning T replaces whatever DRANZ showed before. Later cell edits for the PDF change
      ' this bound table.
      Me.DRANZ.DataSource = T
      ' With tsm_SW checked, every cell is forced to black on white, one cell at a time, and both
      ' exports take the appearance from the grid.
      If Me.tsm_SW.Checked = True Then
        For Each R As UltraGridRow In Me.DRANZ.Rows
          For Each C As UltraGridCell In R.Cells
            C.Appearance.ForeColor = Color.Black
            C.Appearance.BackColor = Color.White
          Next
        Next
      End If
      ' When DRANZ_MERKER is set, this call only opens the panel (844 by 565 at the form origin)
      ' and asks the user to edit. No file is produced on this path.
      If DRANZ_MERKER = True Then
        Me.DRANZ_PANEL.Show()
        Me.DRANZ.Show()
        Me.Refresh()
        Me.DRANZ_PANEL.Width = 844
        Me.DRANZ_PANEL.Height = 565
        Me.DRANZ_PANEL.Location = New Point(0, 0)
        ASKText = ""
        PutItemID(ASKText, "T0", "Bearbeiten Sie jetzt die Ausgabe, dann mit OK ausgeben.")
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
      Else
        ' An empty TMPDIR stops the export with an error message, so nothing is written on this
        ' path.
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
        Else
          ' The file base is TMPDIR directly followed by the user name. TMPDIR must therefore end
          ' with a path separator for the file to land inside that directory.
          Dim EXFILE As String = TMPDIR & AppVar.BENUTZER
          Dim EXFILE_XLS As String = ""
          Dim EXFILE_PDF As String = ""
          ' The empty first branch keeps the TMPDIR name. Only a non-empty _ba leads to the
          ' project folder.
          If _ba = "" Then
          Else
            Me.iBS_SetStatusText("Erzeugen Eintrag in Bauakte aktiv...")
            Me.Refresh()
            Dim L As Integer = 0
            ' Each date part is padded to two digits by prefixing 0 when its text has length 1.
            ' For example, month 3, day 7, hour 9 and minute 5 give the year followed by
            ' _03_07__09_05.
            Dim monat As String = System.DateTime.Now.Month
            L = monat.Length
            If L = 1 Then monat = 0 & monat
            Dim tag As String = System.DateTime.Now.Day
            L = tag.Length
            If L = 1 Then tag = 0 & tag
            Dim stunde As String = System.DateTime.Now.Hour
            L = stunde.Length
            If L = 1 Then stunde = 0 & stunde
            Dim minute As String = System.DateTime.Now.Minute
            L = minute.Length
            If L = 1 Then minute = 0 & minute
            Dim jetzt As String = System.DateTime.Now.Year & "_" & monat & "_" & tag & "__" & stunde & "_" & minute
            ' The user name in square brackets ends the base name. The extension is appended
            ' later, per export format.
            EXFILE = BAUAKTE_PROJEKT & "\" & jetzt & "_Positionsabgaben_[" & AppVar.BENUTZER & "]"
            ' The folder is created only if it is missing, and this happens before any file is
            ' deleted or written in it.
            If Not System.IO.Directory.Exists(BAUAKTE_PROJEKT) Then System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
          End If
          ' The wait cursor set here is reset both at the normal end and just before the early
          ' exit in the PDF fallback.
          System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
          ' This runs before the Excel export, so when both formats are checked, the Excel file
          ' also gets the flattened KURZ text. Line breaks become spaces, and text is cut to 40
          ' characters. A failure in the length check or the cut is ignored, and that row's text
          ' is left as it is.
          If Me.tsm_EXART_PDF.Checked = True Then
            Me.nichts_machen = True
            For Each R As UltraGridRow In Me.DRANZ.Rows
              R.Cells("KURZ").Value = R.Cells("KURZ").Value.replace(vbNewLine, " ")
              Try
                If R.Cells("KURZ").Value.Length > 40 Then
                  R.Cells("KURZ").Value = R.Cells("KURZ").Value.Substring(0, 40)
                End If
              Catch ex As Exception
              End Try
            Next
            Me.nichts_machen = False
          End If
          ' If no format is checked, Excel is chosen, and the menu item is left checked for later
          ' calls.
          If Me.tsm_EXART_EXCEL.Checked = False _
          And Me.tsm_EXART_PDF.Checked = False Then
            Me.tsm_EXART_EXCEL.Checked = True
          End If
          If Me.tsm_EXART_EXCEL.Checked = True Then
            EXFILE_XLS = EXFILE & ".xls"
            ' A file of the same name is deleted first. If the delete fails, the message is shown
            ' but the export is still attempted.
            Try
              If System.IO.File.Exists(EXFILE_XLS) = True _
              Then System.IO.File.Delete(EXFILE_XLS)
            Catch ex As Exception
              ASKText = ""
              PutItemID(ASKText, "T0", "Die Datei '" & EXFILE_XLS & "'kann nicht geöffnet werden!")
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
              Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & EXFILE_XLS & "]")
              Me.Refresh()
              ' The export and the start of excel.exe share one Try. Any failure in either is
              ' ignored without a message.
              Me.UltraGridExcelExporter.Export(Me.DRANZ, EXFILE_XLS)
              System.Diagnostics.Process.Start("excel.exe", EXFILE_XLS)
            Catch ex As Exception
            End Try
          End If
          If Me.tsm_EXART_PDF.Checked = True Then
            EXFILE_PDF = EXFILE & ".pdf"
            Try
              If System.IO.File.Exists(EXFILE_PDF) = True _
              Then System.IO.File.Delete(EXFILE_PDF)
            Catch ex As Exception
              ASKText = ""
              PutItemID(ASKText, "T0", "Die Datei '" & EXFILE_PDF & "'kann nicht geöffnet werden!")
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
            Me.nichts_machen = True
            Me.iBS_SetStatusText("Export-->PDF aktiv...[-->" & EXFILE_PDF & "]")
            Me.Refresh()
            ' The PDF is built from a report with one section, and the grid is exported into that
            ' section.
            Dim report2 As New Report.Report
            Dim refSec3 As Report.Section.ISection = report2.AddSection()
            With refSec3.PageNumbering
              ' [Page #] and [TotalPages] are placeholders that the report fills per page. Today's
              ' date and the value of A_PROJEKT are fixed into the template text when it is built.
              .Template = "Umsatzverteilung - Seite [Page #] von [TotalPages] - " & System.DateTime.Today & " - " & Me.A_PROJEKT.Value
              .SkipFirst = False
              .Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
              .Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Center
              .First = 1
            End With
            ' The page is always A4. Only the orientation follows tsm_QUER: landscape when it is
            ' checked, portrait otherwise.
            Me.UltraGridDocumentExporter.TargetPaperSize = Report.PageSizes.A4
            If Me.tsm_QUER.Checked = True Then
              Me.UltraGridDocumentExporter.TargetPaperOrientation = Report.PageOrientation.Landscape
            Else
              Me.UltraGridDocumentExporter.TargetPaperOrientation = Report.PageOrientation.Portrait
            End If
            Me.UltraGridDocumentExporter.Export(Me.DRANZ, refSec3)
            Try
              ' If Publish or PDF_Anzeige throws, control moves to the outer Catch, which tries
              ' AcroRd32.exe instead.
              report2.Publish(EXFILE_PDF, Report.FileFormat.PDF)
              PDF_Anzeige("A", EXFILE_PDF)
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
                ' The code treats DollarStatus 2 after ASK() as the choice to open the PDF in
                ' Word.
                If DollarStatus = 2 Then
                  Try
                    ' EXFILE_PDF always ends in .pdf here, so the Else branch runs and the path is
                    ' passed in quotes unchanged.
                    If EXFILE_PDF.ToLower.IndexOf(".pdf") < 0 Then
                      System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & EXFILE_PDF & ".pdf" & Chr(34))
                    Else
                      System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & EXFILE_PDF & Chr(34))
                    End If
                  Catch ex As Exception
                    Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
                  End Try
                End If
              End If
            Catch ex As Exception
              ' This fallback repeats the Word prompt from the normal path after starting the
              ' viewer directly.
              Try
                System.Diagnostics.Process.Start("AcroRd32.exe", Chr(34) & EXFILE_PDF & Chr(34))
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
                      If EXFILE_PDF.ToLower.IndexOf(".pdf") < 0 Then
                        System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & EXFILE_PDF & ".pdf" & Chr(34))
                      Else
                        System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & EXFILE_PDF & Chr(34))
                      End If
                    Catch ex_winword As Exception
                      Dim FM As New Fehlermeldung(New StackTrace, ex_winword, False, "")
                    End Try
                  End If
                End If
              Catch ex_pdf As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & EXFILE_PDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbNewLine & PDFVIEWER & vbNewLine & "eingestellt!")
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
                Me.nichts_machen = False
                Me.iBS_SetStatusText("")
                Me.Refresh()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
                Exit Sub
              End Try
            End Try
            ' The flag is lowered here only on the normal PDF path. The early exit above lowers it
            ' on its own.
            Me.nichts_machen = False
          End If
          ' The status text and cursor are reset here, and also just before the early return above.
          Me.iBS_SetStatusText("")
          Me.Refresh()
          System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
        End If
      End If
    End If
  End Sub


End Class
